' Static helpers for a console program: console output switched by configuration, one shared
' append-mode writer, an in-memory line list, and naming for run-marker and error-log files.
' OpenFile must come before Write or WriteLine, and CloseFile releases that writer. GetFileName
' builds a daily sequenced output name and leaves a matching .run marker. logWriter appends
' timestamped lines to a per-schema log, and getLogFileName supplies that log's path and handles
' its size limit.
Imports System

Public Class DBHelper
    Public Shared ServerDict As New Generic.Dictionary(Of String, String())
End Class

Public Class FileUtil


    Shared _ContentList As New List(Of String)
    Shared _LogFileName As String = ""
    ''' <summary>
    ''' Both settings are read once, when the class is first used; a missing or empty value, or "0",
    ''' turns the matching output off.
    ''' </summary>
    Shared showprocess As String = System.Configuration.ConfigurationManager.AppSettings("showprocess")
    Shared logerror As String = System.Configuration.ConfigurationManager.AppSettings("logerror")
    ''' <summary>
    ''' Prints only after a caller sets _ReportProgress to True; it defaults to False.
    ''' </summary>
    Public Shared Sub Progress(ByVal str As String, Optional ByVal newline As Boolean = True)
        If _ReportProgress = True Then
            If newline Then
                Console.WriteLine(str)
            Else
                Console.Write(str)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike Progress, this is controlled by the showprocess setting, not by a flag set in code.
    ''' </summary>
    Public Shared Sub WriteInfo(ByVal str As String, Optional ByVal newline As Boolean = True)
        If Not String.IsNullOrEmpty(showprocess) Then
            If showprocess = "0" Then Exit Sub
            If newline Then
                Console.WriteLine(str)
            Else
                Console.Write(str)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared by all callers, so only one output file is open at a time; it is Nothing before
    ''' OpenFile and after CloseFile.
    ''' </summary>
    Shared Writer As System.IO.StreamWriter
    Public Shared _ReportProgress As Boolean


    Public Shared _Starttimestamp, _Finishtimestamp As String


    ''' <summary>
    ''' Closing the previous writer first keeps switching files from leaving a handle open;
    ''' AutoFlush sends each write to disk at once.
    ''' </summary>
    Public Shared Sub OpenFile(ByVal FullPath As String)
        If Writer IsNot Nothing Then
            Writer.Close()
        End If
        Writer = IO.File.AppendText(FullPath)
        Writer.AutoFlush = True
    End Sub

    Public Shared Sub CloseFile()
        If Writer IsNot Nothing Then
            Writer.Close()
            Writer = Nothing
        End If
    End Sub

    ''' <summary>
    ''' OpenFile must be called first; with no open writer this raises a NullReferenceException.
    ''' </summary>
    Public Shared Sub WriteLine(ByVal Line As String)
        Writer.WriteLine(Line)
    End Sub

    Public Shared Sub WriteContent(ByVal Line As String)
        _ContentList.Add(Line)
    End Sub


    ''' <summary>
    ''' Returns the live list, so changes a caller makes show up in later reads.
    ''' </summary>
    Public Shared ReadOnly Property Content As List(Of String)
        Get
            Return _ContentList
        End Get
    End Property

    Public Shared ReadOnly Property ContentCount As Integer
        Get
            If _ContentList Is Nothing Then Return 0
            Return _ContentList.Count
        End Get
    End Property

    Public Shared Sub Write(ByVal Line As String)
        Writer.Write(Line)
    End Sub

    ''' <summary>
    ''' For example "a/b" becomes "a\b\" and "a\" is unchanged; an empty string comes back empty.
    ''' </summary>
    Public Shared Function CorrectBackSlash(ByVal Path As String) As String
        Path = Path.Replace("/", "\")
        If Path.Length > 0 Then
            If Not Path(Path.Length - 1).Equals("\"c) Then Path += "\" 'ensure path has backslash at the end
        End If
        Return Path
    End Function

    Public Shared FieldDelimiter As String = "|"

    Public Shared Sub MakeDirIfNotExist(ByVal Path As String)
        If Not IO.Directory.Exists(Path) Then IO.Directory.CreateDirectory(Path)

    End Sub


    ''' <summary>
    ''' Appends, so calling twice on one path leaves two timestamp blocks.
    ''' </summary>
    Public Shared Sub MakeRunningFile(ByVal Fullpath As String)
        Dim f As IO.StreamWriter
        f = IO.File.AppendText(Fullpath)
        f.WriteLine("Created date :=" & System.DateTime.Now.ToString())
        f.WriteLine("*** Do not delete this file if <Created date> = today. ***")
        f.Close()
        f = Nothing
    End Sub

    ''' <summary>
    ''' Returns a bare file name, not a path, after replacing this schema's old .run markers with
    ''' one for the new name.
    ''' </summary>
    Public Shared Function GetFileName(ByVal Schema As String, ByVal Path As String) As String
        Dim str, RunningFullName As String
        Dim filearr() As String
        str = String.Empty
        Dim dateStr As String
        dateStr = DateTime.Now.ToString("yyyyMMdd")
        str += "SHIP"
        str += Schema
        MakeDirIfNotExist(Path)
        filearr = IO.Directory.GetFiles(Path, str + "*.run")
        ' Markers end in five sequence digits plus ".run" (9 characters), preceded by the 8-digit
        ' date; if today's highest is "...00007.run", seq becomes 8 and the name ends "00008".
        ' With none for today, FirstOrDefault gives 0, so numbering starts at 00001.
        Dim seq As Decimal = (From seqstr In filearr
         Where seqstr.Substring(seqstr.Length - 9 - 8, 8) = dateStr 'make sure seq is belong today ,otherwise seq is always 0
         Select result = CDec(seqstr.Substring(seqstr.Length - 9, 5))
         Order By result Descending
        ).FirstOrDefault()
        seq += 1
        str = str + dateStr + seq.ToString("00000")

        'Empty run folder
        For Each curFile In filearr
            ' Markers from earlier days are removed too; a file that cannot be deleted is skipped
            ' silently.
            Try
                IO.File.Delete(curFile)
            Catch ex As Exception

            End Try
        Next

        'also have a run file for shipping program to delay the process
        RunningFullName = Path + IIf(Microsoft.VisualBasic.Right(Path, 1) = "\", "", "\") + str + ".run"
        ' The marker uses the output name with .run, so the next call can read this sequence back.
        MakeRunningFile(RunningFullName)

        str = str + ".TXT"
        Return str
    End Function
    ''' <summary>
    ''' Returns "" when logging is off or the write succeeds, otherwise the message chain such as
    ''' "outer=&gt;inner Fail=inner". getLogFileName runs outside the Try, so its exceptions reach
    ''' the caller.
    ''' </summary>
    Public Shared Function logWriter(ByVal filename As String, ByVal text As String, ByVal Schema As String) As String
        Dim errormessage As String = ""

        If Not String.IsNullOrEmpty(logerror) Then
            If logerror = "0" Then Return errormessage
            Dim Logfile As String = getLogFileName(Schema)

            Dim objWriter As System.IO.StreamWriter = Nothing
            Try
                objWriter = System.IO.File.AppendText(Logfile)

                objWriter.WriteLine(Now.ToString() + " " + filename + ":" + text)
            Catch ex As Exception
                errormessage = ex.Message
                While ex.InnerException IsNot Nothing
                    ex = ex.InnerException
                    errormessage = String.Format("{0}=>inner Fail={1}", errormessage, ex.Message)
                End While
            Finally
                If objWriter IsNot Nothing Then objWriter.Close()
            End Try
        End If
        Return errormessage
    End Function

    ''' <summary>
    ''' Joins logpath, a backslash if missing, Schema and logfilename: "logs", "AB", "err.log" gives
    ''' "logs\ABerr.log". The size check applies only when the folder already exists.
    ''' </summary>
    Public Shared Function getLogFileName(ByVal Schema As String) As String
        Dim Logfile As String = ""

        Dim logpath = System.Configuration.ConfigurationManager.AppSettings("logpath")
        Dim logfilename = System.Configuration.ConfigurationManager.AppSettings("logfilename")
        ' A missing key or text that fails to parse falls back to 32. With a limit of 0, any
        ' existing log is deleted on every call.
        Dim logfilesizeLimitMB As Decimal = Nothing
        Try
            logfilesizeLimitMB = Decimal.Parse(System.Configuration.ConfigurationManager.AppSettings("logfilesizeLimitMB"))
        Catch ex As Exception
            logfilesizeLimitMB = 32
        End Try

        Logfile = logpath + IIf(Microsoft.VisualBasic.Right(logpath, 1) = "\", "", "\") + Schema + logfilename


        If Not IO.Directory.Exists(logpath) Then
            IO.Directory.CreateDirectory(logpath)
        ElseIf IO.File.Exists(Logfile) Then
            Dim logfileinfo As New IO.FileInfo(Logfile)
            ' With the default of 32 the threshold is 33,554,432 bytes; deleting the file makes
            ' the next append start a new log.
            If logfileinfo.Length >= logfilesizeLimitMB * 1024 * 1024 Then
                IO.File.Delete(Logfile)
            End If
        End If
        Return Logfile
    End Function
    Public Shared Function ComponentVersion() As String
        Dim ver As Version = New System.Reflection.AssemblyName(System.Reflection.Assembly.GetExecutingAssembly.FullName).Version
        Return CType(ver.Major, String) + "." + CType(ver.Minor, String) + "." + CType(ver.Build, String) + "." + CType(ver.Revision, String)

    End Function

End Class
