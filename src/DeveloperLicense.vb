Friend NotInheritable Class DeveloperLicense
  ''' <summary>
  ''' The init chunk's TLLLicense, for the whole process
  ''' </summary>
  Public Shared Property DeveloperLicenseContent As String
End Class
