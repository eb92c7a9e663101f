''' <summary>
''' Drives the registration form and the nag screen through their blocking Show calls, using a
''' WinForms timer whose ticks arrive while show waits, so the open form can be found and acted on.
''' The registration test clicks Register and reads the server's reply from the result label, then
''' repeats with online activation off to show that no request leaves. The nag test checks only the
''' label and relies on the one-second timeout to close the form.
''' </summary>
Public Class DialogTests

  ''' <summary>
  ''' Shows a dialog and runs check on it once it is open. A check that fails closes the dialog,
  ''' and so does a dialog still open 20 seconds later; either fails the test.
  ''' </summary>
  Private Shared Function ShowWith(Of TForm As Form)(ByVal show As Func(Of DialogResult), ByVal check As Action(Of TForm)) As DialogResult
    ' failure and checked are captured by the Tick lambda, which runs on the UI thread while show
    ' blocks, and are read only after show returns.
    Dim failure As Exception = Nothing
    Dim checked As Boolean = False
    Dim deadline As DateTime = DateTime.Now.AddSeconds(20)
    Using timer As New Timer With {.Interval = 100}
      AddHandler timer.Tick,
        Sub()
          Dim form As TForm = Application.OpenForms.OfType(Of TForm)().FirstOrDefault()
          If form Is Nothing Then
            Return
          ElseIf Not checked Then
            ' Set before check runs, because check's clicks can pump messages and raise another
            ' Tick that must not run check again.
            checked = True
            Try
              check(form)
            Catch ex As Exception
              failure = ex
              form.Close()
            End Try
          ElseIf DateTime.Now > deadline Then
            failure = New Exception("The dialog did not close")
            form.Close()
          End If
        End Sub
      timer.Start()
      Dim result As DialogResult = show()
      If failure IsNot Nothing Then
        Throw failure
      End If
      ' Fails the test if show returned before any tick found the form, which would otherwise pass
      ' without running check.
      Assert.True(checked)
      Return result
    End Using
  End Function

  <Fact>
  Public Sub RegistrationFormSendsTheCodeAndShowsTheReply()
    Dim licensing As New TLLInterface(NewChunk())
    licensing.RegistrationFormTranslations(10) = "Registrieren"
    Dim code As String = Guid.NewGuid().ToString("N")
    Dim result As DialogResult = ShowWith(Of RegistrationForm)(
      Function() licensing.ShowRegistrationForm(Nothing, "Test title"),
      Sub(form)
        Assert.Equal("Test title", form.Text)
        Assert.Equal("Registrieren", form.ButtonRegister.Text)
        form.TextboxActivationCode.Text = code
        form.ButtonRegister.PerformClick()
        ' The server answers every request with INVALIDTOKEN, and the form puts that reply into
        ' translation 19 in place of its placeholder.
        Assert.Equal("Invalid activation code! Please enter a valid serial! INVALIDTOKEN", form.LabelResult.Text)
        form.ButtonClose.PerformClick()
      End Sub)
    Assert.Equal(DialogResult.Cancel, result)
    ' 0 seconds still means one look at the log: the server logs before replying, and the click
    ' waited for the reply.
    Assert.True(ServerReceived("&LicenseKey=" & code, 0))

    ' With online activation disabled the code goes through Register and reaches no server.
    licensing.RegistrationFormConfig.DisableAutomaticOnlineActivation = True
    Dim offlineCode As String = "offline-" & Guid.NewGuid().ToString("N")
    ShowWith(Of RegistrationForm)(
      Function() licensing.ShowRegistrationForm(Nothing, "Test title"),
      Sub(form)
        form.TextboxActivationCode.Text = offlineCode
        form.ButtonRegister.PerformClick()
        ' Register's own reply for the same code is the expected text, so the assertion does not
        ' depend on its wording.
        Assert.Equal("Invalid activation code! Please enter a valid serial! " & licensing.Register(offlineCode), form.LabelResult.Text)
        form.ButtonClose.PerformClick()
      End Sub)
    Assert.False(ServerReceived(offlineCode, 0))
  End Sub

  <Fact>
  Public Sub NagScreenShowsTheConfigAndClosesByItself()
    Dim licensing As New TLLInterface(NewChunk())
    licensing.NagScreenConfig.MainLabelText = "Unregistered test copy"
    licensing.NagScreenConfig.CloseTimeout = 1
    ShowWith(Of NagScreenForm)(AddressOf licensing.ShowNagScreen, Sub(form) Assert.Equal("Unregistered test copy", form.LabelInfo.Text))
  End Sub
End Class
