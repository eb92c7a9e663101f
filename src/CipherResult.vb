''' <summary>
''' The bytes that an RSA encryption or decryption gave
''' </summary>
Friend NotInheritable Class CipherResult
  Public ReadOnly Property Bytes As Byte()

  Public Sub New(ByVal value As Byte())
    Me.Bytes = value
  End Sub
End Class
