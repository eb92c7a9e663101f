''' <summary>
''' Verifies license strings: the encrypted text is decrypted with ObfuscationPassword, and its last
''' line must be the signature of the lines above it under the public key.
''' </summary>
Public Class LicenseVerification
  Private publicKey As String = String.Empty
  Public Property ObfuscationPassword As String = String.Empty

  Public Sub SetPublicKey(ByVal key As String)
    Me.publicKey = key
  End Sub

  ''' <summary>
  ''' On success the license is handed back. On any failure this returns False, the license is
  ''' Nothing and result says why.
  ''' </summary>
  Public Function VerifyLicenseString(ByVal licenseString As String, ByRef result As String, ByRef license As License) As Boolean
    license = Nothing
    Try
      Dim text As String = New Rijndael().DecryptString(licenseString, Me.ObfuscationPassword)
      Dim lastBreak As Integer = text.LastIndexOf(ControlChars.Lf)
      Dim signedText As String = text.Substring(0, Math.Max(lastBreak, 0)).TrimEnd(ControlChars.Cr)
      If Not RsaCipher.VerifyBase64Text(signedText, Me.publicKey, text.Substring(lastBreak + 1).Trim()) Then
        result = "The license signature does not match"
        Return False
      End If
      license = New License(signedText)
      Return True
    Catch ex As Exception
      result = ex.Message
      Return False
    End Try
  End Function
End Class
