''' <summary>
''' The texts and settings of the nag screen
''' </summary>
Public Class NagScreenConfiguration
  Public Property WindowParent As Form
  Public Property WindowTitle As String = "Unregistered version"
  Public Property MainLabelText As String = "This copy is not registered."
  Public Property MoreInformationGroupboxHeaderText As String = "More information"
  Public Property MoreInformationText As String = "Buy a license to unlock the full version."
  Public Property PurchaseLink As String = String.Empty
  Public Property PurchaseLinkText As String = "Buy a license"
  Public Property ShowEnterLicenseButton As Boolean = True
  Public Property EnterLicenseButtonText As String = "Enter license"
  ''' <summary>
  ''' Seconds until the nag screen closes by itself
  ''' </summary>
  Public Property CloseTimeout As Integer = 5
End Class
