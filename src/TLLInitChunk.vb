''' <summary>
''' The settings a host is given to set up the library with, as TLLInterface reads them. Its JSON
''' is the plain text of an encrypted init chunk.
''' </summary>
Public Class TLLInitChunk
  ''' <summary>
  ''' The RSA public key (XML) that license signatures are verified with
  ''' </summary>
  Public Property PublicKey As String
  ''' <summary>
  ''' The password that licenses are encrypted with
  ''' </summary>
  Public Property ObfuscationPass As String
  Public Property TLLLicense As String
  ''' <summary>
  ''' The key under HKEY_CURRENT_USER that holds the license, written with a leading "\"
  ''' </summary>
  Public Property RegistryKey As String
  Public Property RegistryValueName As String
  Public Property ProductID As String
  ''' <summary>
  ''' The address of the activation server
  ''' </summary>
  Public Property APIURL As String

  ''' <summary>
  ''' RegistryKey with its hive in front, so that writing and deleting the license name one key
  ''' </summary>
  Public ReadOnly Property LicenseRegistryFullPath As String
    Get
      Return "HKEY_CURRENT_USER" & Me.RegistryKey
    End Get
  End Property
End Class
