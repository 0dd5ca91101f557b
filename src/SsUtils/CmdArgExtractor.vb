Namespace SsUtils

    ''' <summary>
    ''' Splits switches such as "/T:Meet at 10:30" into the bare name and the text after the first
    ''' separator: "T" = "Meet at 10:30". Switch names match without regard to case, and arguments
    ''' that match no name are left out.
    ''' </summary>
    Public Class CmdArgExtractor

        Private _ArgNames As String()
        Private _Prefix As Char
        Private _Separator As Char

        Public Sub New(ByVal ArgNames As String(), ByVal Prefix As Char, ByVal Separator As Char)
            _ArgNames = ArgNames
            _Prefix = Prefix
            _Separator = Separator
        End Sub

        Public Function GetArgsDictionary(ByVal Args As String()) As Dictionary(Of String, String)
            Dim argDictionary As New Dictionary(Of String, String)
            For Each arg In Args
                For Each argName In _ArgNames
                    If arg.StartsWith(argName, StringComparison.OrdinalIgnoreCase) Then
                        argDictionary(argName.Trim(_Prefix, _Separator)) = arg.Substring(arg.IndexOf(_Separator) + 1)
                        Exit For
                    End If
                Next
            Next
            Return argDictionary
        End Function

    End Class

End Namespace
