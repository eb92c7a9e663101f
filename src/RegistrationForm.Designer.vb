<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RegistrationForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PictureboxIcon = New System.Windows.Forms.PictureBox
        Me.ButtonBuyNow = New System.Windows.Forms.Button
        Me.GroupboxActivationCode = New System.Windows.Forms.GroupBox
        Me.LabelActivationCode = New System.Windows.Forms.Label
        Me.TextboxActivationCode = New System.Windows.Forms.TextBox
        Me.PanelAdvancedOptions = New System.Windows.Forms.Panel
        Me.GroupboxDetails = New System.Windows.Forms.GroupBox
        Me.LabelDetails = New System.Windows.Forms.Label
        Me.LabelName = New System.Windows.Forms.Label
        Me.TextboxName = New System.Windows.Forms.TextBox
        Me.LabelSurname = New System.Windows.Forms.Label
        Me.TextboxSurname = New System.Windows.Forms.TextBox
        Me.LabelEmail = New System.Windows.Forms.Label
        Me.TextboxEmail = New System.Windows.Forms.TextBox
        Me.LabelResult = New System.Windows.Forms.Label
        Me.ButtonRegister = New System.Windows.Forms.Button
        Me.ButtonClose = New System.Windows.Forms.Button
        CType(Me.PictureboxIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupboxActivationCode.SuspendLayout()
        Me.PanelAdvancedOptions.SuspendLayout()
        Me.GroupboxDetails.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureboxIcon
        '
        Me.PictureboxIcon.Location = New System.Drawing.Point(12, 12)
        Me.PictureboxIcon.Name = "PictureboxIcon"
        Me.PictureboxIcon.Size = New System.Drawing.Size(128, 128)
        Me.PictureboxIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureboxIcon.TabStop = False
        '
        'ButtonBuyNow
        '
        Me.ButtonBuyNow.Location = New System.Drawing.Point(12, 150)
        Me.ButtonBuyNow.Name = "ButtonBuyNow"
        Me.ButtonBuyNow.Size = New System.Drawing.Size(128, 30)
        Me.ButtonBuyNow.TabIndex = 5
        Me.ButtonBuyNow.Visible = False
        '
        'GroupboxActivationCode
        '
        Me.GroupboxActivationCode.Controls.Add(Me.LabelActivationCode)
        Me.GroupboxActivationCode.Controls.Add(Me.TextboxActivationCode)
        Me.GroupboxActivationCode.Location = New System.Drawing.Point(150, 12)
        Me.GroupboxActivationCode.Name = "GroupboxActivationCode"
        Me.GroupboxActivationCode.Size = New System.Drawing.Size(358, 90)
        Me.GroupboxActivationCode.TabIndex = 0
        '
        'LabelActivationCode
        '
        Me.LabelActivationCode.Location = New System.Drawing.Point(10, 20)
        Me.LabelActivationCode.Name = "LabelActivationCode"
        Me.LabelActivationCode.Size = New System.Drawing.Size(338, 32)
        '
        'TextboxActivationCode
        '
        Me.TextboxActivationCode.Location = New System.Drawing.Point(10, 55)
        Me.TextboxActivationCode.Name = "TextboxActivationCode"
        Me.TextboxActivationCode.Size = New System.Drawing.Size(338, 23)
        Me.TextboxActivationCode.TabIndex = 0
        '
        'PanelAdvancedOptions
        '
        Me.PanelAdvancedOptions.Controls.Add(Me.GroupboxDetails)
        Me.PanelAdvancedOptions.Location = New System.Drawing.Point(150, 108)
        Me.PanelAdvancedOptions.Name = "PanelAdvancedOptions"
        Me.PanelAdvancedOptions.Size = New System.Drawing.Size(358, 145)
        Me.PanelAdvancedOptions.TabIndex = 1
        '
        'GroupboxDetails
        '
        Me.GroupboxDetails.Controls.Add(Me.LabelDetails)
        Me.GroupboxDetails.Controls.Add(Me.LabelName)
        Me.GroupboxDetails.Controls.Add(Me.TextboxName)
        Me.GroupboxDetails.Controls.Add(Me.LabelSurname)
        Me.GroupboxDetails.Controls.Add(Me.TextboxSurname)
        Me.GroupboxDetails.Controls.Add(Me.LabelEmail)
        Me.GroupboxDetails.Controls.Add(Me.TextboxEmail)
        Me.GroupboxDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupboxDetails.Name = "GroupboxDetails"
        Me.GroupboxDetails.TabIndex = 0
        '
        'LabelDetails
        '
        Me.LabelDetails.Location = New System.Drawing.Point(10, 20)
        Me.LabelDetails.Name = "LabelDetails"
        Me.LabelDetails.Size = New System.Drawing.Size(338, 20)
        '
        'LabelName
        '
        Me.LabelName.Location = New System.Drawing.Point(10, 48)
        Me.LabelName.Name = "LabelName"
        Me.LabelName.Size = New System.Drawing.Size(80, 20)
        '
        'TextboxName
        '
        Me.TextboxName.Location = New System.Drawing.Point(95, 45)
        Me.TextboxName.Name = "TextboxName"
        Me.TextboxName.Size = New System.Drawing.Size(253, 23)
        Me.TextboxName.TabIndex = 0
        '
        'LabelSurname
        '
        Me.LabelSurname.Location = New System.Drawing.Point(10, 78)
        Me.LabelSurname.Name = "LabelSurname"
        Me.LabelSurname.Size = New System.Drawing.Size(80, 20)
        '
        'TextboxSurname
        '
        Me.TextboxSurname.Location = New System.Drawing.Point(95, 75)
        Me.TextboxSurname.Name = "TextboxSurname"
        Me.TextboxSurname.Size = New System.Drawing.Size(253, 23)
        Me.TextboxSurname.TabIndex = 1
        '
        'LabelEmail
        '
        Me.LabelEmail.Location = New System.Drawing.Point(10, 108)
        Me.LabelEmail.Name = "LabelEmail"
        Me.LabelEmail.Size = New System.Drawing.Size(80, 20)
        '
        'TextboxEmail
        '
        Me.TextboxEmail.Location = New System.Drawing.Point(95, 105)
        Me.TextboxEmail.Name = "TextboxEmail"
        Me.TextboxEmail.Size = New System.Drawing.Size(253, 23)
        Me.TextboxEmail.TabIndex = 2
        '
        'LabelResult
        '
        Me.LabelResult.Location = New System.Drawing.Point(12, 260)
        Me.LabelResult.Name = "LabelResult"
        Me.LabelResult.Size = New System.Drawing.Size(496, 60)
        '
        'ButtonRegister
        '
        Me.ButtonRegister.Location = New System.Drawing.Point(312, 325)
        Me.ButtonRegister.Name = "ButtonRegister"
        Me.ButtonRegister.Size = New System.Drawing.Size(95, 30)
        Me.ButtonRegister.TabIndex = 2
        '
        'ButtonClose
        '
        Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonClose.Location = New System.Drawing.Point(413, 325)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(95, 30)
        Me.ButtonClose.TabIndex = 3
        '
        'RegistrationForm
        '
        Me.AcceptButton = Me.ButtonRegister
        Me.CancelButton = Me.ButtonClose
        Me.ClientSize = New System.Drawing.Size(520, 367)
        Me.Controls.Add(Me.PictureboxIcon)
        Me.Controls.Add(Me.ButtonBuyNow)
        Me.Controls.Add(Me.GroupboxActivationCode)
        Me.Controls.Add(Me.PanelAdvancedOptions)
        Me.Controls.Add(Me.LabelResult)
        Me.Controls.Add(Me.ButtonRegister)
        Me.Controls.Add(Me.ButtonClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RegistrationForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.PictureboxIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupboxActivationCode.ResumeLayout(False)
        Me.GroupboxActivationCode.PerformLayout()
        Me.PanelAdvancedOptions.ResumeLayout(False)
        Me.GroupboxDetails.ResumeLayout(False)
        Me.GroupboxDetails.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureboxIcon As System.Windows.Forms.PictureBox
    Friend WithEvents ButtonBuyNow As System.Windows.Forms.Button
    Friend WithEvents GroupboxActivationCode As System.Windows.Forms.GroupBox
    Friend WithEvents LabelActivationCode As System.Windows.Forms.Label
    Friend WithEvents TextboxActivationCode As System.Windows.Forms.TextBox
    Friend WithEvents PanelAdvancedOptions As System.Windows.Forms.Panel
    Friend WithEvents GroupboxDetails As System.Windows.Forms.GroupBox
    Friend WithEvents LabelDetails As System.Windows.Forms.Label
    Friend WithEvents LabelName As System.Windows.Forms.Label
    Friend WithEvents TextboxName As System.Windows.Forms.TextBox
    Friend WithEvents LabelSurname As System.Windows.Forms.Label
    Friend WithEvents TextboxSurname As System.Windows.Forms.TextBox
    Friend WithEvents LabelEmail As System.Windows.Forms.Label
    Friend WithEvents TextboxEmail As System.Windows.Forms.TextBox
    Friend WithEvents LabelResult As System.Windows.Forms.Label
    Friend WithEvents ButtonRegister As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
End Class
