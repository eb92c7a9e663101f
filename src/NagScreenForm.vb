Friend NotInheritable Class NagScreenForm

    ''' <summary>
    ''' Seconds until the form closes by itself
    ''' </summary>
    Public Property CloseTimeout As Integer
    Public Property PurchaseLink As String = String.Empty
    Public Property LicensingInterface As EasyIntegration.TLLInterface

    Private Sub NagScreenForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Me.CloseTimeout > 0 Then
            Me.TimerClose.Interval = Me.CloseTimeout * 1000
            Me.TimerClose.Start()
        End If
    End Sub

    Private Sub TimerClose_Tick(sender As Object, e As EventArgs) Handles TimerClose.Tick
        Me.TimerClose.Stop()
        Me.Close()
    End Sub

    Private Sub LinklabelPurchase_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinklabelPurchase.LinkClicked
        Process.Start(Me.PurchaseLink)
    End Sub

    ''' <summary>
    ''' The form waits while the user enters a license, and closes with OK once one is registered.
    ''' </summary>
    Private Sub ButtonEnterLicense_Click(sender As Object, e As EventArgs) Handles ButtonEnterLicense.Click
        Me.TimerClose.Stop()
        If Me.LicensingInterface.ShowRegistrationForm() = Windows.Forms.DialogResult.OK Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.TimerClose.Enabled = Me.CloseTimeout > 0
        End If
    End Sub
End Class
