''' <summary>
''' Encrypted text: base64 of a 16-byte IV followed by AES-CBC cipher text with PKCS7 padding. The
''' key is the SHA-256 of the password's UTF-8 bytes; the plain text is UTF-8.
''' </summary>
Friend Class Rijndael
  Public Function DecryptString(ByVal cipherText As String, ByVal password As String) As String
    Dim data As Byte() = Convert.FromBase64String(cipherText)
    Using sha As SHA256 = SHA256.Create(), cipher As Aes = Aes.Create()
      cipher.Key = sha.ComputeHash(Encoding.UTF8.GetBytes(password))
      ' A text shorter than the IV fails here, since the IV must be a whole block.
      cipher.IV = data.Take(16).ToArray()
      Using decryptor As ICryptoTransform = cipher.CreateDecryptor()
        Return Encoding.UTF8.GetString(decryptor.TransformFinalBlock(data, 16, data.Length - 16))
      End Using
    End Using
  End Function
End Class
