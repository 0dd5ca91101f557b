' Stand-in for the SMS web service that NpFeed calls through SMSRef.SMSClient; not the real service.
' It answers only the SOAP 1.1 operation SendMessageByServiceKey and keeps each accepted message as
' a line of outbox.txt in its working folder.
' Start: mono SmsService.exe [http://localhost:8731/] ID=KEY [ID=KEY ...]
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Xml.Linq

Module Program

    ReadOnly Soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    ReadOnly Tempuri As XNamespace = "http://tempuri.org/"
    ReadOnly ServiceKeys As New Dictionary(Of String, String)
    Const Outbox As String = "outbox.txt"

    Sub Main(ByVal args As String())
        Dim address As String = "http://localhost:8731/"
        For Each arg In args
            If arg.StartsWith("http", StringComparison.OrdinalIgnoreCase) Then
                address = arg
            ElseIf arg.Contains("=") Then
                ServiceKeys(arg.Substring(0, arg.IndexOf("="c))) = arg.Substring(arg.IndexOf("="c) + 1)
            End If
        Next

        Dim listener As New HttpListener
        listener.Prefixes.Add(address)
        listener.Start()
        Console.WriteLine("Listening on " & address)

        Do
            Dim context = listener.GetContext()
            Dim request As XElement
            Using reader As New StreamReader(context.Request.InputStream)
                request = XDocument.Parse(reader.ReadToEnd()).Descendants(Tempuri + "SendMessageByServiceKey").FirstOrDefault()
            End Using
            If request Is Nothing Then
                context.Response.StatusCode = 400
            Else
                Dim reply As New XElement(Soap + "Envelope", New XElement(Soap + "Body",
                    New XElement(Tempuri + "SendMessageByServiceKeyResponse",
                        New XElement(Tempuri + "SendMessageByServiceKeyResult", Send(request)))))
                Dim bytes = Text.Encoding.UTF8.GetBytes(reply.ToString(SaveOptions.DisableFormatting))
                context.Response.ContentType = "text/xml; charset=utf-8"
                context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            End If
            context.Response.Close()
        Loop
    End Sub

    ''' <summary>
    ''' Checks the id and key pair and the delivery time, then stores the message. Returns the
    ''' sequence number it was stored under, or the reason for a refusal, which contains "Fail".
    ''' </summary>
    Function Send(ByVal request As XElement) As String
        Dim field = Function(name As String) If(CStr(request.Element(Tempuri + name)), "")
        Dim key As String = Nothing
        If Not ServiceKeys.TryGetValue(field("ServiceId"), key) OrElse key <> field("ServiceKey") Then
            Return "Fail: wrong service id or key"
        End If

        Dim delivery As DateTime = Now
        If field("ScheduledDelivery") <> "" AndAlso Not DateTime.TryParseExact(field("ScheduledDelivery"), "dd/MM/yyyy HH:mm", CultureInfo.InvariantCulture, DateTimeStyles.None, delivery) Then
            Return "Fail: ScheduledDelivery " & field("ScheduledDelivery") & " is not dd/MM/yyyy HH:mm"
        End If

        Dim seq As Integer = If(File.Exists(Outbox), File.ReadAllLines(Outbox).Length, 0) + 1
        File.AppendAllText(Outbox, String.Join("|", seq, delivery.ToString("dd/MM/yyyy HH:mm", CultureInfo.InvariantCulture),
            field("ServiceId"), field("SendOption"), field("SendFrom"), field("SendTo"), field("Text")) & Environment.NewLine)
        Return "Accepted as " & seq
    End Function

End Module
