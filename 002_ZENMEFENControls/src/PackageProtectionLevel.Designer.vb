<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PackageProtectionLevel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ProtectionLevelCombo = New System.Windows.Forms.ComboBox()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.Pass1Label = New System.Windows.Forms.Label()
        Me.Pass1Box = New System.Windows.Forms.TextBox()
        Me.Pass2Box = New System.Windows.Forms.TextBox()
        Me.Pass2Label = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ProtectionLevelCombo
        '
        Me.ProtectionLevelCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ProtectionLevelCombo.FormattingEnabled = True
        Me.ProtectionLevelCombo.Location = New System.Drawing.Point(0, 1)
        Me.ProtectionLevelCombo.Name = "cmbProtectionLevel"
        Me.ProtectionLevelCombo.Size = New System.Drawing.Size(185, 21)
        Me.ProtectionLevelCombo.TabIndex = 0
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DescriptionLabel.BackColor = System.Drawing.SystemColors.Info
        Me.DescriptionLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DescriptionLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DescriptionLabel.Location = New System.Drawing.Point(0, 26)
        Me.DescriptionLabel.Name = "lblDescription"
        Me.DescriptionLabel.Padding = New System.Windows.Forms.Padding(5)
        Me.DescriptionLabel.Size = New System.Drawing.Size(555, 52)
        Me.DescriptionLabel.TabIndex = 1
        '
        'Pass1Label
        '
        Me.Pass1Label.AutoSize = True
        Me.Pass1Label.Location = New System.Drawing.Point(195, 9)
        Me.Pass1Label.Name = "lblPass1"
        Me.Pass1Label.Size = New System.Drawing.Size(53, 13)
        Me.Pass1Label.TabIndex = 2
        Me.Pass1Label.Text = "Password"
        Me.Pass1Label.Visible = False
        '
        'Pass1Box
        '
        Me.Pass1Box.Location = New System.Drawing.Point(252, 1)
        Me.Pass1Box.Name = "txtPass1"
        Me.Pass1Box.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Pass1Box.Size = New System.Drawing.Size(83, 20)
        Me.Pass1Box.TabIndex = 3
        Me.Pass1Box.Visible = False
        '
        'Pass2Box
        '
        Me.Pass2Box.Location = New System.Drawing.Point(438, 1)
        Me.Pass2Box.Name = "txtPass2"
        Me.Pass2Box.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Pass2Box.Size = New System.Drawing.Size(83, 20)
        Me.Pass2Box.TabIndex = 5
        Me.Pass2Box.Visible = False
        '
        'Pass2Label
        '
        Me.Pass2Label.AutoSize = True
        Me.Pass2Label.Location = New System.Drawing.Point(341, 9)
        Me.Pass2Label.Name = "lblPass2"
        Me.Pass2Label.Size = New System.Drawing.Size(91, 13)
        Me.Pass2Label.TabIndex = 4
        Me.Pass2Label.Text = "Repeat password"
        Me.Pass2Label.Visible = False
        '
        'PackageProtectionLevel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Pass2Box)
        Me.Controls.Add(Me.Pass2Label)
        Me.Controls.Add(Me.Pass1Box)
        Me.Controls.Add(Me.Pass1Label)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.ProtectionLevelCombo)
        Me.Name = "PackageProtectionLevel"
        Me.Size = New System.Drawing.Size(556, 81)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProtectionLevelCombo As System.Windows.Forms.ComboBox
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents Pass1Label As System.Windows.Forms.Label
    Friend WithEvents Pass1Box As System.Windows.Forms.TextBox
    Friend WithEvents Pass2Box As System.Windows.Forms.TextBox
    Friend WithEvents Pass2Label As System.Windows.Forms.Label

End Class
