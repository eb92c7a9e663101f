Friend NotInheritable Class ActivationWebClient
  ''' <summary>
  ''' Posts the form data to the activation server and returns its reply. The token goes with the
  ''' request unchanged, in the Token header. An unreachable server gives the error's message.
  ''' </summary>
  Public Shared Function GetHTML(ByVal url As String, ByVal postData As String, ByVal token As String) As String
    Try
      Using client As New WebClient
        client.Encoding = Encoding.UTF8
        client.Headers(HttpRequestHeader.ContentType) = "application/x-www-form-urlencoded"
        client.Headers("Token") = token
        Return client.UploadString(url, postData)
      End Using
    Catch ex As WebException
      Return ex.Message
    End Try
  End Function
End Class
