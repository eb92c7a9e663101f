Imports System.Drawing
Imports System.Windows.Forms


Namespace EasyIntegration

  ''' <summary>
  ''' The class helps you quickly implement Telbeza Licensing Library 2 into your application.
  ''' 1: Initialize it by passing it your encrypted init chunk (credentials from Telbeza)
  ''' 2: Check if the license is valid by calling IsLicenseValid() and if it is, get the license entries (MyLicense.GetEntry())
  ''' </summary>
  ''' <remarks></remarks>
  Public Class TLLInterface

    ''' <summary>
    ''' True until a ComInitialize method finishes. The guard in those methods throws once it is
    ''' False.
    ''' </summary>
    Private _canInitialize As Boolean = True
    Private _initChunk As TLLInitChunk = Nothing
    ''' <summary>
    ''' Get the hardware ID of this computer
    ''' </summary>
    Public Property HWID As HardwareID = New HardwareID
    ''' <summary>
    ''' Get the license verification object
    ''' </summary>
    Public Property LicenseVerificator As LicenseVerification = New LicenseVerification
    ''' <summary>
    ''' This is set after a call to IsLicenseValid()
    ''' </summary>
    Public Property LastVerificationResult As String = String.Empty
    ''' <summary>
    ''' The object to hold registration form customization options
    ''' </summary>
    Public Property RegistrationFormConfig As New RegistrationFormConfiguration

    ''' <summary>
    ''' The object to hold registration form translations. The default values are English.
    ''' To translate a string, set the index to the translated string.
    ''' In order of appearance of controls:
    ''' 0: TBuy Now (button)
    ''' 1: TRegister Now (form title)
    ''' 2: TActivation Code (groupbox1)
    ''' 3: TEnter your 12 letter activation code here to get the full version!
    ''' 4: TGroupbox2Header
    ''' 5: TEnter your license information here:
    ''' 6: TName:
    ''' 7: TSurname:
    ''' 8: TEmail:
    ''' 9: TAdvancedOptions (button)
    ''' 10: TRegister
    ''' 11: TClose
    ''' 12: TOptions (application menu)
    ''' 13: TExit (application menu)
    ''' 14: TLoading
    ''' 15: TActivation code is not a valid activation code @LicenseVerificationResult - splash screen
    ''' 16: Registration key for product successfully verified - splash screen
    ''' 17: Trial successfully activated! - splash screen
    ''' 18: TFailed to automatically activate your product! @LicenseVerificationResult - splash screen
    ''' 19: Invalid activation code! Please enter a valid serial! - @LicenseVerificationResult
    ''' 20: TOffline Activation
    ''' 21: TActivate Offline - groubpox header
    ''' 22: TThere is a saved file called LocalLicense with mylicense.txt located in your application directory.
    ''' 23: TPress the Activate button to register the license.
    ''' 24: TActivate
    ''' 25: TUpgrade
    ''' 26: TLicense successfully upgraded! Restart the application.
    ''' 27: TAdvanced Options
    ''' 28: TTrialAllowed
    ''' 29: TTrialDisallowed
    ''' 30: TTrial allowed
    ''' 31: TTrial disallowed
    ''' 32: TTrial message
    ''' 33: TOnline Activation
    ''' 34: TOnline activation
    ''' 35: TClick Activate or Trial to perform online activation
    ''' </summary>
    ''' <remarks></remarks>
    Public Property RegistrationFormTranslations As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Object to hold the nag screen config in
    ''' </summary>
    Public Property NagScreenConfig As New NagScreenConfiguration

    ''' <summary>
    ''' DPI awareness is set first because it only affects windows created after it. The defaults
    ''' are filled in before the chunk is decrypted, so construction ends with IsLicenseValid
    ''' already run.
    ''' </summary>
    Public Sub New(ByVal initchunk() As Byte, Optional ByVal ChunkKey As String = "CHUNK_KEY_PLACEHOLDER", Optional ByVal MakeAppDPIAware As Boolean = False)
      If MakeAppDPIAware Then
        DpiAwareness.SetProcessDpiAware()
      End If
      Me.InitializeLibrary()
      Me.ComInitializeBytes(initchunk, ChunkKey)
    End Sub

    Public Sub New(ByVal chunk As TLLInitChunk, Optional ByVal MakeAppDPIAware As Boolean = False)
      If MakeAppDPIAware Then
        DpiAwareness.SetProcessDpiAware()
      End If
      Me.InitializeLibrary()
      Me.ComInitializeObj(chunk)
    End Sub

    Public Sub New(Optional ByVal MakeAppDPIAware As Boolean = False)
      If MakeAppDPIAware Then
        DpiAwareness.SetProcessDpiAware()
      End If
      Me.InitializeLibrary()
    End Sub

    ''' <summary>
    ''' A call with no arguments binds to this overload rather than the optional-parameter one, so
    ''' DPI awareness is left as it is.
    ''' </summary>
    Public Sub New()
      Me.InitializeLibrary()
    End Sub

    ''' <summary>
    ''' The init chunk
    ''' </summary>
    Public ReadOnly Property InitChunk As TLLInitChunk
      Get
        Return Me._initChunk
      End Get
    End Property

    ''' <summary>
    ''' Initialize the object from Com. This is the way to do it because C,C++,VBScript cannot deal
    ''' with options. This will call IsLicenseValid() at the end to ensure that we are ready to go
    ''' </summary>
    ''' <param name="chunk"></param>
    ''' <remarks></remarks>
    Public Sub ComInitializeObj(ByVal chunk As TLLInitChunk)
      ' The flag is cleared only after IsLicenseValid returns. If anything above throws,
      ' initialization can be tried again.
      If Not Me._canInitialize Then
        Throw New System.Exception("This library cannot be initialized twice")
      End If
      Me._initChunk = chunk
      ' The key and password must be in place before IsLicenseValid, which verifies with them.
      Me.LicenseVerificator.SetPublicKey(Me._initChunk.PublicKey)
      Me.LicenseVerificator.ObfuscationPassword = Me._initChunk.ObfuscationPass
      Me.SetDeveloperLicense()
      'set the developer license
      'Now check if license is valid
      Me.IsLicenseValid()
      Me._canInitialize = False
    End Sub
    ''' <summary>
    ''' Initialize the object from an encrypted byte-array chunk. This is to be called
    ''' from C, C++
    ''' </summary>
    ''' <param name="initchunk">
    ''' The init chunk
    ''' </param>
    ''' <param name="ChunkKey">
    ''' This chunk key was created by the chunk decrypter utility
    ''' </param>
    ''' <remarks></remarks>
    Public Sub ComInitializeBytes(ByVal initchunk() As Byte, Optional ByVal ChunkKey As String = "CHUNK_KEY_PLACEHOLDER")
      If Not Me._canInitialize Then
        Throw New System.Exception("This library cannot be initialized twice")
      End If
      ' A wrong key or a corrupt chunk throws here, before the flag is cleared.
      Me.InitializeLibrary(initchunk, ChunkKey)
      Me.SetDeveloperLicense()
      'set the developer license
      'Now check if license is valid
      Me.IsLicenseValid()
      Me._canInitialize = False
    End Sub
    ''' <summary>
    ''' Decrypts the byte array containing the encrypted object
    ''' </summary>
    ''' <param name="encryptedChunk">
    ''' The encrypted byte array
    ''' </param>
    ''' <param name="chunkKey">
    ''' The key
    ''' </param>
    ''' <remarks></remarks>
    Private Sub InitializeLibrary(ByVal encryptedChunk As Byte(), ByVal chunkKey As String)
      ' The bytes are turned into base64 text because DecryptString takes a string.
      Dim json As String = aes.DecryptString(Convert.ToBase64String(encryptedChunk), chunkKey)
      Me._initChunk = JsonHelper.JsonDeserialize(Of TLLInitChunk)(json)
      Me.LicenseVerificator.SetPublicKey(Me._initChunk.PublicKey)
      Me.LicenseVerificator.ObfuscationPassword = Me._initChunk.ObfuscationPass
    End Sub
    ''' <summary>
    ''' Sets up the class for use
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeLibrary()

      ' Cleared first so a repeated call does not append a second set. The form looks entries up
      ' by index, so the order must match the list in the property's summary. Entries with the
      ' same English text are separate slots and can be translated independently.
      Me.RegistrationFormTranslations.Clear()
      Me.RegistrationFormTranslations.Add("Buy Now") '0
      Me.RegistrationFormTranslations.Add("Register Now") '1
      Me.RegistrationFormTranslations.Add("Activation code") '2
      Me.RegistrationFormTranslations.Add("Enter your 12 letter activation code here to get the full version!") '3
      Me.RegistrationFormTranslations.Add("Alternatively, you can enter your details below:") '4
      Me.RegistrationFormTranslations.Add("Enter your license information here:") '5
      Me.RegistrationFormTranslations.Add("Name:") '6
      Me.RegistrationFormTranslations.Add("Surname:") '7
      Me.RegistrationFormTranslations.Add("Email:") '8
      Me.RegistrationFormTranslations.Add("Advanced Options") '9
      Me.RegistrationFormTranslations.Add("Register") '10
      Me.RegistrationFormTranslations.Add("Close") '11
      Me.RegistrationFormTranslations.Add("Options") '12
      Me.RegistrationFormTranslations.Add("Exit") '13
      Me.RegistrationFormTranslations.Add("Loading...") '14
      Me.RegistrationFormTranslations.Add("Activation code is not a valid activation code @LicenseVerificationResult") '15
      Me.RegistrationFormTranslations.Add("Registration key for product successfully verified") '16
      Me.RegistrationFormTranslations.Add("Trial successfully activated!") '17
      Me.RegistrationFormTranslations.Add("Failed to automatically activate your product! @LicenseVerificationResult") '18
      Me.RegistrationFormTranslations.Add("Invalid activation code! Please enter a valid serial! @LicenseVerificationResult") '19
      Me.RegistrationFormTranslations.Add("Offline Activation") '20
      Me.RegistrationFormTranslations.Add("Activate Offline") '21
      Me.RegistrationFormTranslations.Add("There is a saved file called LocalLicense with mylicense.txt located in your application directory.") '22
      Me.RegistrationFormTranslations.Add("Press the Activate button to register the license.") '23
      Me.RegistrationFormTranslations.Add("Activate") '24
      Me.RegistrationFormTranslations.Add("Upgrade") '25
      Me.RegistrationFormTranslations.Add("License successfully upgraded! Restart the application.") '26
      Me.RegistrationFormTranslations.Add("Advanced Options") '27
      Me.RegistrationFormTranslations.Add("Trial allowed") '28
      Me.RegistrationFormTranslations.Add("Trial disallowed") '29
      Me.RegistrationFormTranslations.Add("Trial allowed") '30
      Me.RegistrationFormTranslations.Add("Trial disallowed") '31
      Me.RegistrationFormTranslations.Add("Trialmessage") '32
      Me.RegistrationFormTranslations.Add("Online Activation") '33
      Me.RegistrationFormTranslations.Add("Online activation") '34
      Me.RegistrationFormTranslations.Add("Click Activate or Trial to perform online activation") '35

    End Sub
    ''' <summary>
    ''' Return a license object (null if no valid license). You can use this
    ''' object to retrieve license entries. You must call IsLicenseValid() in order
    ''' for this property to be initialized.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property MyLicense As License
      Get
        ' Nothing until a verification has produced a license, and reset to Nothing by
        ' DeleteLicenseInRegistry.
        Return Me._license
      End Get
    End Property

    Private _license As License

    ''' <summary>
    ''' Check if license is valid. If true, you can call the MyLicense.GetEntry() to get the license
    ''' entries
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsLicenseValid() As Boolean
      ' A missing key, a missing value, or a value that is not binary all end up as Nothing here,
      ' and all are reported as "No license found".
      Dim reg = TryCast(Microsoft.Win32.Registry.GetValue(Me.InitChunk.LicenseRegistryFullPath, Me.InitChunk.RegistryValueName, Nothing), Byte())
      If Not reg Is Nothing Then
        ' The registry holds raw bytes; the verifier takes the base64 form.
        Dim licensestring As String = Convert.ToBase64String(reg)
        If Me.LicenseVerificator.VerifyLicenseString(licensestring, Me.LastVerificationResult, Me._license) Then
          ' On success the text is replaced with SUCCESS, whatever the verifier left in it.
          Me.LastVerificationResult = "SUCCESS"
          Return True
        Else
          Return False
        End If
      Else
        Me.LastVerificationResult = "No license found"
        Return False
      End If
    End Function
    ''' <summary>
    ''' Returns the hardware ID for this computer. THIS METHOD IS VERY DELIBERATE IN ITS NAMING.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetActualHardwareID() As String
      ' Returns the cached ID unless the salt or the mode has changed.
      Return Me.HWID.ActualHardwareID()
    End Function
    ''' <summary>
    ''' Re-create the developer license to get rid of some unwanted properties
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetDeveloperLicense()
      ' Set through the type name, so it applies to the whole process. The most recent
      ' initialization wins.
      DeveloperLicense.DeveloperLicenseContent = Me.InitChunk.TLLLicense
    End Sub
    ''' <summary>
    ''' Will call ActivateLicense and save the license in the registry
    ''' You should call this method if the user wants to register manually, instead of pressing
    ''' the activate button.
    ''' If the license is not valid, this function will not save it in the registry
    ''' </summary>
    ''' <returns>Returns the validity result of the ACTUAL license, not the license string that was passed in</returns>
    ''' <remarks></remarks>
    Public Function Register(strLicense As String) As String
      ' Every exception is turned into its message and returned, so callers test for "SUCCESS"
      ' instead of catching.
      Try
        Dim lastvr As String = String.Empty
        'check if the license is a file or not
        If IO.File.Exists(strLicense) Then
          'license is that file
          Try
            ' If the text parses as base64 it is used as the license. If parsing throws, the file
            ' is taken as binary and its bytes are encoded. A string that happens to name an
            ' existing file is always read as a file.
            Dim s As String = IO.File.ReadAllText(strLicense).Replace(" "c, "+"c) 'first base 64 it
            Dim b As Byte() = Convert.FromBase64String(s) 'must throw, if not then this was a binary file (maybe the user added the original license binary file)
            'base64 is allowed to have a space
            'so replace spaces with pluses
            strLicense = s
          Catch
            'was binary file
            strLicense = Convert.ToBase64String(IO.File.ReadAllBytes(strLicense)).Replace(" "c, "+"c)
          End Try
        End If
        'verify license string first
        If Me.LicenseVerificator.VerifyLicenseString(strLicense, lastvr, Me._license) Then 'will load license object inside and also record that license string is fine
          'save license in registry
          Dim licensebytes() As Byte = Convert.FromBase64String(strLicense.Replace(" "c, "+"c)) 'should never fail since license string was verified. If passed because of timeout, the act function would have thrown an error so there is no point to test for that
          ' Written only after verification succeeded. The bytes are stored raw, and
          ' IsLicenseValid encodes them back to base64.
          Microsoft.Win32.Registry.SetValue(Me.InitChunk.LicenseRegistryFullPath, Me.InitChunk.RegistryValueName, licensebytes, Microsoft.Win32.RegistryValueKind.Binary)
          Return "SUCCESS" 'normal verification will return success
        Else
          Return lastvr
        End If
      Catch ex As Exception
        Return ex.Message
      End Try
    End Function

    ''' <summary>
    ''' Activates the trial, internet connection required.
    ''' </summary>
    ''' <param name="Email"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ActivateTrial(Optional ByVal Email As String = "") As String
      Dim post As String = "HardwareID=" & GetActualHardwareID() & "&ProductID=" & Me.InitChunk.ProductID
      ' Email is sent only when one is given.
      If Email <> String.Empty Then
        post &= "&Email=" & Email
      End If
      Dim response = ActivationWebClient.GetHTML(Me.InitChunk.APIURL, post, "XF5PV1oaUk9PX0BO")
      ' The server reply is taken as license text. Any reply that does not verify, such as an
      ' error message, is returned to the caller unchanged.
      If Me.Register(response) = "SUCCESS" Then
        Return "SUCCESS"
      Else
        Return response
      End If
    End Function
    ''' <summary>
    ''' Perform an ASYNCHRONOUS silent reactivation. THIS ONLY WORKS ON AN TELBEZA LICENSING API 1.0 server.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AsyncSilentReactivation()
      'async
      Dim t As New System.Threading.Thread(AddressOf SilentReactivation)
      ' Apartment state can only be set before Start. The activation result is not reported back
      ' to the caller.
      t.TrySetApartmentState(Threading.ApartmentState.STA)
      t.Start()
    End Sub
    ''' <summary>
    ''' Silently reactivate using the HWID of the machine (if the key malkes use of it)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SilentReactivation()
      ActivateHWID()
    End Sub
    ''' <summary>
    ''' Activates the hardware id, which a valid license must be active for this hardware id
    ''' </summary>
    ''' <returns>Returns the string "SUCCESS" if activation was a success. Returns anything else if the version is no longer valid, or on a webexception, or if the activation failed</returns>
    ''' <remarks></remarks>
    Public Function ActivateHWID() As String
      Dim post As String = "HardwareID=" & GetActualHardwareID() & "&ProductID=" & Me.InitChunk.ProductID
      Dim response = ActivationWebClient.GetHTML(Me.InitChunk.APIURL, post, "XF5PV1oaUk9PX0BO")
      If Me.Register(response) = "SUCCESS" Then
        Return "SUCCESS"
      Else
        Return response
      End If
    End Function
    ''' <summary>
    ''' Show the licensing form dialog with a full list of parameters
    ''' </summary>
    ''' <param name="Owner">The parent window of the registration form</param>
    ''' <param name="Title">Title of the registration form window</param>
    ''' <param name="BuyNowURL">The link that you want to place on the buy now button</param>
    ''' <param name="Icon">The icon of your application. You can give any icon image. 128x128 pixles is the max resolution the icon will be displayed at.</param>
    ''' <param name="HideAdvancedOptions">Hiding the advanced options panel can be beneficial with some applications. Serial number input box is integrated in the main view and this option allows you to hide the serial number text boxes and labels from the "Advanced options" panel</param>
    ''' <returns>The result of the ShowDialog() method on the registration form</returns>
    ''' <remarks></remarks>
    Public Overloads Function ShowRegistrationForm(Owner As Form, Optional ByVal Title As String = "", Optional ByVal BuyNowURL As String = "", Optional ByVal Icon As Image = Nothing, Optional ByVal HideAdvancedOptions As Boolean = False) As DialogResult
      ' The arguments are stored in RegistrationFormConfig, so they carry over to later calls of
      ' the parameterless overload, which shows the form from them.
      Me.RegistrationFormConfig.Title = Title
      Me.RegistrationFormConfig.Owner = Owner
      Me.RegistrationFormConfig.BuyNowURL = BuyNowURL
      Me.RegistrationFormConfig.HideAdvancedOptions = HideAdvancedOptions
      Me.RegistrationFormConfig.Icon = Icon
      Return Me.ShowRegistrationForm()
    End Function

    ''' <summary>
    ''' Shows the registration form dialog using the RegistrationFormConfig setting of this object
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function ShowRegistrationForm() As DialogResult
      Dim form As New RegistrationForm
      ' An empty title keeps the form's own title text.
      If Me.RegistrationFormConfig.Title <> String.Empty Then
        form.Text = Me.RegistrationFormConfig.Title
      End If

      If Me.RegistrationFormConfig.BuyNowURL <> String.Empty Then
        form.SetBuyNowLink(Me.RegistrationFormConfig.BuyNowURL)
      End If

      If Me.RegistrationFormConfig.Icon IsNot Nothing Then
        form.PictureboxIcon.Image = Me.RegistrationFormConfig.Icon
      End If

      If Me.RegistrationFormConfig.HideAdvancedOptions Then
        form.PanelAdvancedOptions.Visible = False
      End If
      form.SetDisableOnlineActivation(Me.RegistrationFormConfig.DisableAutomaticOnlineActivation)
      form.Owner = Me.RegistrationFormConfig.Owner
      form.SetLicensingInterface(Me)
      form.SetTranslations(Me.RegistrationFormTranslations)
      Return form.ShowDialog
    End Function
    ''' <summary>
    ''' Make an actual online activation
    ''' </summary>
    ''' <param name="serial">The serial number to activate. The SERIAL TYPE must have Online activation as option of activation</param>
    ''' <param name="name">Optional name, it will replace name entry if exists in the license and will add it as entry if it does not exists</param>
    ''' <param name="surname">Optional surname, it will replace surname entry if exists in the license and will add it as entry if it does not exists</param>
    ''' <param name="email">Optional email, it will replace email entry if exists in the license and will add it as entry if it does not exists</param>
    ''' <returns>Returns SUCCESS if activation is success, itherwise the error message.</returns>
    ''' <remarks></remarks>
    Public Function ActivateSerial(ByVal serial As String, Optional ByVal name As String = "", Optional surname As String = "", Optional email As String = "") As String
      ' Empty name, surname and email are still sent, as empty fields. ProductID is not part of
      ' this request.
      Dim post As String = "HardwareID=" & Me.GetActualHardwareID() & "&LicenseKey=" & serial & "&Name=" & name & "&Surname=" & surname & "&Email=" & email
      Dim response As String = ActivationWebClient.GetHTML(Me.InitChunk.APIURL, post, "XF5PV1oaUk9PX0BO")
      If Me.Register(response) = "SUCCESS" Then
        Return "SUCCESS"
      Else
        Return response
      End If
    End Function
    ''' <summary>
    ''' Will deactivate the license
    ''' </summary>
    ''' <returns>Returns success if deactivation succeeded</returns>
    ''' <remarks></remarks>
    Public Function DeactivateLicense() As String
      Dim post As String = "HardwareID=" & GetActualHardwareID() & "&ProductID=" & Me.InitChunk.ProductID
      Dim response = ActivationWebClient.GetHTML(Me.InitChunk.APIURL, post, "c0uohUNJbGNAZU10U15UClZVXVMhckVQVF1TQDN1ZU9ffnohXVhOVwo=")
      ' The local license is removed only on an exact "SUCCESS" reply. Any other reply leaves it
      ' in place.
      If response = "SUCCESS" Then
        Me.DeleteLicenseInRegistry()
        Return "SUCCESS"
      Else
        Return response
      End If
    End Function
    ''' <summary>
    ''' Check if the license was not revoked OR removed from the database
    ''' Returns TRUE if the KEY is valid or if the key was not revoked.
    ''' Returns FALSE if the key has been revoked (also if the token was expired or if the HWID was
    ''' not registered on a CAL key)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function OnlineRevocationCheck() As Boolean
      Dim post As String = "HardwareID=" & GetActualHardwareID() & "&ProductID=" & Me.InitChunk.ProductID
      Dim response = ActivationWebClient.GetHTML(Me.InitChunk.APIURL, post, "c0uohUNJbGNAZU10U15UClZVXVMhckVQVFhMWV4n")
      ' A reply starting with TOKEN counts as valid, and only the three named replies delete the
      ' local license.
      If response.StartsWith("TOKEN") Then
        Return True
      ElseIf response = "BLACKLISTED" Or response = "BLACKLISTEDDEVELOPER" Or response = "INVALIDTOKEN" Then
        Me.DeleteLicenseInRegistry()
        Return False
      Else
        'in this case there was some sort of internet error that didnt feed us enough info, so dont delete the local license
        Return True
      End If
    End Function
    ''' <summary>
    ''' Passes the status to the worker thread, because the thread start routine takes no argument.
    ''' </summary>
    Private _usageStatus As String = String.Empty
    ''' <summary>
    ''' Field initializers run before any constructor body, so this exists when a constructor
    ''' decrypts the chunk.
    ''' </summary>
    Private aes As New Rijndael
    Public Sub AsyncSendUsageInfo(Optional ByVal strUsageStatus As String = "")
      'async
      _usageStatus = strUsageStatus
      Dim t As New System.Threading.Thread(AddressOf SendUsageInfo)
      t.TrySetApartmentState(Threading.ApartmentState.STA)
      t.Start()
    End Sub
    Private Sub SendUsageInfo()
      Dim UsageStatus As String = Me._usageStatus
      Dim licensetype As String = Me.GetLicenseType()
      Dim currentversion As String = "UNDEFINED"
      Try
        ' GetEntryAssembly returns Nothing when the library is hosted from unmanaged code. The
        ' resulting exception is caught and "UNDEFINED" is sent.
        currentversion = System.Reflection.Assembly.GetEntryAssembly.GetName.Version.ToString
      Catch
      End Try
      Dim post As String = "HardwareID=" & Me.GetActualHardwareID() & "&ProductID=" & Me.InitChunk.ProductID & "&KeyType=" & licensetype & "&Version=" & currentversion & "&Status=" & UsageStatus
      ActivationWebClient.GetHTML(Me.InitChunk.APIURL, post, "XF5PV1oaUk9PX0BO")
    End Sub
    Private Function GetLicenseType() As String
      ' "ERROR" means no license is loaded: no verification has produced one yet, or the license
      ' was deleted.
      If MyLicense Is Nothing Then
        Return "ERROR"
      Else
        If MyLicense.IsDemo Then
          Return "DEMO"
        Else
          Return "PAID"
        End If
      End If
    End Function

    ''' <summary>
    ''' Delete the license entry in the registry
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DeleteLicenseInRegistry() As Boolean
      Try
        ' The license is written through LicenseRegistryFullPath but deleted through RegistryKey
        ' under HKEY_CURRENT_USER, so both must name the same key. If the key or the value is
        ' missing, this returns False and the loaded license is kept.
        Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Me.InitChunk.RegistryKey.Substring(1), True).DeleteValue(Me.InitChunk.RegistryValueName)
        Me._license = Nothing
        Return True
      Catch
        Return False
      End Try
    End Function

    ''' <summary>
    ''' Show the nagscreen
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ShowNagScreen() As DialogResult
      ' Every text and setting comes from NagScreenConfig at the moment of the call. Later changes
      ' to the config do not affect an open form.
      Dim nagscreenform As New NagScreenForm With {.Owner = Me.NagScreenConfig.WindowParent, .Text = Me.NagScreenConfig.WindowTitle}
      nagscreenform.LabelInfo.Text = Me.NagScreenConfig.MainLabelText
      nagscreenform.CloseTimeout = Me.NagScreenConfig.CloseTimeout
      nagscreenform.LabelMoreInformation.Text = Me.NagScreenConfig.MoreInformationText
      nagscreenform.PurchaseLink = Me.NagScreenConfig.PurchaseLink
      nagscreenform.ButtonEnterLicense.Visible = Me.NagScreenConfig.ShowEnterLicenseButton
      nagscreenform.LinklabelPurchase.Text = Me.NagScreenConfig.PurchaseLinkText
      nagscreenform.ButtonEnterLicense.Text = Me.NagScreenConfig.EnterLicenseButtonText
      nagscreenform.GroupboxMoreInformation.Text = Me.NagScreenConfig.MoreInformationGroupboxHeaderText
      ' Gives the form access to this instance.
      nagscreenform.LicensingInterface = Me

      Return nagscreenform.ShowDialog
    End Function

  End Class
End Namespace
