<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ResultDialog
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
        Me.ButtonPanel = New System.Windows.Forms.TableLayoutPanel
        Me.DismissButton = New System.Windows.Forms.Button
        Me.HeadingLabel = New System.Windows.Forms.Label
        Me.FirstValueBox = New System.Windows.Forms.TextBox
        Me.SecondValueBox = New System.Windows.Forms.TextBox
        Me.SecondLabel = New System.Windows.Forms.Label
        Me.NoteLabel = New System.Windows.Forms.Label
        Me.DetailLabel = New System.Windows.Forms.Label
        Me.ButtonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonPanel.ColumnCount = 2
        Me.ButtonPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ButtonPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ButtonPanel.Controls.Add(Me.DismissButton, 1, 0)
        Me.ButtonPanel.Location = New System.Drawing.Point(350, 239)
        Me.ButtonPanel.Name = "TableLayoutPanel1"
        Me.ButtonPanel.RowCount = 1
        Me.ButtonPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ButtonPanel.Size = New System.Drawing.Size(173, 33)
        Me.ButtonPanel.TabIndex = 0
        '
        'DismissButton
        '
        Me.DismissButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.DismissButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.DismissButton.Location = New System.Drawing.Point(90, 3)
        Me.DismissButton.Name = "btnCancel"
        Me.DismissButton.Size = New System.Drawing.Size(78, 27)
        Me.DismissButton.TabIndex = 1
        Me.DismissButton.Text = "&Close"
        '
        'HeadingLabel
        '
        Me.HeadingLabel.AutoSize = True
        Me.HeadingLabel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.HeadingLabel.Location = New System.Drawing.Point(12, 9)
        Me.HeadingLabel.Name = "Label1"
        Me.HeadingLabel.Size = New System.Drawing.Size(207, 23)
        Me.HeadingLabel.TabIndex = 1
        Me.HeadingLabel.Text = "Namespace of program:"
        '
        'FirstValueBox
        '
        Me.FirstValueBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FirstValueBox.Location = New System.Drawing.Point(16, 34)
        Me.FirstValueBox.Name = "tbProgramName"
        Me.FirstValueBox.ReadOnly = True
        Me.FirstValueBox.Size = New System.Drawing.Size(507, 27)
        Me.FirstValueBox.TabIndex = 2
        '
        'SecondValueBox
        '
        Me.SecondValueBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecondValueBox.Location = New System.Drawing.Point(16, 87)
        Me.SecondValueBox.Name = "tbCorporation"
        Me.SecondValueBox.ReadOnly = True
        Me.SecondValueBox.Size = New System.Drawing.Size(507, 27)
        Me.SecondValueBox.TabIndex = 4
        '
        'SecondLabel
        '
        Me.SecondLabel.AutoSize = True
        Me.SecondLabel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.SecondLabel.Location = New System.Drawing.Point(12, 63)
        Me.SecondLabel.Name = "Label2"
        Me.SecondLabel.Size = New System.Drawing.Size(278, 23)
        Me.SecondLabel.TabIndex = 3
        Me.SecondLabel.Text = "Name of board of directors:"
        '
        'NoteLabel
        '
        Me.NoteLabel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.NoteLabel.Location = New System.Drawing.Point(12, 118)
        Me.NoteLabel.Name = "lblCorpName"
        Me.NoteLabel.Size = New System.Drawing.Size(508, 57)
        Me.NoteLabel.TabIndex = 5
        Me.NoteLabel.Text = "If you'd like to own the data used in this program, secured as-if you own this pr" & _
            "ogram, change your name OR your organization's name in the Program.vb file then " & _
            "click ""Close"" to quit. "
        '
        'DetailLabel
        '
        Me.DetailLabel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.DetailLabel.Location = New System.Drawing.Point(12, 175)
        Me.DetailLabel.Name = "lblProgramName"
        Me.DetailLabel.Size = New System.Drawing.Size(511, 61)
        Me.DetailLabel.TabIndex = 6
        Me.DetailLabel.Text = "Change these values to your name or organizational name along with ""Data Stores"" " & _
            "or ""Secure Inventory"" in the Program.vb file to take ownership of the data used " & _
            "in this program."
        '
        'ResultDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.DismissButton
        Me.ClientSize = New System.Drawing.Size(534, 283)
        Me.Controls.Add(Me.DetailLabel)
        Me.Controls.Add(Me.NoteLabel)
        Me.Controls.Add(Me.SecondValueBox)
        Me.Controls.Add(Me.SecondLabel)
        Me.Controls.Add(Me.FirstValueBox)
        Me.Controls.Add(Me.HeadingLabel)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProgramBrandingDialogBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Change ownership.."
        Me.ButtonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DismissButton As System.Windows.Forms.Button
    Friend WithEvents HeadingLabel As System.Windows.Forms.Label
    Friend WithEvents FirstValueBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondValueBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondLabel As System.Windows.Forms.Label
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
End Class
