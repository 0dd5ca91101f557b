''' <summary>
''' Sends one SMS through the service-key operation and returns either the service's result or a
''' flattened error text. The proxy is closed after success and aborted after any exception. Any
''' output containing Fail is logged together with the ServiceId.
''' </summary>
Public Class ServiceUtil

  Public Shared Function ActivateTrigger(Filename As String, ServiceId As String, Servicekey As String, _
                                         SendFrom As String, SendTo As String, Text As String, ScheduledDelivery As String, SendOption As String, ipAddress As String) As String
    Dim Proxy As New NpFeed.SMSRef.SMSClient
    Dim Output As String = ""

    Try
      Output = Proxy.SendMessageByServiceKey(ServiceId, Servicekey, SendFrom, SendTo, Text, ScheduledDelivery, SendOption)
      Proxy.Close()

    Catch ex As Exception
      Proxy.Abort()

      Dim innerException As Exception
      innerException = ex
      Output = innerException.Message

      ' Each nested cause appends =>inner Fail=message, so every error with an inner exception
      ' gets logged.
      While innerException.InnerException IsNot Nothing
        innerException = innerException.InnerException
        Output = String.Format("{0}=>inner Fail={1}", Output, innerException.Message)
      End While

    End Try

    If InStr(Output, "Fail") > 0 Then
      FileUtil.WriteInfo(FileUtil.logWriter("", Output, ServiceId), True)
    End If

    Return Output
  End Function
End Class
