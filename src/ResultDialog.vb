''' <summary>
''' Dialog form that closes with a Cancel result when its dismiss button is clicked.
''' </summary>
Friend NotInheritable Class ResultDialog

    Private Sub DismissButton_Click(sender As Object, e As EventArgs) Handles DismissButton.Click
        ' A caller that opened the form with ShowDialog gets Cancel as its return value.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ResultDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
