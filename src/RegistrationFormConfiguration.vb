''' <summary>
''' Customization of the registration form. Empty and off by default.
''' </summary>
Public Class RegistrationFormConfiguration
  ''' <summary>
  ''' The window title; an empty one keeps the translated title
  ''' </summary>
  Public Property Title As String = String.Empty
  Public Property Owner As Form
  Public Property BuyNowURL As String = String.Empty
  Public Property HideAdvancedOptions As Boolean
  Public Property Icon As Image
  ''' <summary>
  ''' When set, the form registers the entered code offline, through Register
  ''' </summary>
  Public Property DisableAutomaticOnlineActivation As Boolean
End Class
