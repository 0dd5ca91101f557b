Imports System.IO
Imports Xunit

Public Class SendTests

    <Fact>
    Public Sub SmsTakesIdAndKeyFromSettings()
        Dim folder = NewFolder()
        Using New StandIn(folder)
            Assert.Equal("Accepted as 1", ResultOf(RunNpFeed(folder, "/F:Shop", "/D:0812345678", "/T:Hello")))
        End Using
        Dim line = File.ReadAllLines(Path.Combine(folder, "outbox.txt")).Single()
        Assert.StartsWith("1|", line)
        Assert.EndsWith("|1001|1|Shop|0812345678|Hello", line)
    End Sub

    <Fact>
    Public Sub ScheduledFeedMessageKeepsItsDeliveryTime()
        Dim folder = NewFolder()
        Using New StandIn(folder)
            RunNpFeed(folder, "/F:Shop", "/D:0812345678", "/T:Sale at 10:30", "/O:2", "/S:16/12/2026 09:30")
        End Using
        Assert.Equal({"1|16/12/2026 09:30|1001|2|Shop|0812345678|Sale at 10:30"}, File.ReadAllLines(Path.Combine(folder, "outbox.txt")))
    End Sub

    <Fact>
    Public Sub IncompleteInputOrUnknownOptionSendsNothing()
        Dim folder = NewFolder()
        Using New StandIn(folder)
            ' The first run lacks /T and the second passes /O:3, so outbox.txt is never created.
            Assert.DoesNotContain(" Sending...", RunNpFeed(folder, "/F:Shop", "/D:0812345678"))
            Assert.DoesNotContain(" Sending...", RunNpFeed(folder, "/F:Shop", "/D:0812345678", "/T:Hello", "/O:3"))
        End Using
        Assert.False(File.Exists(Path.Combine(folder, "outbox.txt")))
    End Sub

    <Fact>
    Public Sub FailedAndRefusedSendsAreLogged()
        Dim folder = NewFolder()
        Dim failed = ResultOf(RunNpFeed(folder, "/F:Shop", "/D:0812345678", "/T:Hello"))
        Assert.Contains("=>inner Fail=", failed)
        Dim refused As String
        Using New StandIn(folder)
            refused = ResultOf(RunNpFeed(folder, "/F:Shop", "/D:0812345678", "/T:Hello", "/K:wrong"))
        End Using
        Assert.Contains("Fail", refused)
        Dim log = File.ReadAllText(Path.Combine(folder, "log", "1001_NpFeed.log"))
        Assert.Contains(":" & failed, log)
        Assert.Contains(":" & refused, log)
    End Sub

End Class
