<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SSISAlertList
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SSISAlertList))
        Me.AddButton = New System.Windows.Forms.Button
        Me.AlertListView = New System.Windows.Forms.ListView
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.RemoveButton = New System.Windows.Forms.Button
        Me.ToolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.AlertCombo = New ZENMEFEN.Controls.ImageCombo
        Me.HeaderLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'AddButton
        '
        Me.AddButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddButton.BackColor = System.Drawing.Color.Transparent
        Me.AddButton.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.AddButton.Location = New System.Drawing.Point(353, 20)
        Me.AddButton.Name = "cmdAdd"
        Me.AddButton.Size = New System.Drawing.Size(23, 23)
        Me.AddButton.TabIndex = 2
        Me.ToolTips.SetToolTip(Me.AddButton, "Add this alert to the Alert List")
        Me.AddButton.UseVisualStyleBackColor = False
        '
        'AlertListView
        '
        Me.AlertListView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.AlertListView.FullRowSelect = True
        Me.AlertListView.GridLines = True
        Me.AlertListView.HideSelection = False
        Me.AlertListView.LabelEdit = True
        Me.AlertListView.Location = New System.Drawing.Point(0, 48)
        Me.AlertListView.Name = "Listview1"
        Me.AlertListView.Size = New System.Drawing.Size(350, 84)
        Me.AlertListView.SmallImageList = Me.ImageList
        Me.AlertListView.TabIndex = 3
        Me.AlertListView.UseCompatibleStateImageBehavior = False
        Me.AlertListView.View = System.Windows.Forms.View.Details
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "mssql.ico")
        Me.ImageList.Images.SetKeyName(1, "perfmon.ico")
        Me.ImageList.Images.SetKeyName(2, "app.ico")
        '
        'RemoveButton
        '
        Me.RemoveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RemoveButton.BackColor = System.Drawing.Color.Transparent
        Me.RemoveButton.Image = CType(resources.GetObject("cmdRemove.Image"), System.Drawing.Image)
        Me.RemoveButton.Location = New System.Drawing.Point(353, 69)
        Me.RemoveButton.Name = "cmdRemove"
        Me.RemoveButton.Size = New System.Drawing.Size(23, 23)
        Me.RemoveButton.TabIndex = 4
        Me.ToolTips.SetToolTip(Me.RemoveButton, "Remove this alert from the Alert List")
        Me.RemoveButton.UseVisualStyleBackColor = False
        '
        'ToolTips
        '
        Me.ToolTips.AutoPopDelay = 20000
        Me.ToolTips.InitialDelay = 500
        Me.ToolTips.IsBalloon = True
        Me.ToolTips.ReshowDelay = 100
        Me.ToolTips.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTips.ToolTipTitle = "Alert List"
        '
        'AlertCombo
        '
        Me.AlertCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AlertCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.AlertCombo.DropDownWidth = 600
        Me.AlertCombo.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AlertCombo.FormattingEnabled = True
        Me.AlertCombo.ImageList = Me.ImageList
        Me.AlertCombo.Location = New System.Drawing.Point(0, 21)
        Me.AlertCombo.Name = "cmbAlerts"
        Me.AlertCombo.Size = New System.Drawing.Size(350, 21)
        Me.AlertCombo.TabIndex = 1
        Me.ToolTips.SetToolTip(Me.AlertCombo, "Select an Alert to add to the Alert List")
        '
        'HeaderLabel
        '
        Me.HeaderLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderLabel.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.HeaderLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HeaderLabel.Location = New System.Drawing.Point(-1, 2)
        Me.HeaderLabel.Name = "Label2"
        Me.HeaderLabel.Size = New System.Drawing.Size(377, 16)
        Me.HeaderLabel.TabIndex = 7
        Me.HeaderLabel.Text = "Add an Alert to the Alert List"
        Me.HeaderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SSISAlertList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.HeaderLabel)
        Me.Controls.Add(Me.RemoveButton)
        Me.Controls.Add(Me.AlertListView)
        Me.Controls.Add(Me.AddButton)
        Me.Controls.Add(Me.AlertCombo)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "SSISAlertList"
        Me.Size = New System.Drawing.Size(378, 134)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AlertCombo As ZENMEFEN.Controls.ImageCombo
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents AlertListView As System.Windows.Forms.ListView
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents ToolTips As System.Windows.Forms.ToolTip
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label

End Class
