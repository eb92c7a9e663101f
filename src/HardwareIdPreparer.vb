''' <summary>
''' STAND-IN: the code gives EasyCheck no input, no result and no hint of what it checks, and the
''' hardware ID depends on nothing it could set, so it does nothing.
''' </summary>
Friend NotInheritable Class HardwareIdPreparer
  Public Shared Sub EasyCheck()
  End Sub
End Class
