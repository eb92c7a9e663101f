Friend NotInheritable Class DpiAwareness
  Private Declare Function NativeSetProcessDPIAware Lib "user32.dll" Alias "SetProcessDPIAware" () As Boolean

  ''' <summary>
  ''' Makes the process DPI aware where it runs on Windows; elsewhere there is nothing to call.
  ''' </summary>
  Public Shared Sub SetProcessDpiAware()
    If Environment.OSVersion.Platform = PlatformID.Win32NT Then
      NativeSetProcessDPIAware()
    End If
  End Sub
End Class
