Friend NotInheritable Class RegistrationForm

    Private licensingInterface As EasyIntegration.TLLInterface
    Private disableOnlineActivation As Boolean
    Private buyNowLink As String = String.Empty
    Private translations As List(Of String)

    Public Sub SetLicensingInterface(ByVal value As EasyIntegration.TLLInterface)
        Me.licensingInterface = value
    End Sub

    Public Sub SetDisableOnlineActivation(ByVal value As Boolean)
        Me.disableOnlineActivation = value
    End Sub

    Public Sub SetBuyNowLink(ByVal url As String)
        Me.buyNowLink = url
        Me.ButtonBuyNow.Visible = True
    End Sub

    ''' <summary>
    ''' Puts the entries on the controls by the indices listed in
    ''' TLLInterface.RegistrationFormTranslations' summary. The title is set only where the caller
    ''' gave none.
    ''' </summary>
    Public Sub SetTranslations(ByVal list As List(Of String))
        Me.translations = list
        Me.ButtonBuyNow.Text = list(0)
        If Me.Text = String.Empty Then
            Me.Text = list(1)
        End If
        Me.GroupboxActivationCode.Text = list(2)
        Me.LabelActivationCode.Text = list(3)
        Me.GroupboxDetails.Text = list(4)
        Me.LabelDetails.Text = list(5)
        Me.LabelName.Text = list(6)
        Me.LabelSurname.Text = list(7)
        Me.LabelEmail.Text = list(8)
        Me.ButtonRegister.Text = list(10)
        Me.ButtonClose.Text = list(11)
    End Sub

    Private Sub ButtonBuyNow_Click(sender As Object, e As EventArgs) Handles ButtonBuyNow.Click
        Process.Start(Me.buyNowLink)
    End Sub

    ''' <summary>
    ''' Activates the code online, or, where online activation is disabled, registers it as a
    ''' license text or a license file's path.
    ''' </summary>
    Private Sub ButtonRegister_Click(sender As Object, e As EventArgs) Handles ButtonRegister.Click
        Dim result As String
        If Me.disableOnlineActivation Then
            result = Me.licensingInterface.Register(Me.TextboxActivationCode.Text)
        Else
            result = Me.licensingInterface.ActivateSerial(Me.TextboxActivationCode.Text, Me.TextboxName.Text, Me.TextboxSurname.Text, Me.TextboxEmail.Text)
        End If
        If result = "SUCCESS" Then
            MessageBox.Show(Me, Me.translations(16), Me.Text)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.LabelResult.Text = Me.translations(19).Replace("@LicenseVerificationResult", result)
        End If
    End Sub
End Class
