' Command-line entry point that sends one message: it reads the /I /K /F /D /T /S /O switches,
' takes Id and Key from settings when they are absent, checks the required values, echoes them and
' passes them to ServiceUtil.ActivateTrigger, then prints what it returns. A missing required
' value or an unknown option ends the run without any message.
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.Configuration

Module Module1

    Sub Main(ByVal args As String())
        FileUtil._Starttimestamp = Now.ToString

        Dim filepath As String = System.Configuration.ConfigurationManager.AppSettings("filepath")


        Dim Destination, Key, Id, From, ret, Text, ScheduledDelivery, Option_ As String

        ' The usage text goes through WriteInfo, so it appears only when the showprocess setting
        ' is present and not "0".
        If (args.Count = 0) OrElse args(0).ToUpper = "/?" Then
            FileUtil.WriteInfo("Version : " & FileUtil.ComponentVersion)
            FileUtil.WriteInfo("Excute  : NpFeed /?")
            FileUtil.WriteInfo("          /I:  = (I)d")
            FileUtil.WriteInfo("          /K:  = (K)ey")
            FileUtil.WriteInfo("          /F:  = (F)rom")
            FileUtil.WriteInfo("          /D:  = (D)estination Phone")
            FileUtil.WriteInfo("          /T:  = (T)ext message")
            FileUtil.WriteInfo("          /S:  = (S)cheduledDelivery format dd/MM/yyyy HH:mm (default now)")
            FileUtil.WriteInfo("          /O:  = (O)ption 1=SMS (default), 2=Feed message")

            Exit Sub
        End If

        Dim argNames As String() = {"/I:", "/K:", "/F:", "/D:", "/T:", "/S:", "/O:"}

        Dim extractor As New SsUtils.CmdArgExtractor(argNames, "/"c, ":"c)
        Dim argDictionary As Dictionary(Of String, String) = extractor.GetArgsDictionary(args)

        Id = ""
        Key = ""
        From = ""
        Destination = ""
        Text = ""
        ScheduledDelivery = ""
        Option_ = ""
        ' The dictionary keys drop the slash and colon. TryGetValue sets the variable to Nothing
        ' when a switch is absent, replacing the "" above; the IsNullOrEmpty checks below handle
        ' both cases.
        argDictionary.TryGetValue("I", Id)
        argDictionary.TryGetValue("K", Key)
        argDictionary.TryGetValue("F", From)
        argDictionary.TryGetValue("D", Destination)
        argDictionary.TryGetValue("T", Text)
        argDictionary.TryGetValue("S", ScheduledDelivery)
        argDictionary.TryGetValue("O", Option_)

        If String.IsNullOrEmpty(Id) Then
            Id = System.Configuration.ConfigurationManager.AppSettings("serviceid")
            If String.IsNullOrEmpty(Id) Then Exit Sub

        End If

        If String.IsNullOrEmpty(Key) Then
            Key = System.Configuration.ConfigurationManager.AppSettings("servicekey")
            If String.IsNullOrEmpty(Key) Then Exit Sub

        End If

        ' From, Destination and Text have no configured fallback.
        If String.IsNullOrEmpty(From) Then Exit Sub

        If String.IsNullOrEmpty(Destination) Then Exit Sub

        If String.IsNullOrEmpty(Text) Then Exit Sub

        ' An absent option means "1" (SMS); any value other than "1" or "2" stops the run.
        If String.IsNullOrEmpty(Option_) Then

            Option_ = "1"
        Else
            If Option_.ToUpper <> "1" AndAlso Option_ <> "2" Then Exit Sub
        End If


        FileUtil.WriteInfo(String.Format(" Id                = {0}", Id))
        ' The key is masked so its value never reaches the console.
        FileUtil.WriteInfo(String.Format(" Key               = {0}", "********"))
        FileUtil.WriteInfo(String.Format(" From              = {0}", From))
        FileUtil.WriteInfo(String.Format(" Destination       = {0}", Destination))
        FileUtil.WriteInfo(String.Format(" Text Message      = {0}", Text))
        FileUtil.WriteInfo(String.Format(" ScheduledDelivery = {0}", ScheduledDelivery))
        FileUtil.WriteInfo(String.Format(" Option            = {0}", Option_))


        FileUtil.WriteInfo(" Sending...")
        FileUtil.WriteInfo("")

        ' ScheduledDelivery is not validated here and may be empty or Nothing.
        ret = ServiceUtil.ActivateTrigger("", Id, Key, From, Destination, Text, ScheduledDelivery, Option_, "")

        FileUtil.WriteInfo(String.Format(" Result : {0}", ret))


    End Sub

End Module
