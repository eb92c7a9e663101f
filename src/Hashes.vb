Friend NotInheritable Class Hashes
  ''' <summary>
  ''' The hash of text and salt (UTF-8) by the algorithm named; a name that names no algorithm gets
  ''' SHA-256.
  ''' </summary>
  Public Shared Function StringHashBytes(ByVal hashName As String, ByVal text As String, ByVal salt As String) As Byte()
    Dim algorithm As HashAlgorithm = TryCast(CryptoConfig.CreateFromName(hashName), HashAlgorithm)
    If algorithm Is Nothing Then
      algorithm = SHA256.Create()
    End If
    Using algorithm
      Return algorithm.ComputeHash(Encoding.UTF8.GetBytes(text & salt))
    End Using
  End Function

  ''' <summary>
  ''' StringHashBytes as base64 text
  ''' </summary>
  Public Shared Function StringHash(ByVal hashName As String, ByVal text As String, ByVal salt As String) As String
    Return Convert.ToBase64String(StringHashBytes(hashName, text, salt))
  End Function
End Class
