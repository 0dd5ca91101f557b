Imports Xunit

Public Class StartTests

    <Fact>
    Public Sub UsageShowsVersionAndEverySwitch()
        Dim folder = NewFolder()
        ' Both a bare run and /? are expected to print the usage text.
        For Each output In {RunNpFeed(folder), RunNpFeed(folder, "/?")}
            Assert.Contains("Version : 1.0.0.0", output)
            For Each switchName In {"/I:", "/K:", "/F:", "/D:", "/T:", "/S:", "/O:"}
                Assert.Contains(switchName & "  = (", output)
            Next
        Next
    End Sub

    <Fact>
    Public Sub ExtractorKeepsTextAfterFirstSeparatorAndSkipsUnknownSwitches()
        Dim extractor As New NpFeed.SsUtils.CmdArgExtractor({"/I:", "/T:", "/S:"}, "/"c, ":"c)
        ' The /S value keeps its later colon, "/t:" matches "/T:" ignoring case and is keyed "T",
        ' and "/X:other" and "plain" match no name, hence a count of 2.
        Dim found = extractor.GetArgsDictionary({"/S:16/12/2026 09:30", "/t:Meet at 10:30", "/X:other", "plain"})
        Assert.Equal(2, found.Count)
        Assert.Equal("16/12/2026 09:30", found("S"))
        Assert.Equal("Meet at 10:30", found("T"))
    End Sub

End Class
