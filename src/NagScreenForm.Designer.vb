<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NagScreenForm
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
        Me.components = New System.ComponentModel.Container
        Me.LabelInfo = New System.Windows.Forms.Label
        Me.GroupboxMoreInformation = New System.Windows.Forms.GroupBox
        Me.LabelMoreInformation = New System.Windows.Forms.Label
        Me.LinklabelPurchase = New System.Windows.Forms.LinkLabel
        Me.ButtonEnterLicense = New System.Windows.Forms.Button
        Me.TimerClose = New System.Windows.Forms.Timer(Me.components)
        Me.GroupboxMoreInformation.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelInfo
        '
        Me.LabelInfo.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelInfo.Location = New System.Drawing.Point(12, 12)
        Me.LabelInfo.Name = "LabelInfo"
        Me.LabelInfo.Size = New System.Drawing.Size(376, 40)
        '
        'GroupboxMoreInformation
        '
        Me.GroupboxMoreInformation.Controls.Add(Me.LabelMoreInformation)
        Me.GroupboxMoreInformation.Controls.Add(Me.LinklabelPurchase)
        Me.GroupboxMoreInformation.Location = New System.Drawing.Point(12, 58)
        Me.GroupboxMoreInformation.Name = "GroupboxMoreInformation"
        Me.GroupboxMoreInformation.Size = New System.Drawing.Size(376, 105)
        Me.GroupboxMoreInformation.TabIndex = 1
        '
        'LabelMoreInformation
        '
        Me.LabelMoreInformation.Location = New System.Drawing.Point(10, 20)
        Me.LabelMoreInformation.Name = "LabelMoreInformation"
        Me.LabelMoreInformation.Size = New System.Drawing.Size(356, 50)
        '
        'LinklabelPurchase
        '
        Me.LinklabelPurchase.Location = New System.Drawing.Point(10, 75)
        Me.LinklabelPurchase.Name = "LinklabelPurchase"
        Me.LinklabelPurchase.Size = New System.Drawing.Size(356, 20)
        Me.LinklabelPurchase.TabIndex = 0
        Me.LinklabelPurchase.TabStop = True
        '
        'ButtonEnterLicense
        '
        Me.ButtonEnterLicense.Location = New System.Drawing.Point(258, 173)
        Me.ButtonEnterLicense.Name = "ButtonEnterLicense"
        Me.ButtonEnterLicense.Size = New System.Drawing.Size(130, 30)
        Me.ButtonEnterLicense.TabIndex = 0
        '
        'NagScreenForm
        '
        Me.ClientSize = New System.Drawing.Size(400, 215)
        Me.Controls.Add(Me.LabelInfo)
        Me.Controls.Add(Me.GroupboxMoreInformation)
        Me.Controls.Add(Me.ButtonEnterLicense)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NagScreenForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.GroupboxMoreInformation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelInfo As System.Windows.Forms.Label
    Friend WithEvents GroupboxMoreInformation As System.Windows.Forms.GroupBox
    Friend WithEvents LabelMoreInformation As System.Windows.Forms.Label
    Friend WithEvents LinklabelPurchase As System.Windows.Forms.LinkLabel
    Friend WithEvents ButtonEnterLicense As System.Windows.Forms.Button
    Friend WithEvents TimerClose As System.Windows.Forms.Timer
End Class
