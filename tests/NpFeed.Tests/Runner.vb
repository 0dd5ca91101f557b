Imports System.IO
Imports Xunit

' The send tests share the stand-in's port 8731, so no two tests run at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs NpFeed.exe and the SMS stand-in, both built beside the tests, under mono as a user would,
''' each in a scratch working folder.
''' </summary>
Module Runner

    Function NewFolder() As String
        Dim folder = Path.Combine(Path.GetTempPath(), "npfeed-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Function StartMono(ByVal exe As String, ByVal folder As String, ByVal args As String()) As Process
        Dim info As New ProcessStartInfo("mono", String.Join(" ", {Path.Combine(AppDomain.CurrentDomain.BaseDirectory, exe)}.Concat(args).Select(Function(a) """" & a & """")))
        info.WorkingDirectory = folder
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(info)
    End Function

    Function RunNpFeed(ByVal folder As String, ParamArray args As String()) As String
        Using npFeed = StartMono("NpFeed.exe", folder, args)
            Dim output = npFeed.StandardOutput.ReadToEnd()
            npFeed.WaitForExit()
            Return output
        End Using
    End Function

    Function ResultOf(ByVal output As String) As String
        Return output.Split(ControlChars.Lf).Single(Function(line) line.StartsWith(" Result : ")).Substring(10).TrimEnd()
    End Function

End Module

''' <summary>
''' The SMS stand-in, listening on its default address with the service id and key of NpFeed's
''' settings, until it is disposed.
''' </summary>
Class StandIn
    Implements IDisposable

    Private ReadOnly _Process As Process

    Sub New(ByVal folder As String)
        _Process = StartMono("SmsService.exe", folder, {"1001=npfeed-key"})
        _Process.StandardOutput.ReadLine()
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        _Process.Kill()
        _Process.WaitForExit()
        _Process.Dispose()
    End Sub

End Class
