Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle
        Dim ReportDataSource1 As Microsoft.Reporting.WinForms.ReportDataSource
        Dim ReportDataSource2 As Microsoft.Reporting.WinForms.ReportDataSource
        Dim ReportDataSource3 As Microsoft.Reporting.WinForms.ReportDataSource
        Dim ReportDataSource4 As Microsoft.Reporting.WinForms.ReportDataSource
        Dim ReportDataSource5 As Microsoft.Reporting.WinForms.ReportDataSource
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        DataGridViewCellStyle1 = New System.Windows.Forms.DataGridViewCellStyle
        ReportDataSource1 = New Microsoft.Reporting.WinForms.ReportDataSource
        ReportDataSource2 = New Microsoft.Reporting.WinForms.ReportDataSource
        ReportDataSource3 = New Microsoft.Reporting.WinForms.ReportDataSource
        ReportDataSource4 = New Microsoft.Reporting.WinForms.ReportDataSource
        ReportDataSource5 = New Microsoft.Reporting.WinForms.ReportDataSource
        Me._bindingSourceListItemDurationDetail = New System.Windows.Forms.BindingSource(Me._components)
        Me.panelTop = New System.Windows.Forms.Panel
        Me.linkAbout = New System.Windows.Forms.LinkLabel
        Me.linkPackageUpdate = New System.Windows.Forms.LinkLabel
        Me.linkSelectFolderOutput = New System.Windows.Forms.LinkLabel
        Me.linkSelectFolderSource = New System.Windows.Forms.LinkLabel
        Me.picLogo = New System.Windows.Forms.PictureBox
        Me.lblStep1 = New System.Windows.Forms.Label
        Me.lblStep2 = New System.Windows.Forms.Label
        Me.folderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me._imageListWizard = New System.Windows.Forms.ImageList(Me._components)
        Me.ToolTipMain = New System.Windows.Forms.ToolTip(Me._components)
        Me.cbIncludeDTSFilesInSubdirectories = New System.Windows.Forms.CheckBox
        Me.txtInputFolder = New System.Windows.Forms.TextBox
        Me.txtOutputFolder = New System.Windows.Forms.TextBox
        Me.SaveFileDialogOutput = New System.Windows.Forms.SaveFileDialog
        Me._timerCheckPackageLoad = New System.Windows.Forms.Timer(Me._components)
        Me.dlgOpenSnapshot = New System.Windows.Forms.OpenFileDialog
        Me.panelCreateOrAnalyze = New ZENMEFEN.Controls.WizardPanel
        Me.grpCreateOrAnalyze = New System.Windows.Forms.GroupBox
        Me.rbCreateOnly = New System.Windows.Forms.RadioButton
        Me.rbAnalyzeExecution = New System.Windows.Forms.RadioButton
        Me.rbCreateAndAnalyzeExecution = New System.Windows.Forms.RadioButton
        Me.lblStep1CreateOrAnalyze = New System.Windows.Forms.Label
        Me.lblStep2CreateOrAnalyze = New System.Windows.Forms.Label
        Me.linkImporySnapshot = New System.Windows.Forms.LinkLabel
        Me.pnlDetail = New System.Windows.Forms.Panel
        Me.rbAuditOutput = New System.Windows.Forms.RadioButton
        Me.rbSummaryOutput = New System.Windows.Forms.RadioButton
        Me.lblContainerCount = New System.Windows.Forms.Label
        Me.lblPackageCount = New System.Windows.Forms.Label
        Me.lblFolderCount = New System.Windows.Forms.Label
        Me.lblTotalContainerCount = New System.Windows.Forms.Label
        Me.lblTotalPackageCount = New System.Windows.Forms.Label
        Me.lblTotalFolderCount = New System.Windows.Forms.Label
        Me.btnEnqueuePackage = New System.Windows.Forms.Button
        Me.btnRemovePackage = New System.Windows.Forms.Button
        Me.lblDTSPackageSource = New System.Windows.Forms.Label
        Me.btnClearAllItems = New System.Windows.Forms.Button
        Me.lblLabelFor_lblDTSPackageSource = New System.Windows.Forms.Label
        Me.grpConnections = New System.Windows.Forms.GroupBox
        Me.lblLabel_lblConnectionCount = New System.Windows.Forms.Label
        Me.lblLabel_lblVariableCount = New System.Windows.Forms.Label
        Me.lblLabel_lblTaskCount = New System.Windows.Forms.Label
        Me.lblConnectionCount = New System.Windows.Forms.Label
        Me.lblVariableCount = New System.Windows.Forms.Label
        Me.lblTaskCount = New System.Windows.Forms.Label
        Me.txtMaxRows = New System.Windows.Forms.TextBox
        Me.lblStep1RunReport = New System.Windows.Forms.Label
        Me.lblStepOptionalStep4SelectedCount = New System.Windows.Forms.Label
        Me.btnRemovePackageTotal = New System.Windows.Forms.Button
        Me.btnPrintReport = New System.Windows.Forms.Button
        Me.btnSaveReport = New System.Windows.Forms.Button
        Me.grpOptionsStep3 = New System.Windows.Forms.GroupBox
        Me.cbIncludeWarningsList = New System.Windows.Forms.CheckBox
        Me.cbIncludeComponentTypes = New System.Windows.Forms.CheckBox
        Me.cbIncludePackageConfig = New System.Windows.Forms.CheckBox
        Me.lblLabel_chklstDetailLevel = New System.Windows.Forms.Label
        Me.txtMaxConnectionStringLength = New System.Windows.Forms.TextBox
        Me.lblLabel_txtMaxConnectionStringLength = New System.Windows.Forms.Label
        Me.txtMaxBarLength = New System.Windows.Forms.TextBox
        Me.lblLabel_txtMaxBarLength = New System.Windows.Forms.Label
        Me.txtMaxPropertyLength = New System.Windows.Forms.TextBox
        Me.btnReportOptionsOk = New System.Windows.Forms.Button
        Me.btnReportOptionsClearAllItems = New System.Windows.Forms.Button
        Me.lblProfileDetail = New System.Windows.Forms.Label
        Me.chklstDetailLevel = New TaskCheckedListBox
        Me.lstSelectedItems = New System.Windows.Forms.DataGridView
        Me.lblCurrentSummaryTotal = New System.Windows.Forms.Label
        Me.panelSelectSnapshot = New ZENMEFEN.Controls.WizardPanel
        Me.reportViewerInstances = New Microsoft.Reporting.WinForms.ReportViewer
        Me.labelFor_reportViewerInstance = New System.Windows.Forms.Label
        Me.reportViewerExecutionHistory = New Microsoft.Reporting.WinForms.ReportViewer
        Me.reportViewerOperationHistory = New Microsoft.Reporting.WinForms.ReportViewer
        Me.panelSelectTask = New ZENMEFEN.Controls.WizardPanel
        Me.lstItems = New ZENMEFEN.Controls.ListItemSearch
        Me.lblStepOptionalStep4Duration = New System.Windows.Forms.Label
        Me.line1 = New ZENMEFEN.Controls.Line
        Me.panelHistory = New ZENMEFEN.Controls.WizardPanel
        Me.linkOpenSnapshot = New System.Windows.Forms.LinkLabel
        Me.lblStep2SelectSnapshot = New System.Windows.Forms.Label
        Me.lblStep1SelectSnapshot = New System.Windows.Forms.Label
        Me.btnLoadSnapshot = New System.Windows.Forms.Button
        Me.lv = New System.Windows.Forms.ListView
        Me.colvPackageFile = New System.Windows.Forms.ColumnHeader
        Me.colvDateAndTime = New System.Windows.Forms.ColumnHeader
        Me.btnSelectSnapshot = New System.Windows.Forms.Button
        Me.pnlOptionalStep4 = New System.Windows.Forms.Panel
        Me.lblStepOptionalStep4 = New System.Windows.Forms.Label
        Me.cbLoadSaveSnapshotList = New System.Windows.Forms.CheckBox
        Me.btnLoadHistory = New System.Windows.Forms.Button
        Me.lvTaskSelect = New System.Windows.Forms.ListView
        Me.colvTaskPackageName = New System.Windows.Forms.ColumnHeader
        Me.colvTaskName = New System.Windows.Forms.ColumnHeader
        Me.colvTaskType = New System.Windows.Forms.ColumnHeader
        Me.colvTaskDuration = New System.Windows.Forms.ColumnHeader
        Me.btnBrowseFile = New System.Windows.Forms.Button
        Me.lblStep2SelectTask = New System.Windows.Forms.Label
        Me.lblStep1SelectTask = New System.Windows.Forms.Label
        Me.lblStep3 = New System.Windows.Forms.Label
        Me.lblServer = New System.Windows.Forms.Label
        Me.rbFileSource = New System.Windows.Forms.RadioButton
        Me.lblConnectionStatus = New System.Windows.Forms.Label
        Me.lblConnectionHeader = New System.Windows.Forms.Label
        Me.panelWizard = New ZENMEFEN.Controls.Wizard
        Me.lblStep2Effects = New System.Windows.Forms.Label
        Me.cboAuditFilter = New System.Windows.Forms.ComboBox
        Me.txtAuditCommand = New System.Windows.Forms.TextBox
        Me.cbLogToFile = New System.Windows.Forms.CheckBox
        Me.txtOutputCommand = New System.Windows.Forms.TextBox
        Me.txtLogFile = New System.Windows.Forms.TextBox
        Me.txtProfilerCommand = New System.Windows.Forms.TextBox
        Me.rbOutputFile = New System.Windows.Forms.RadioButton
        CType(Me._bindingSourceListItemDurationDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelTop.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelCreateOrAnalyze.SuspendLayout()
        Me.grpCreateOrAnalyze.SuspendLayout()
        Me.pnlDetail.SuspendLayout()
        Me.grpConnections.SuspendLayout()
        Me.grpOptionsStep3.SuspendLayout()
        CType(Me.lstSelectedItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelSelectSnapshot.SuspendLayout()
        Me.panelSelectTask.SuspendLayout()
        Me.panelHistory.SuspendLayout()
        Me.pnlOptionalStep4.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelTop
        '
        Me.panelTop.AccessibleName = "Header"
        Me.panelTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelTop.BackColor = System.Drawing.Color.White
        Me.panelTop.Controls.Add(Me.linkAbout)
        Me.panelTop.Controls.Add(Me.linkPackageUpdate)
        Me.panelTop.Controls.Add(Me.linkSelectFolderOutput)
        Me.panelTop.Controls.Add(Me.linkSelectFolderSource)
        Me.panelTop.Controls.Add(Me.picLogo)
        Me.panelTop.Controls.Add(Me.lblStep1)
        Me.panelTop.Controls.Add(Me.lblStep2)
        Me.panelTop.Location = New System.Drawing.Point(0, 0)
        Me.panelTop.Name = "panelTop"
        Me.panelTop.Size = New System.Drawing.Size(929, 54)
        Me.panelTop.TabIndex = 9
        '
        'linkAbout
        '
        Me.linkAbout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.linkAbout.Image = CType(resources.GetObject("linkAbout.Image"), System.Drawing.Image)
        Me.linkAbout.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.linkAbout.Location = New System.Drawing.Point(385, 4)
        Me.linkAbout.Name = "linkAbout"
        Me.linkAbout.Size = New System.Drawing.Size(91, 18)
        Me.linkAbout.TabIndex = 31
        Me.linkAbout.TabStop = True
        Me.linkAbout.Text = "About"
        Me.linkAbout.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'linkPackageUpdate
        '
        Me.linkPackageUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.linkPackageUpdate.Image = CType(resources.GetObject("linkPackageUpdate.Image"), System.Drawing.Image)
        Me.linkPackageUpdate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.linkPackageUpdate.Location = New System.Drawing.Point(482, 4)
        Me.linkPackageUpdate.Name = "linkPackageUpdate"
        Me.linkPackageUpdate.Size = New System.Drawing.Size(109, 18)
        Me.linkPackageUpdate.TabIndex = 30
        Me.linkPackageUpdate.TabStop = True
        Me.linkPackageUpdate.Text = "Package Update"
        Me.linkPackageUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'linkSelectFolderOutput
        '
        Me.linkSelectFolderOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.linkSelectFolderOutput.Image = CType(resources.GetObject("linkSelectFolderOutput.Image"), System.Drawing.Image)
        Me.linkSelectFolderOutput.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.linkSelectFolderOutput.Location = New System.Drawing.Point(597, 4)
        Me.linkSelectFolderOutput.Name = "linkSelectFolderOutput"
        Me.linkSelectFolderOutput.Size = New System.Drawing.Size(104, 18)
        Me.linkSelectFolderOutput.TabIndex = 15
        Me.linkSelectFolderOutput.TabStop = True
        Me.linkSelectFolderOutput.Text = "Output Folder"
        Me.linkSelectFolderOutput.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'linkSelectFolderSource
        '
        Me.linkSelectFolderSource.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.linkSelectFolderSource.Image = CType(resources.GetObject("linkSelectFolderSource.Image"), System.Drawing.Image)
        Me.linkSelectFolderSource.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.linkSelectFolderSource.Location = New System.Drawing.Point(597, 27)
        Me.linkSelectFolderSource.Name = "linkSelectFolderSource"
        Me.linkSelectFolderSource.Size = New System.Drawing.Size(137, 18)
        Me.linkSelectFolderSource.TabIndex = 14
        Me.linkSelectFolderSource.TabStop = True
        Me.linkSelectFolderSource.Text = "Source Folder"
        Me.linkSelectFolderSource.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.linkSelectFolderSource.Visible = False
        '
        'picLogo
        '
        Me.picLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picLogo.Image = CType(resources.GetObject("picLogo.Image"), System.Drawing.Image)
        Me.picLogo.Location = New System.Drawing.Point(736, 1)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(193, 53)
        Me.picLogo.TabIndex = 12
        Me.picLogo.TabStop = False
        '
        'lblStep1
        '
        Me.lblStep1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStep1.Location = New System.Drawing.Point(30, 27)
        Me.lblStep1.Name = "lblStep1"
        Me.lblStep1.Size = New System.Drawing.Size(700, 28)
        Me.lblStep1.TabIndex = 7
        Me.lblStep1.Text = "Step 1:  Specify location of saved package (dtsx files) and optionally indicate w" & _
            "here output file (txt or html file) should be saved."
        '
        'lblStep2
        '
        Me.lblStep2.AutoSize = True
        Me.lblStep2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblStep2.Location = New System.Drawing.Point(5, 5)
        Me.lblStep2.Name = "lblStep2"
        Me.lblStep2.Size = New System.Drawing.Size(91, 16)
        Me.lblStep2.TabIndex = 6
        Me.lblStep2.Text = "Package Folder"
        '
        '_imageListWizard
        '
        For iImage As Integer = 0 To 32
            Me._imageListWizard.Images.Add(New System.Drawing.Bitmap(16, 16))
        Next
        Me._imageListWizard.TransparentColor = System.Drawing.Color.Transparent
        Me._imageListWizard.Images.SetKeyName(0, "")
        Me._imageListWizard.Images.SetKeyName(1, "")
        Me._imageListWizard.Images.SetKeyName(2, "")
        Me._imageListWizard.Images.SetKeyName(3, "checkmark16X16.gif")
        Me._imageListWizard.Images.SetKeyName(4, "folder_closed_icon.gif")
        Me._imageListWizard.Images.SetKeyName(5, "folder-visible-16X16.jpg")
        Me._imageListWizard.Images.SetKeyName(6, "DTSPackage.ico")
        Me._imageListWizard.Images.SetKeyName(7, "report16X16.gif")
        Me._imageListWizard.Images.SetKeyName(8, "DTSPackage.ico")
        Me._imageListWizard.Images.SetKeyName(9, "DTSPackage.ico")
        Me._imageListWizard.Images.SetKeyName(10, "up_arrow.gif")
        Me._imageListWizard.Images.SetKeyName(11, "down_arrow.gif")
        Me._imageListWizard.Images.SetKeyName(12, "removeitem_12x12.gif")
        Me._imageListWizard.Images.SetKeyName(13, "delete_database_icon.gif")
        Me._imageListWizard.Images.SetKeyName(14, "")
        Me._imageListWizard.Images.SetKeyName(15, "")
        Me._imageListWizard.Images.SetKeyName(16, "")
        Me._imageListWizard.Images.SetKeyName(17, "")
        Me._imageListWizard.Images.SetKeyName(18, "")
        Me._imageListWizard.Images.SetKeyName(19, "")
        Me._imageListWizard.Images.SetKeyName(20, "")
        Me._imageListWizard.Images.SetKeyName(21, "")
        Me._imageListWizard.Images.SetKeyName(22, "")
        Me._imageListWizard.Images.SetKeyName(23, "")
        Me._imageListWizard.Images.SetKeyName(24, "")
        Me._imageListWizard.Images.SetKeyName(25, "")
        Me._imageListWizard.Images.SetKeyName(26, "")
        Me._imageListWizard.Images.SetKeyName(27, "")
        Me._imageListWizard.Images.SetKeyName(28, "")
        Me._imageListWizard.Images.SetKeyName(29, "")
        Me._imageListWizard.Images.SetKeyName(30, "")
        Me._imageListWizard.Images.SetKeyName(31, "")
        Me._imageListWizard.Images.SetKeyName(32, "")
        '
        'ToolTipMain
        '
        Me.ToolTipMain.AutoPopDelay = 20000
        Me.ToolTipMain.InitialDelay = 50
        Me.ToolTipMain.IsBalloon = True
        Me.ToolTipMain.ReshowDelay = 10
        Me.ToolTipMain.ShowAlways = True
        Me.ToolTipMain.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTipMain.ToolTipTitle = "Information"
        '
        'cbIncludeDTSFilesInSubdirectories
        '
        Me.cbIncludeDTSFilesInSubdirectories.AutoSize = True
        Me.cbIncludeDTSFilesInSubdirectories.ForeColor = System.Drawing.Color.Maroon
        Me.cbIncludeDTSFilesInSubdirectories.Location = New System.Drawing.Point(14, 40)
        Me.cbIncludeDTSFilesInSubdirectories.Name = "cbIncludeDTSFilesInSubdirectories"
        Me.cbIncludeDTSFilesInSubdirectories.Size = New System.Drawing.Size(134, 18)
        Me.cbIncludeDTSFilesInSubdirectories.TabIndex = 77
        Me.cbIncludeDTSFilesInSubdirectories.Text = "Include subdirectories"
        Me.ToolTipMain.SetToolTip(Me.cbIncludeDTSFilesInSubdirectories, "Include packages located in subdirectories of the source folder.")
        Me.cbIncludeDTSFilesInSubdirectories.UseVisualStyleBackColor = True
        Me.cbIncludeDTSFilesInSubdirectories.Visible = False
        '
        'txtInputFolder
        '
        Me.txtInputFolder.Location = New System.Drawing.Point(145, 17)
        Me.txtInputFolder.Name = "txtInputFolder"
        Me.txtInputFolder.Size = New System.Drawing.Size(39, 20)
        Me.txtInputFolder.TabIndex = 52
        Me.txtInputFolder.Text = "0"
        Me.ToolTipMain.SetToolTip(Me.txtInputFolder, resources.GetString("txtInputFolder.ToolTip"))
        '
        'txtOutputFolder
        '
        Me.txtOutputFolder.Location = New System.Drawing.Point(145, 57)
        Me.txtOutputFolder.Name = "txtOutputFolder"
        Me.txtOutputFolder.Size = New System.Drawing.Size(39, 20)
        Me.txtOutputFolder.TabIndex = 57
        Me.txtOutputFolder.Text = "0"
        Me.ToolTipMain.SetToolTip(Me.txtOutputFolder, "Enter a value of 0 to show all entries.")
        '
        'SaveFileDialogOutput
        '
        Me.SaveFileDialogOutput.DefaultExt = "xml"
        Me.SaveFileDialogOutput.Filter = "XML files (*.xml)|*.xml"
        '
        'dlgOpenSnapshot
        '
        Me.dlgOpenSnapshot.FileName = ""
        '
        'panelCreateOrAnalyze
        '
        Me.panelCreateOrAnalyze.CancelButtonText = "Cancel"
        Me.panelCreateOrAnalyze.Controls.Add(Me.cbIncludeDTSFilesInSubdirectories)
        Me.panelCreateOrAnalyze.Controls.Add(Me.grpCreateOrAnalyze)
        Me.panelCreateOrAnalyze.Controls.Add(Me.linkImporySnapshot)
        Me.panelCreateOrAnalyze.Controls.Add(Me.pnlDetail)
        Me.panelCreateOrAnalyze.Controls.Add(Me.lblContainerCount)
        Me.panelCreateOrAnalyze.Controls.Add(Me.lblPackageCount)
        Me.panelCreateOrAnalyze.Controls.Add(Me.lblFolderCount)
        Me.panelCreateOrAnalyze.Controls.Add(Me.lblTotalContainerCount)
        Me.panelCreateOrAnalyze.Controls.Add(Me.lblTotalPackageCount)
        Me.panelCreateOrAnalyze.Controls.Add(Me.lblTotalFolderCount)
        Me.panelCreateOrAnalyze.Controls.Add(Me.btnEnqueuePackage)
        Me.panelCreateOrAnalyze.Controls.Add(Me.btnRemovePackage)
        Me.panelCreateOrAnalyze.Controls.Add(Me.lblDTSPackageSource)
        Me.panelCreateOrAnalyze.Controls.Add(Me.btnClearAllItems)
        Me.panelCreateOrAnalyze.Controls.Add(Me.lblLabelFor_lblDTSPackageSource)
        Me.panelCreateOrAnalyze.Controls.Add(Me.grpConnections)
        Me.panelCreateOrAnalyze.Controls.Add(Me.btnRemovePackageTotal)
        Me.panelCreateOrAnalyze.Controls.Add(Me.btnPrintReport)
        Me.panelCreateOrAnalyze.Controls.Add(Me.btnSaveReport)
        Me.panelCreateOrAnalyze.Controls.Add(Me.grpOptionsStep3)
        Me.panelCreateOrAnalyze.Controls.Add(Me.btnReportOptionsOk)
        Me.panelCreateOrAnalyze.Controls.Add(Me.btnReportOptionsClearAllItems)
        Me.panelCreateOrAnalyze.Controls.Add(Me.lblProfileDetail)
        Me.panelCreateOrAnalyze.Controls.Add(Me.chklstDetailLevel)
        Me.panelCreateOrAnalyze.Controls.Add(Me.lstSelectedItems)
        Me.panelCreateOrAnalyze.Controls.Add(Me.lblCurrentSummaryTotal)
        Me.panelCreateOrAnalyze.FinishButtonText = "Finish"
        Me.panelCreateOrAnalyze.HasCancelButton = True
        Me.panelCreateOrAnalyze.HasFinishButton = False
        Me.panelCreateOrAnalyze.HasNextButton = True
        Me.panelCreateOrAnalyze.HasPreviousButton = True
        Me.panelCreateOrAnalyze.HeaderText = "Create or Analyze"
        Me.panelCreateOrAnalyze.Location = New System.Drawing.Point(8, 60)
        Me.panelCreateOrAnalyze.Name = Global.App.Resources.StringTable.DecodeText123()
        Me.panelCreateOrAnalyze.NextButtonText = "Next >"
        Me.panelCreateOrAnalyze.PanelType = ZENMEFEN.Controls.enumWizardPanelType.STYLE_TITLE
        Me.panelCreateOrAnalyze.ParentControl = Nothing
        Me.panelCreateOrAnalyze.PreviousButtonText = "< Back"
        Me.panelCreateOrAnalyze.Size = New System.Drawing.Size(893, 389)
        Me.panelCreateOrAnalyze.SubHeaderText = "Select create and/or analyze execution option"
        Me.panelCreateOrAnalyze.TabIndex = 22
        Me.panelCreateOrAnalyze.TopImage = Nothing
        '
        'grpCreateOrAnalyze
        '
        Me.grpCreateOrAnalyze.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpCreateOrAnalyze.Controls.Add(Me.rbCreateOnly)
        Me.grpCreateOrAnalyze.Controls.Add(Me.rbAnalyzeExecution)
        Me.grpCreateOrAnalyze.Controls.Add(Me.rbCreateAndAnalyzeExecution)
        Me.grpCreateOrAnalyze.Controls.Add(Me.lblStep1CreateOrAnalyze)
        Me.grpCreateOrAnalyze.Controls.Add(Me.lblStep2CreateOrAnalyze)
        Me.grpCreateOrAnalyze.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grpCreateOrAnalyze.Location = New System.Drawing.Point(604, 40)
        Me.grpCreateOrAnalyze.Name = "grpCreateOrAnalyze"
        Me.grpCreateOrAnalyze.Size = New System.Drawing.Size(270, 79)
        Me.grpCreateOrAnalyze.TabIndex = 80
        Me.grpCreateOrAnalyze.TabStop = False
        Me.grpCreateOrAnalyze.Text = "Create/Analyze:"
        '
        'rbCreateOnly
        '
        Me.rbCreateOnly.AutoSize = True
        Me.rbCreateOnly.Location = New System.Drawing.Point(17, 37)
        Me.rbCreateOnly.Name = "rbCreateOnly"
        Me.rbCreateOnly.Size = New System.Drawing.Size(235, 18)
        Me.rbCreateOnly.TabIndex = 53
        Me.rbCreateOnly.Text = "Create target dtsx file (named 'copy of xxx.dtsx') that includes instrumentation " & _
            "code.  No execution or analysis of task performance metrics will be done."
        Me.rbCreateOnly.UseVisualStyleBackColor = True
        '
        'rbAnalyzeExecution
        '
        Me.rbAnalyzeExecution.AutoSize = True
        Me.rbAnalyzeExecution.Location = New System.Drawing.Point(17, 57)
        Me.rbAnalyzeExecution.Name = "rbAnalyzeExecution"
        Me.rbAnalyzeExecution.Size = New System.Drawing.Size(231, 18)
        Me.rbAnalyzeExecution.TabIndex = 52
        Me.rbAnalyzeExecution.Text = "Analyze package execution path and metrics"
        Me.rbAnalyzeExecution.UseVisualStyleBackColor = True
        '
        'rbCreateAndAnalyzeExecution
        '
        Me.rbCreateAndAnalyzeExecution.AutoSize = True
        Me.rbCreateAndAnalyzeExecution.Checked = True
        Me.rbCreateAndAnalyzeExecution.Location = New System.Drawing.Point(17, 17)
        Me.rbCreateAndAnalyzeExecution.Name = "rbCreateAndAnalyzeExecution"
        Me.rbCreateAndAnalyzeExecution.Size = New System.Drawing.Size(199, 18)
        Me.rbCreateAndAnalyzeExecution.TabIndex = 51
        Me.rbCreateAndAnalyzeExecution.TabStop = True
        Me.rbCreateAndAnalyzeExecution.Text = "Create and analyze execution"
        Me.rbCreateAndAnalyzeExecution.UseVisualStyleBackColor = True
        '
        'lblStep1CreateOrAnalyze
        '
        Me.lblStep1CreateOrAnalyze.AutoSize = True
        Me.lblStep1CreateOrAnalyze.Location = New System.Drawing.Point(192, 110)
        Me.lblStep1CreateOrAnalyze.Name = "lblStep1CreateOrAnalyze"
        Me.lblStep1CreateOrAnalyze.Size = New System.Drawing.Size(27, 14)
        Me.lblStep1CreateOrAnalyze.TabIndex = 50
        Me.lblStep1CreateOrAnalyze.Text = "If selected, show target name of connections"
        '
        'lblStep2CreateOrAnalyze
        '
        Me.lblStep2CreateOrAnalyze.AutoSize = True
        Me.lblStep2CreateOrAnalyze.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblStep2CreateOrAnalyze.Location = New System.Drawing.Point(14, 114)
        Me.lblStep2CreateOrAnalyze.Name = "lblStep2CreateOrAnalyze"
        Me.lblStep2CreateOrAnalyze.Size = New System.Drawing.Size(112, 14)
        Me.lblStep2CreateOrAnalyze.TabIndex = 48
        Me.lblStep2CreateOrAnalyze.Text = "Select create and/or analyze execution option"
        '
        'linkImporySnapshot
        '
        Me.linkImporySnapshot.BackColor = System.Drawing.SystemColors.Info
        Me.linkImporySnapshot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.linkImporySnapshot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkImporySnapshot.ForeColor = System.Drawing.Color.Blue
        Me.linkImporySnapshot.Image = CType(resources.GetObject("linkImporySnapshot.Image"), System.Drawing.Image)
        Me.linkImporySnapshot.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.linkImporySnapshot.Location = New System.Drawing.Point(265, 4)
        Me.linkImporySnapshot.Name = "linkImporySnapshot"
        Me.linkImporySnapshot.Size = New System.Drawing.Size(254, 26)
        Me.linkImporySnapshot.TabIndex = 79
        Me.linkImporySnapshot.TabStop = True
        Me.linkImporySnapshot.Text = "Import snapshot"
        Me.linkImporySnapshot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.linkImporySnapshot.Visible = False
        '
        'pnlDetail
        '
        Me.pnlDetail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDetail.Controls.Add(Me.rbAuditOutput)
        Me.pnlDetail.Controls.Add(Me.rbSummaryOutput)
        Me.pnlDetail.Location = New System.Drawing.Point(604, 285)
        Me.pnlDetail.Name = "pnlDetail"
        Me.pnlDetail.Size = New System.Drawing.Size(269, 41)
        Me.pnlDetail.TabIndex = 76
        '
        'rbAuditOutput
        '
        Me.rbAuditOutput.AutoSize = True
        Me.rbAuditOutput.Checked = True
        Me.rbAuditOutput.Location = New System.Drawing.Point(3, 2)
        Me.rbAuditOutput.Name = "rbAuditOutput"
        Me.rbAuditOutput.Size = New System.Drawing.Size(237, 18)
        Me.rbAuditOutput.TabIndex = 1
        Me.rbAuditOutput.TabStop = True
        Me.rbAuditOutput.Text = "Audit output"
        Me.rbAuditOutput.UseVisualStyleBackColor = True
        '
        'rbSummaryOutput
        '
        Me.rbSummaryOutput.AutoSize = True
        Me.rbSummaryOutput.Location = New System.Drawing.Point(3, 21)
        Me.rbSummaryOutput.Name = "rbSummaryOutput"
        Me.rbSummaryOutput.Size = New System.Drawing.Size(241, 18)
        Me.rbSummaryOutput.TabIndex = 0
        Me.rbSummaryOutput.Text = "Summary list"
        Me.rbSummaryOutput.UseVisualStyleBackColor = True
        '
        'lblContainerCount
        '
        Me.lblContainerCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblContainerCount.AutoSize = True
        Me.lblContainerCount.Location = New System.Drawing.Point(259, 337)
        Me.lblContainerCount.Name = "lblContainerCount"
        Me.lblContainerCount.Size = New System.Drawing.Size(112, 14)
        Me.lblContainerCount.TabIndex = 75
        Me.lblContainerCount.Text = "0 Containers"
        '
        'lblPackageCount
        '
        Me.lblPackageCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblPackageCount.BackColor = System.Drawing.Color.Tomato
        Me.lblPackageCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPackageCount.Location = New System.Drawing.Point(240, 334)
        Me.lblPackageCount.Name = "lblPackageCount"
        Me.lblPackageCount.Size = New System.Drawing.Size(16, 16)
        Me.lblPackageCount.TabIndex = 74
        '
        'lblFolderCount
        '
        Me.lblFolderCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFolderCount.AutoSize = True
        Me.lblFolderCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFolderCount.Location = New System.Drawing.Point(32, 336)
        Me.lblFolderCount.Name = "lblFolderCount"
        Me.lblFolderCount.Size = New System.Drawing.Size(82, 14)
        Me.lblFolderCount.TabIndex = 73
        Me.lblFolderCount.Text = "0 Folders"
        '
        'lblTotalContainerCount
        '
        Me.lblTotalContainerCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTotalContainerCount.BackColor = System.Drawing.Color.PaleGreen
        Me.lblTotalContainerCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotalContainerCount.Location = New System.Drawing.Point(14, 334)
        Me.lblTotalContainerCount.Name = "lblTotalContainerCount"
        Me.lblTotalContainerCount.Size = New System.Drawing.Size(16, 16)
        Me.lblTotalContainerCount.TabIndex = 72
        '
        'lblTotalPackageCount
        '
        Me.lblTotalPackageCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTotalPackageCount.AutoSize = True
        Me.lblTotalPackageCount.Location = New System.Drawing.Point(140, 337)
        Me.lblTotalPackageCount.Name = "lblTotalPackageCount"
        Me.lblTotalPackageCount.Size = New System.Drawing.Size(97, 14)
        Me.lblTotalPackageCount.TabIndex = 71
        Me.lblTotalPackageCount.Text = "Total packages in source folder:    "
        '
        'lblTotalFolderCount
        '
        Me.lblTotalFolderCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTotalFolderCount.BackColor = System.Drawing.Color.Gold
        Me.lblTotalFolderCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotalFolderCount.Location = New System.Drawing.Point(123, 334)
        Me.lblTotalFolderCount.Name = "lblTotalFolderCount"
        Me.lblTotalFolderCount.Size = New System.Drawing.Size(16, 16)
        Me.lblTotalFolderCount.TabIndex = 70
        '
        'btnEnqueuePackage
        '
        Me.btnEnqueuePackage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnqueuePackage.Location = New System.Drawing.Point(784, 359)
        Me.btnEnqueuePackage.Name = "btnEnqueuePackage"
        Me.btnEnqueuePackage.Size = New System.Drawing.Size(89, 25)
        Me.btnEnqueuePackage.TabIndex = 69
        Me.btnEnqueuePackage.Text = "Enqueue"
        Me.btnEnqueuePackage.UseVisualStyleBackColor = True
        '
        'btnRemovePackage
        '
        Me.btnRemovePackage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemovePackage.Location = New System.Drawing.Point(604, 330)
        Me.btnRemovePackage.Name = "btnRemovePackage"
        Me.btnRemovePackage.Size = New System.Drawing.Size(269, 25)
        Me.btnRemovePackage.TabIndex = 68
        Me.btnRemovePackage.Text = "View contents of exported object definition file"
        Me.btnRemovePackage.UseVisualStyleBackColor = True
        '
        'lblDTSPackageSource
        '
        Me.lblDTSPackageSource.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDTSPackageSource.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblDTSPackageSource.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDTSPackageSource.ForeColor = System.Drawing.Color.Maroon
        Me.lblDTSPackageSource.Location = New System.Drawing.Point(14, 359)
        Me.lblDTSPackageSource.Name = "lblDTSPackageSource"
        Me.lblDTSPackageSource.Size = New System.Drawing.Size(352, 22)
        Me.lblDTSPackageSource.TabIndex = 66
        Me.lblDTSPackageSource.Text = "0"
        '
        'btnClearAllItems
        '
        Me.btnClearAllItems.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearAllItems.Image = CType(resources.GetObject("btnClearAllItems.Image"), System.Drawing.Image)
        Me.btnClearAllItems.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnClearAllItems.Location = New System.Drawing.Point(525, 4)
        Me.btnClearAllItems.Name = "btnClearAllItems"
        Me.btnClearAllItems.Size = New System.Drawing.Size(61, 26)
        Me.btnClearAllItems.TabIndex = 65
        Me.btnClearAllItems.Text = "Save"
        Me.btnClearAllItems.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClearAllItems.UseVisualStyleBackColor = True
        '
        'lblLabelFor_lblDTSPackageSource
        '
        Me.lblLabelFor_lblDTSPackageSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLabelFor_lblDTSPackageSource.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblLabelFor_lblDTSPackageSource.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLabelFor_lblDTSPackageSource.ForeColor = System.Drawing.Color.White
        Me.lblLabelFor_lblDTSPackageSource.Location = New System.Drawing.Point(373, 205)
        Me.lblLabelFor_lblDTSPackageSource.Name = "lblLabelFor_lblDTSPackageSource"
        Me.lblLabelFor_lblDTSPackageSource.Size = New System.Drawing.Size(225, 74)
        Me.lblLabelFor_lblDTSPackageSource.TabIndex = 64
        Me.lblLabelFor_lblDTSPackageSource.Text = "Package Folder        "
        '
        'grpConnections
        '
        Me.grpConnections.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpConnections.Controls.Add(Me.txtInputFolder)
        Me.grpConnections.Controls.Add(Me.txtOutputFolder)
        Me.grpConnections.Controls.Add(Me.lblLabel_lblConnectionCount)
        Me.grpConnections.Controls.Add(Me.lblLabel_lblVariableCount)
        Me.grpConnections.Controls.Add(Me.lblLabel_lblTaskCount)
        Me.grpConnections.Controls.Add(Me.lblConnectionCount)
        Me.grpConnections.Controls.Add(Me.lblVariableCount)
        Me.grpConnections.Controls.Add(Me.lblTaskCount)
        Me.grpConnections.Controls.Add(Me.txtMaxRows)
        Me.grpConnections.Controls.Add(Me.lblStep1RunReport)
        Me.grpConnections.Controls.Add(Me.lblStepOptionalStep4SelectedCount)
        Me.grpConnections.Controls.Add(Me.lblStep2Effects)
        Me.grpConnections.Controls.Add(Me.cboAuditFilter)
        Me.grpConnections.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grpConnections.Location = New System.Drawing.Point(372, 40)
        Me.grpConnections.Name = "grpConnections"
        Me.grpConnections.Size = New System.Drawing.Size(226, 157)
        Me.grpConnections.TabIndex = 63
        Me.grpConnections.TabStop = False
        Me.grpConnections.Text = "Analyze historical audit entry:"
        '
        'lblLabel_lblConnectionCount
        '
        Me.lblLabel_lblConnectionCount.AutoSize = True
        Me.lblLabel_lblConnectionCount.Location = New System.Drawing.Point(190, 25)
        Me.lblLabel_lblConnectionCount.Name = "lblLabel_lblConnectionCount"
        Me.lblLabel_lblConnectionCount.Size = New System.Drawing.Size(24, 14)
        Me.lblLabel_lblConnectionCount.TabIndex = 53
        Me.lblLabel_lblConnectionCount.Text = "Max"
        '
        'lblLabel_lblVariableCount
        '
        Me.lblLabel_lblVariableCount.AutoSize = True
        Me.lblLabel_lblVariableCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblLabel_lblVariableCount.Location = New System.Drawing.Point(13, 25)
        Me.lblLabel_lblVariableCount.Name = "lblLabel_lblVariableCount"
        Me.lblLabel_lblVariableCount.Size = New System.Drawing.Size(126, 14)
        Me.lblLabel_lblVariableCount.TabIndex = 51
        Me.lblLabel_lblVariableCount.Text = "If selected, show properties of selected SSIS task"
        '
        'lblLabel_lblTaskCount
        '
        Me.lblLabel_lblTaskCount.AutoSize = True
        Me.lblLabel_lblTaskCount.Location = New System.Drawing.Point(13, 42)
        Me.lblLabel_lblTaskCount.Name = "lblLabel_lblTaskCount"
        Me.lblLabel_lblTaskCount.Size = New System.Drawing.Size(100, 14)
        Me.lblLabel_lblTaskCount.TabIndex = 55
        Me.lblLabel_lblTaskCount.Text = "If selected, include component types for all connections, variables and tasks."
        '
        'lblConnectionCount
        '
        Me.lblConnectionCount.AutoSize = True
        Me.lblConnectionCount.Location = New System.Drawing.Point(13, 84)
        Me.lblConnectionCount.Name = "lblConnectionCount"
        Me.lblConnectionCount.Size = New System.Drawing.Size(111, 14)
        Me.lblConnectionCount.TabIndex = 59
        Me.lblConnectionCount.Text = "Audit configuration details"
        '
        'lblVariableCount
        '
        Me.lblVariableCount.AutoSize = True
        Me.lblVariableCount.Location = New System.Drawing.Point(190, 130)
        Me.lblVariableCount.Name = "lblVariableCount"
        Me.lblVariableCount.Size = New System.Drawing.Size(27, 14)
        Me.lblVariableCount.TabIndex = 50
        Me.lblVariableCount.Text = "If selected, show target name of connections"
        '
        'lblTaskCount
        '
        Me.lblTaskCount.AutoSize = True
        Me.lblTaskCount.Location = New System.Drawing.Point(190, 65)
        Me.lblTaskCount.Name = "lblTaskCount"
        Me.lblTaskCount.Size = New System.Drawing.Size(24, 14)
        Me.lblTaskCount.TabIndex = 58
        Me.lblTaskCount.Text = "Max"
        '
        'txtMaxRows
        '
        Me.txtMaxRows.Location = New System.Drawing.Point(145, 127)
        Me.txtMaxRows.Name = "txtMaxRows"
        Me.txtMaxRows.Size = New System.Drawing.Size(39, 20)
        Me.txtMaxRows.TabIndex = 49
        Me.txtMaxRows.Text = "0"
        '
        'lblStep1RunReport
        '
        Me.lblStep1RunReport.AutoSize = True
        Me.lblStep1RunReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblStep1RunReport.Location = New System.Drawing.Point(14, 134)
        Me.lblStep1RunReport.Name = "lblStep1RunReport"
        Me.lblStep1RunReport.Size = New System.Drawing.Size(112, 14)
        Me.lblStep1RunReport.TabIndex = 48
        Me.lblStep1RunReport.Text = "Select create and/or analyze execution option"
        '
        'lblStepOptionalStep4SelectedCount
        '
        Me.lblStepOptionalStep4SelectedCount.AutoSize = True
        Me.lblStepOptionalStep4SelectedCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblStepOptionalStep4SelectedCount.Location = New System.Drawing.Point(12, 65)
        Me.lblStepOptionalStep4SelectedCount.Name = "lblStepOptionalStep4SelectedCount"
        Me.lblStepOptionalStep4SelectedCount.Size = New System.Drawing.Size(126, 14)
        Me.lblStepOptionalStep4SelectedCount.TabIndex = 56
        Me.lblStepOptionalStep4SelectedCount.Text = "If selected, show properties of selected SSIS task"
        '
        'btnRemovePackageTotal
        '
        Me.btnRemovePackageTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemovePackageTotal.Image = CType(resources.GetObject("btnRemovePackageTotal.Image"), System.Drawing.Image)
        Me.btnRemovePackageTotal.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnRemovePackageTotal.Location = New System.Drawing.Point(738, 4)
        Me.btnRemovePackageTotal.Name = "btnRemovePackageTotal"
        Me.btnRemovePackageTotal.Size = New System.Drawing.Size(136, 26)
        Me.btnRemovePackageTotal.TabIndex = 62
        Me.btnRemovePackageTotal.Text = "Export"
        Me.btnRemovePackageTotal.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRemovePackageTotal.UseVisualStyleBackColor = True
        '
        'btnPrintReport
        '
        Me.btnPrintReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrintReport.Image = CType(resources.GetObject("btnPrintReport.Image"), System.Drawing.Image)
        Me.btnPrintReport.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnPrintReport.Location = New System.Drawing.Point(673, 4)
        Me.btnPrintReport.Name = "btnPrintReport"
        Me.btnPrintReport.Size = New System.Drawing.Size(59, 26)
        Me.btnPrintReport.TabIndex = 61
        Me.btnPrintReport.Text = "Print"
        Me.btnPrintReport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrintReport.UseVisualStyleBackColor = True
        '
        'btnSaveReport
        '
        Me.btnSaveReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveReport.Image = CType(resources.GetObject("btnSaveReport.Image"), System.Drawing.Image)
        Me.btnSaveReport.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnSaveReport.Location = New System.Drawing.Point(592, 4)
        Me.btnSaveReport.Name = "btnSaveReport"
        Me.btnSaveReport.Size = New System.Drawing.Size(75, 26)
        Me.btnSaveReport.TabIndex = 60
        Me.btnSaveReport.Text = "Save as"
        Me.btnSaveReport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSaveReport.UseVisualStyleBackColor = True
        '
        'grpOptionsStep3
        '
        Me.grpOptionsStep3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOptionsStep3.Controls.Add(Me.cbIncludeWarningsList)
        Me.grpOptionsStep3.Controls.Add(Me.cbIncludeComponentTypes)
        Me.grpOptionsStep3.Controls.Add(Me.cbIncludePackageConfig)
        Me.grpOptionsStep3.Controls.Add(Me.lblLabel_chklstDetailLevel)
        Me.grpOptionsStep3.Controls.Add(Me.txtMaxConnectionStringLength)
        Me.grpOptionsStep3.Controls.Add(Me.lblLabel_txtMaxConnectionStringLength)
        Me.grpOptionsStep3.Controls.Add(Me.txtMaxBarLength)
        Me.grpOptionsStep3.Controls.Add(Me.lblLabel_txtMaxBarLength)
        Me.grpOptionsStep3.Controls.Add(Me.txtMaxPropertyLength)
        Me.grpOptionsStep3.Location = New System.Drawing.Point(372, 285)
        Me.grpOptionsStep3.Name = "grpOptionsStep3"
        Me.grpOptionsStep3.Size = New System.Drawing.Size(226, 98)
        Me.grpOptionsStep3.TabIndex = 54
        Me.grpOptionsStep3.TabStop = False
        Me.grpOptionsStep3.Text = "Options:"
        '
        'cbIncludeWarningsList
        '
        Me.cbIncludeWarningsList.AutoSize = True
        Me.cbIncludeWarningsList.Checked = True
        Me.cbIncludeWarningsList.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbIncludeWarningsList.Location = New System.Drawing.Point(7, 70)
        Me.cbIncludeWarningsList.Name = "cbIncludeWarningsList"
        Me.cbIncludeWarningsList.Size = New System.Drawing.Size(139, 18)
        Me.cbIncludeWarningsList.TabIndex = 61
        Me.cbIncludeWarningsList.Text = "Include warnings list"
        Me.cbIncludeWarningsList.UseVisualStyleBackColor = True
        '
        'cbIncludeComponentTypes
        '
        Me.cbIncludeComponentTypes.AutoSize = True
        Me.cbIncludeComponentTypes.Checked = True
        Me.cbIncludeComponentTypes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbIncludeComponentTypes.Location = New System.Drawing.Point(7, 44)
        Me.cbIncludeComponentTypes.Name = "cbIncludeComponentTypes"
        Me.cbIncludeComponentTypes.Size = New System.Drawing.Size(140, 18)
        Me.cbIncludeComponentTypes.TabIndex = 60
        Me.cbIncludeComponentTypes.Text = "Include component types"
        Me.cbIncludeComponentTypes.UseVisualStyleBackColor = True
        '
        'cbIncludePackageConfig
        '
        Me.cbIncludePackageConfig.AutoSize = True
        Me.cbIncludePackageConfig.Checked = True
        Me.cbIncludePackageConfig.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbIncludePackageConfig.Location = New System.Drawing.Point(7, 22)
        Me.cbIncludePackageConfig.Name = "cbIncludePackageConfig"
        Me.cbIncludePackageConfig.Size = New System.Drawing.Size(123, 18)
        Me.cbIncludePackageConfig.TabIndex = 59
        Me.cbIncludePackageConfig.Text = "Include package config"
        Me.cbIncludePackageConfig.UseVisualStyleBackColor = True
        '
        'lblLabel_chklstDetailLevel
        '
        Me.lblLabel_chklstDetailLevel.AutoSize = True
        Me.lblLabel_chklstDetailLevel.Location = New System.Drawing.Point(193, 76)
        Me.lblLabel_chklstDetailLevel.Name = "lblLabel_chklstDetailLevel"
        Me.lblLabel_chklstDetailLevel.Size = New System.Drawing.Size(24, 14)
        Me.lblLabel_chklstDetailLevel.TabIndex = 58
        Me.lblLabel_chklstDetailLevel.Text = "Max"
        '
        'txtMaxConnectionStringLength
        '
        Me.txtMaxConnectionStringLength.Location = New System.Drawing.Point(153, 69)
        Me.txtMaxConnectionStringLength.Name = "txtMaxConnectionStringLength"
        Me.txtMaxConnectionStringLength.Size = New System.Drawing.Size(39, 20)
        Me.txtMaxConnectionStringLength.TabIndex = 57
        Me.txtMaxConnectionStringLength.Text = "100"
        '
        'lblLabel_txtMaxConnectionStringLength
        '
        Me.lblLabel_txtMaxConnectionStringLength.AutoSize = True
        Me.lblLabel_txtMaxConnectionStringLength.Location = New System.Drawing.Point(193, 52)
        Me.lblLabel_txtMaxConnectionStringLength.Name = "lblLabel_txtMaxConnectionStringLength"
        Me.lblLabel_txtMaxConnectionStringLength.Size = New System.Drawing.Size(24, 14)
        Me.lblLabel_txtMaxConnectionStringLength.TabIndex = 56
        Me.lblLabel_txtMaxConnectionStringLength.Text = "Max"
        '
        'txtMaxBarLength
        '
        Me.txtMaxBarLength.Location = New System.Drawing.Point(153, 44)
        Me.txtMaxBarLength.Name = "txtMaxBarLength"
        Me.txtMaxBarLength.Size = New System.Drawing.Size(39, 20)
        Me.txtMaxBarLength.TabIndex = 55
        Me.txtMaxBarLength.Text = "100"
        '
        'lblLabel_txtMaxBarLength
        '
        Me.lblLabel_txtMaxBarLength.AutoSize = True
        Me.lblLabel_txtMaxBarLength.Location = New System.Drawing.Point(193, 27)
        Me.lblLabel_txtMaxBarLength.Name = "lblLabel_txtMaxBarLength"
        Me.lblLabel_txtMaxBarLength.Size = New System.Drawing.Size(24, 14)
        Me.lblLabel_txtMaxBarLength.TabIndex = 54
        Me.lblLabel_txtMaxBarLength.Text = "Max"
        '
        'txtMaxPropertyLength
        '
        Me.txtMaxPropertyLength.Location = New System.Drawing.Point(153, 19)
        Me.txtMaxPropertyLength.Name = "txtMaxPropertyLength"
        Me.txtMaxPropertyLength.Size = New System.Drawing.Size(39, 20)
        Me.txtMaxPropertyLength.TabIndex = 53
        Me.txtMaxPropertyLength.Text = "200"
        '
        'btnReportOptionsOk
        '
        Me.btnReportOptionsOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReportOptionsOk.Location = New System.Drawing.Point(694, 359)
        Me.btnReportOptionsOk.Name = "btnReportOptionsOk"
        Me.btnReportOptionsOk.Size = New System.Drawing.Size(89, 25)
        Me.btnReportOptionsOk.TabIndex = 47
        Me.btnReportOptionsOk.Text = "OK"
        Me.btnReportOptionsOk.UseVisualStyleBackColor = True
        '
        'btnReportOptionsClearAllItems
        '
        Me.btnReportOptionsClearAllItems.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReportOptionsClearAllItems.Location = New System.Drawing.Point(604, 359)
        Me.btnReportOptionsClearAllItems.Name = "btnReportOptionsClearAllItems"
        Me.btnReportOptionsClearAllItems.Size = New System.Drawing.Size(89, 25)
        Me.btnReportOptionsClearAllItems.TabIndex = 46
        Me.btnReportOptionsClearAllItems.Text = "Clear"
        Me.btnReportOptionsClearAllItems.UseVisualStyleBackColor = True
        '
        'lblProfileDetail
        '
        Me.lblProfileDetail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProfileDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblProfileDetail.Image = CType(resources.GetObject("lblProfileDetail.Image"), System.Drawing.Image)
        Me.lblProfileDetail.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblProfileDetail.Location = New System.Drawing.Point(601, 124)
        Me.lblProfileDetail.Name = "lblProfileDetail"
        Me.lblProfileDetail.Size = New System.Drawing.Size(184, 17)
        Me.lblProfileDetail.TabIndex = 45
        Me.lblProfileDetail.Text = "Profile detail"
        Me.lblProfileDetail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chklstDetailLevel
        '
        Me.chklstDetailLevel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chklstDetailLevel.FormattingEnabled = True
        Me.chklstDetailLevel.IntegralHeight = False
        Me.chklstDetailLevel.Location = New System.Drawing.Point(604, 147)
        Me.chklstDetailLevel.Name = "chklstDetailLevel"
        Me.chklstDetailLevel.Size = New System.Drawing.Size(269, 132)
        Me.chklstDetailLevel.TabIndex = 44
        '
        'lstSelectedItems
        '
        Me.lstSelectedItems.AllowUserToAddRows = False
        Me.lstSelectedItems.AllowUserToDeleteRows = False
        Me.lstSelectedItems.AllowUserToResizeColumns = False
        Me.lstSelectedItems.AllowUserToResizeRows = False
        Me.lstSelectedItems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstSelectedItems.BackgroundColor = System.Drawing.SystemColors.InactiveCaption
        Me.lstSelectedItems.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.lstSelectedItems.Location = New System.Drawing.Point(14, 61)
        Me.lstSelectedItems.Name = "lstSelectedItems"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSelectedItems.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.lstSelectedItems.Size = New System.Drawing.Size(352, 264)
        Me.lstSelectedItems.TabIndex = 41
        '
        'lblCurrentSummaryTotal
        '
        Me.lblCurrentSummaryTotal.AutoSize = True
        Me.lblCurrentSummaryTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCurrentSummaryTotal.Location = New System.Drawing.Point(8, 15)
        Me.lblCurrentSummaryTotal.Name = "lblCurrentSummaryTotal"
        Me.lblCurrentSummaryTotal.Size = New System.Drawing.Size(242, 14)
        Me.lblCurrentSummaryTotal.TabIndex = 25
        Me.lblCurrentSummaryTotal.Text = "Select Profile Detail (hold CTRL key for multiple)"
        '
        'panelSelectSnapshot
        '
        Me.panelSelectSnapshot.CancelButtonText = "Cancel"
        Me.panelSelectSnapshot.Controls.Add(Me.reportViewerInstances)
        Me.panelSelectSnapshot.Controls.Add(Me.labelFor_reportViewerInstance)
        Me.panelSelectSnapshot.Controls.Add(Me.reportViewerExecutionHistory)
        Me.panelSelectSnapshot.Controls.Add(Me.reportViewerOperationHistory)
        Me.panelSelectSnapshot.FinishButtonText = "Finish"
        Me.panelSelectSnapshot.HasCancelButton = True
        Me.panelSelectSnapshot.HasFinishButton = False
        Me.panelSelectSnapshot.HasNextButton = False
        Me.panelSelectSnapshot.HasPreviousButton = True
        Me.panelSelectSnapshot.HeaderText = "Profile Report"
        Me.panelSelectSnapshot.Location = New System.Drawing.Point(8, 455)
        Me.panelSelectSnapshot.Name = Global.App.Resources.StringTable.DecodeText124()
        Me.panelSelectSnapshot.NextButtonText = "Next >"
        Me.panelSelectSnapshot.PanelType = ZENMEFEN.Controls.enumWizardPanelType.STYLE_TITLE
        Me.panelSelectSnapshot.ParentControl = Nothing
        Me.panelSelectSnapshot.PreviousButtonText = "< Back"
        Me.panelSelectSnapshot.Size = New System.Drawing.Size(487, 338)
        Me.panelSelectSnapshot.SubHeaderText = "View the profile of the selected package"
        Me.panelSelectSnapshot.TabIndex = 21
        Me.panelSelectSnapshot.TopImage = Nothing
        '
        'reportViewerInstances
        '
        Me.reportViewerInstances.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.reportViewerInstances.AutoScroll = True
        ReportDataSource1.Name = "InstanceHistory"
        ReportDataSource1.Value = Me._bindingSourceListItemDurationDetail
        Me.reportViewerInstances.LocalReport.DataSources.Add(ReportDataSource1)
        Me.reportViewerInstances.LocalReport.ReportEmbeddedResource = "ZENMEFEN.DTSProfiler.ReportInstanceHistory.rdlc"
        Me.reportViewerInstances.Location = New System.Drawing.Point(14, 34)
        Me.reportViewerInstances.Name = "reportViewerInstances"
        Me.reportViewerInstances.Size = New System.Drawing.Size(456, 291)
        Me.reportViewerInstances.TabIndex = 8
        '
        'labelFor_reportViewerInstance
        '
        Me.labelFor_reportViewerInstance.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelFor_reportViewerInstance.BackColor = System.Drawing.SystemColors.Info
        Me.labelFor_reportViewerInstance.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelFor_reportViewerInstance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelFor_reportViewerInstance.Image = CType(resources.GetObject("labelFor_reportViewerInstance.Image"), System.Drawing.Image)
        Me.labelFor_reportViewerInstance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labelFor_reportViewerInstance.Location = New System.Drawing.Point(13, 11)
        Me.labelFor_reportViewerInstance.Name = "labelFor_reportViewerInstance"
        Me.labelFor_reportViewerInstance.Size = New System.Drawing.Size(457, 21)
        Me.labelFor_reportViewerInstance.TabIndex = 7
        Me.labelFor_reportViewerInstance.Text = "Click on instance to see available snapshots below."
        Me.labelFor_reportViewerInstance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'reportViewerExecutionHistory
        '
        Me.reportViewerExecutionHistory.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.reportViewerExecutionHistory.AutoScroll = True
        ReportDataSource2.Name = "ExecutionHistory"
        ReportDataSource2.Value = Me._bindingSourceListItemDurationDetail
        ReportDataSource3.Name = "InstanceHistory"
        ReportDataSource3.Value = Me._bindingSourceListItemDurationDetail
        Me.reportViewerExecutionHistory.LocalReport.DataSources.Add(ReportDataSource2)
        Me.reportViewerExecutionHistory.LocalReport.DataSources.Add(ReportDataSource3)
        Me.reportViewerExecutionHistory.LocalReport.ReportEmbeddedResource = "ZENMEFEN.DTSProfiler.ReportExecutionHistory.rdlc"
        Me.reportViewerExecutionHistory.Location = New System.Drawing.Point(14, 34)
        Me.reportViewerExecutionHistory.Name = "reportViewerExecutionHistory"
        Me.reportViewerExecutionHistory.Size = New System.Drawing.Size(456, 291)
        Me.reportViewerExecutionHistory.TabIndex = 5
        '
        'reportViewerOperationHistory
        '
        Me.reportViewerOperationHistory.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.reportViewerOperationHistory.AutoScroll = True
        ReportDataSource4.Name = "ImportedSnapshotSummary"
        ReportDataSource4.Value = Me._bindingSourceListItemDurationDetail
        ReportDataSource5.Name = "InstanceHistory"
        ReportDataSource5.Value = Me._bindingSourceListItemDurationDetail
        Me.reportViewerOperationHistory.LocalReport.DataSources.Add(ReportDataSource4)
        Me.reportViewerOperationHistory.LocalReport.DataSources.Add(ReportDataSource5)
        Me.reportViewerOperationHistory.LocalReport.ReportEmbeddedResource = "ZENMEFEN.DTSProfiler.ReportOperationHistory.rdlc"
        Me.reportViewerOperationHistory.Location = New System.Drawing.Point(14, 34)
        Me.reportViewerOperationHistory.Name = "reportViewerOperationHistory"
        Me.reportViewerOperationHistory.Size = New System.Drawing.Size(456, 291)
        Me.reportViewerOperationHistory.TabIndex = 6
        '
        'panelSelectTask
        '
        Me.panelSelectTask.CancelButtonText = "Cancel"
        Me.panelSelectTask.Controls.Add(Me.lstItems)
        Me.panelSelectTask.Controls.Add(Me.lblStepOptionalStep4Duration)
        Me.panelSelectTask.FinishButtonText = "Finish"
        Me.panelSelectTask.HasCancelButton = True
        Me.panelSelectTask.HasFinishButton = False
        Me.panelSelectTask.HasNextButton = True
        Me.panelSelectTask.HasPreviousButton = True
        Me.panelSelectTask.HeaderText = "Select Task"
        Me.panelSelectTask.Location = New System.Drawing.Point(721, 453)
        Me.panelSelectTask.Name = Global.App.Resources.StringTable.DecodeText120()
        Me.panelSelectTask.NextButtonText = "Next >"
        Me.panelSelectTask.PanelType = ZENMEFEN.Controls.enumWizardPanelType.STYLE_TITLE
        Me.panelSelectTask.ParentControl = Nothing
        Me.panelSelectTask.PreviousButtonText = "< Back"
        Me.panelSelectTask.Size = New System.Drawing.Size(813, 309)
        Me.panelSelectTask.SubHeaderText = "Select the tasks to profile"
        Me.panelSelectTask.TabIndex = 11
        Me.panelSelectTask.TopImage = Nothing
        '
        'lstItems
        '
        Me.lstItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstItems.SearchTextBox = Nothing
        Me.lstItems.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lstItems.Location = New System.Drawing.Point(15, 33)
        Me.lstItems.Name = "lstItems"
        Me.lstItems.SearchColumnValue = ""
        Me.lstItems.SelectedColor = System.Drawing.Color.LightGreen
        Me.lstItems.Size = New System.Drawing.Size(783, 262)
        Me.lstItems.SupportMultiLocation = False
        Me.lstItems.TabIndex = 25
        Me.lstItems.UnSelectedColor = System.Drawing.Color.White
        '
        'lblStepOptionalStep4Duration
        '
        Me.lblStepOptionalStep4Duration.AutoSize = True
        Me.lblStepOptionalStep4Duration.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStepOptionalStep4Duration.Location = New System.Drawing.Point(12, 16)
        Me.lblStepOptionalStep4Duration.Name = "lblStepOptionalStep4Duration"
        Me.lblStepOptionalStep4Duration.Size = New System.Drawing.Size(477, 13)
        Me.lblStepOptionalStep4Duration.TabIndex = 23
        Me.lblStepOptionalStep4Duration.Text = "Select a task"
        '
        'line1
        '
        Me.line1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.line1.HeaderText = ""
        Me.line1.LineStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.line1.Location = New System.Drawing.Point(0, 55)
        Me.line1.Name = "line1"
        Me.line1.Size = New System.Drawing.Size(929, 3)
        Me.line1.LineSpacing = 0
        Me.line1.TabIndex = 10
        '
        'panelHistory
        '
        Me.panelHistory.CancelButtonText = "Cancel"
        Me.panelHistory.Controls.Add(Me.linkOpenSnapshot)
        Me.panelHistory.Controls.Add(Me.lblStep2SelectSnapshot)
        Me.panelHistory.Controls.Add(Me.lblStep1SelectSnapshot)
        Me.panelHistory.Controls.Add(Me.btnLoadSnapshot)
        Me.panelHistory.Controls.Add(Me.lv)
        Me.panelHistory.Controls.Add(Me.btnSelectSnapshot)
        Me.panelHistory.Controls.Add(Me.pnlOptionalStep4)
        Me.panelHistory.Controls.Add(Me.lblConnectionHeader)
        Me.panelHistory.FinishButtonText = "Finish"
        Me.panelHistory.HasCancelButton = True
        Me.panelHistory.HasFinishButton = False
        Me.panelHistory.HasNextButton = True
        Me.panelHistory.HasPreviousButton = False
        Me.panelHistory.HeaderText = "Run History"
        Me.panelHistory.Location = New System.Drawing.Point(892, 137)
        Me.panelHistory.Margin = New System.Windows.Forms.Padding(0)
        Me.panelHistory.Name = Global.App.Resources.StringTable.DecodeText115()
        Me.panelHistory.NextButtonText = "Next >"
        Me.panelHistory.PanelType = ZENMEFEN.Controls.enumWizardPanelType.STYLE_TITLE
        Me.panelHistory.ParentControl = Nothing
        Me.panelHistory.PreviousButtonText = "< Back"
        Me.panelHistory.Size = New System.Drawing.Size(845, 355)
        Me.panelHistory.SubHeaderText = "Select a snapshot source"
        Me.panelHistory.TabIndex = 3
        Me.panelHistory.TopImage = Nothing
        '
        'linkOpenSnapshot
        '
        Me.linkOpenSnapshot.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.linkOpenSnapshot.Image = CType(resources.GetObject("linkOpenSnapshot.Image"), System.Drawing.Image)
        Me.linkOpenSnapshot.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.linkOpenSnapshot.Location = New System.Drawing.Point(615, 13)
        Me.linkOpenSnapshot.Name = "linkOpenSnapshot"
        Me.linkOpenSnapshot.Size = New System.Drawing.Size(209, 17)
        Me.linkOpenSnapshot.TabIndex = 31
        Me.linkOpenSnapshot.TabStop = True
        Me.linkOpenSnapshot.Text = "Open snapshot"
        Me.linkOpenSnapshot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStep2SelectSnapshot
        '
        Me.lblStep2SelectSnapshot.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStep2SelectSnapshot.BackColor = System.Drawing.SystemColors.Info
        Me.lblStep2SelectSnapshot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStep2SelectSnapshot.Location = New System.Drawing.Point(15, 289)
        Me.lblStep2SelectSnapshot.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblStep2SelectSnapshot.Name = "lblStep2SelectSnapshot"
        Me.lblStep2SelectSnapshot.Padding = New System.Windows.Forms.Padding(5)
        Me.lblStep2SelectSnapshot.Size = New System.Drawing.Size(807, 49)
        Me.lblStep2SelectSnapshot.TabIndex = 23
        Me.lblStep2SelectSnapshot.Text = resources.GetString("lblStep2SelectSnapshot.Text")
        '
        'lblStep1SelectSnapshot
        '
        Me.lblStep1SelectSnapshot.AutoSize = True
        Me.lblStep1SelectSnapshot.Location = New System.Drawing.Point(235, 212)
        Me.lblStep1SelectSnapshot.Name = "lblStep1SelectSnapshot"
        Me.lblStep1SelectSnapshot.Size = New System.Drawing.Size(374, 14)
        Me.lblStep1SelectSnapshot.TabIndex = 30
        Me.lblStep1SelectSnapshot.Text = "."
        '
        'btnLoadSnapshot
        '
        Me.btnLoadSnapshot.BackColor = System.Drawing.SystemColors.HighlightText
        Me.btnLoadSnapshot.Image = CType(resources.GetObject("btnLoadSnapshot.Image"), System.Drawing.Image)
        Me.btnLoadSnapshot.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoadSnapshot.Location = New System.Drawing.Point(116, 200)
        Me.btnLoadSnapshot.Name = "btnLoadSnapshot"
        Me.btnLoadSnapshot.Size = New System.Drawing.Size(115, 26)
        Me.btnLoadSnapshot.TabIndex = 29
        Me.btnLoadSnapshot.Text = "Load"
        Me.btnLoadSnapshot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnLoadSnapshot.UseVisualStyleBackColor = False
        '
        'lv
        '
        Me.lv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lv.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colvPackageFile, Me.colvDateAndTime})
        Me.lv.FullRowSelect = True
        Me.lv.Location = New System.Drawing.Point(15, 232)
        Me.lv.Name = "lv"
        Me.lv.Size = New System.Drawing.Size(807, 47)
        Me.lv.SmallImageList = Me._imageListWizard
        Me.lv.TabIndex = 28
        Me.lv.UseCompatibleStateImageBehavior = False
        Me.lv.View = System.Windows.Forms.View.Details
        '
        'colvPackageFile
        '
        Me.colvPackageFile.Text = "Audit instance"
        Me.colvPackageFile.Width = 196
        '
        'colvDateAndTime
        '
        Me.colvDateAndTime.Text = "Date run"
        Me.colvDateAndTime.Width = 134
        '
        'btnSelectSnapshot
        '
        Me.btnSelectSnapshot.BackColor = System.Drawing.SystemColors.HighlightText
        Me.btnSelectSnapshot.Image = CType(resources.GetObject("btnSelectSnapshot.Image"), System.Drawing.Image)
        Me.btnSelectSnapshot.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelectSnapshot.Location = New System.Drawing.Point(15, 200)
        Me.btnSelectSnapshot.Name = "btnSelectSnapshot"
        Me.btnSelectSnapshot.Size = New System.Drawing.Size(97, 26)
        Me.btnSelectSnapshot.TabIndex = 23
        Me.btnSelectSnapshot.Text = "Select"
        Me.btnSelectSnapshot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSelectSnapshot.UseVisualStyleBackColor = False
        '
        'pnlOptionalStep4
        '
        Me.pnlOptionalStep4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlOptionalStep4.BackColor = System.Drawing.Color.Silver
        Me.pnlOptionalStep4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOptionalStep4.Controls.Add(Me.lblStepOptionalStep4)
        Me.pnlOptionalStep4.Controls.Add(Me.cbLoadSaveSnapshotList)
        Me.pnlOptionalStep4.Controls.Add(Me.btnLoadHistory)
        Me.pnlOptionalStep4.Controls.Add(Me.lvTaskSelect)
        Me.pnlOptionalStep4.Controls.Add(Me.btnBrowseFile)
        Me.pnlOptionalStep4.Controls.Add(Me.lblStep2SelectTask)
        Me.pnlOptionalStep4.Controls.Add(Me.lblStep1SelectTask)
        Me.pnlOptionalStep4.Controls.Add(Me.lblStep3)
        Me.pnlOptionalStep4.Controls.Add(Me.lblServer)
        Me.pnlOptionalStep4.Controls.Add(Me.rbFileSource)
        Me.pnlOptionalStep4.Controls.Add(Me.lblConnectionStatus)
        Me.pnlOptionalStep4.Controls.Add(Me.txtAuditCommand)
        Me.pnlOptionalStep4.Controls.Add(Me.cbLogToFile)
        Me.pnlOptionalStep4.Controls.Add(Me.txtOutputCommand)
        Me.pnlOptionalStep4.Controls.Add(Me.txtLogFile)
        Me.pnlOptionalStep4.Controls.Add(Me.txtProfilerCommand)
        Me.pnlOptionalStep4.Controls.Add(Me.rbOutputFile)
        Me.pnlOptionalStep4.Location = New System.Drawing.Point(15, 33)
        Me.pnlOptionalStep4.Name = "pnlOptionalStep4"
        Me.pnlOptionalStep4.Size = New System.Drawing.Size(807, 157)
        Me.pnlOptionalStep4.TabIndex = 27
        '
        'lblStepOptionalStep4
        '
        Me.lblStepOptionalStep4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStepOptionalStep4.BackColor = System.Drawing.SystemColors.Info
        Me.lblStepOptionalStep4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStepOptionalStep4.ForeColor = System.Drawing.Color.Blue
        Me.lblStepOptionalStep4.Location = New System.Drawing.Point(422, 64)
        Me.lblStepOptionalStep4.Name = "lblStepOptionalStep4"
        Me.lblStepOptionalStep4.Size = New System.Drawing.Size(355, 61)
        Me.lblStepOptionalStep4.TabIndex = 26
        Me.lblStepOptionalStep4.Text = resources.GetString("lblStepOptionalStep4.Text")
        Me.lblStepOptionalStep4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbLoadSaveSnapshotList
        '
        Me.cbLoadSaveSnapshotList.AutoSize = True
        Me.cbLoadSaveSnapshotList.Checked = True
        Me.cbLoadSaveSnapshotList.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbLoadSaveSnapshotList.Location = New System.Drawing.Point(589, 9)
        Me.cbLoadSaveSnapshotList.Name = "cbLoadSaveSnapshotList"
        Me.cbLoadSaveSnapshotList.Size = New System.Drawing.Size(144, 18)
        Me.cbLoadSaveSnapshotList.TabIndex = 25
        Me.cbLoadSaveSnapshotList.Text = "Load and save snapshot of detected objects"
        Me.cbLoadSaveSnapshotList.UseVisualStyleBackColor = True
        '
        'btnLoadHistory
        '
        Me.btnLoadHistory.BackColor = System.Drawing.SystemColors.Control
        Me.btnLoadHistory.Image = CType(resources.GetObject("btnLoadHistory.Image"), System.Drawing.Image)
        Me.btnLoadHistory.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoadHistory.Location = New System.Drawing.Point(402, 4)
        Me.btnLoadHistory.Name = "btnLoadHistory"
        Me.btnLoadHistory.Size = New System.Drawing.Size(181, 23)
        Me.btnLoadHistory.TabIndex = 24
        Me.btnLoadHistory.Text = "Load history"
        Me.btnLoadHistory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnLoadHistory.UseVisualStyleBackColor = False
        '
        'lvTaskSelect
        '
        Me.lvTaskSelect.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvTaskSelect.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colvTaskPackageName, Me.colvTaskName, Me.colvTaskType, Me.colvTaskDuration})
        Me.lvTaskSelect.FullRowSelect = True
        Me.lvTaskSelect.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvTaskSelect.Location = New System.Drawing.Point(402, 29)
        Me.lvTaskSelect.Name = "lvTaskSelect"
        Me.lvTaskSelect.Size = New System.Drawing.Size(391, 115)
        Me.lvTaskSelect.SmallImageList = Me._imageListWizard
        Me.lvTaskSelect.TabIndex = 23
        Me.lvTaskSelect.UseCompatibleStateImageBehavior = False
        Me.lvTaskSelect.View = System.Windows.Forms.View.Details
        '
        'colvTaskPackageName
        '
        Me.colvTaskPackageName.Text = "Package name"
        Me.colvTaskPackageName.Width = 163
        '
        'colvTaskName
        '
        Me.colvTaskName.Text = "Task name"
        Me.colvTaskName.Width = 127
        '
        'colvTaskType
        '
        Me.colvTaskType.Text = "Type"
        Me.colvTaskType.Width = 110
        '
        'colvTaskDuration
        '
        Me.colvTaskDuration.Text = "Duration"
        '
        'btnBrowseFile
        '
        Me.btnBrowseFile.Location = New System.Drawing.Point(342, 121)
        Me.btnBrowseFile.Name = "btnBrowseFile"
        Me.btnBrowseFile.Size = New System.Drawing.Size(25, 23)
        Me.btnBrowseFile.TabIndex = 22
        Me.btnBrowseFile.Text = "..."
        Me.btnBrowseFile.UseVisualStyleBackColor = True
        '
        'lblStep2SelectTask
        '
        Me.lblStep2SelectTask.AutoSize = True
        Me.lblStep2SelectTask.Location = New System.Drawing.Point(24, 129)
        Me.lblStep2SelectTask.Name = "lblStep2SelectTask"
        Me.lblStep2SelectTask.Size = New System.Drawing.Size(63, 14)
        Me.lblStep2SelectTask.TabIndex = 20
        Me.lblStep2SelectTask.Text = "Select task"
        '
        'lblStep1SelectTask
        '
        Me.lblStep1SelectTask.AutoSize = True
        Me.lblStep1SelectTask.Location = New System.Drawing.Point(200, 66)
        Me.lblStep1SelectTask.Name = "lblStep1SelectTask"
        Me.lblStep1SelectTask.Size = New System.Drawing.Size(57, 14)
        Me.lblStep1SelectTask.TabIndex = 18
        Me.lblStep1SelectTask.Text = "Step 1: ..."
        '
        'lblStep3
        '
        Me.lblStep3.AutoSize = True
        Me.lblStep3.Location = New System.Drawing.Point(24, 66)
        Me.lblStep3.Name = "lblStep3"
        Me.lblStep3.Size = New System.Drawing.Size(60, 14)
        Me.lblStep3.TabIndex = 16
        Me.lblStep3.Text = "Date run"
        '
        'lblServer
        '
        Me.lblServer.AutoSize = True
        Me.lblServer.Location = New System.Drawing.Point(24, 37)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(40, 14)
        Me.lblServer.TabIndex = 14
        Me.lblServer.Text = "Server:"
        '
        'rbFileSource
        '
        Me.rbFileSource.AutoSize = True
        Me.rbFileSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.rbFileSource.Location = New System.Drawing.Point(3, 97)
        Me.rbFileSource.Name = "rbFileSource"
        Me.rbFileSource.Size = New System.Drawing.Size(224, 18)
        Me.rbFileSource.TabIndex = 1
        Me.rbFileSource.Text = "File source"
        Me.rbFileSource.UseVisualStyleBackColor = True
        '
        'lblConnectionStatus
        '
        Me.lblConnectionStatus.AutoSize = True
        Me.lblConnectionStatus.Location = New System.Drawing.Point(465, 12)
        Me.lblConnectionStatus.Name = "lblConnectionStatus"
        Me.lblConnectionStatus.Size = New System.Drawing.Size(0, 14)
        Me.lblConnectionStatus.TabIndex = 0
        '
        'lblConnectionHeader
        '
        Me.lblConnectionHeader.AutoSize = True
        Me.lblConnectionHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblConnectionHeader.Location = New System.Drawing.Point(12, 16)
        Me.lblConnectionHeader.Name = "lblConnectionHeader"
        Me.lblConnectionHeader.Size = New System.Drawing.Size(235, 14)
        Me.lblConnectionHeader.TabIndex = 24
        Me.lblConnectionHeader.Text = "Select snapshot source"
        '
        'panelWizard
        '
        Me.panelWizard.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelWizard.EnableHelpButton = True
        Me.panelWizard.Location = New System.Drawing.Point(0, 495)
        Me.panelWizard.Name = "panelWizard"
        Me.panelWizard.SelectedPanelIndex = 0
        Me.panelWizard.ShowHelpButton = False
        Me.panelWizard.Size = New System.Drawing.Size(931, 58)
        Me.panelWizard.TabIndex = 1
        Me.panelWizard.TopImage = Nothing
        '
        'lblStep2Effects
        '
        Me.lblStep2Effects.AutoSize = True
        Me.lblStep2Effects.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblStep2Effects.Location = New System.Drawing.Point(14, 107)
        Me.lblStep2Effects.Name = "lblStep2Effects"
        Me.lblStep2Effects.Size = New System.Drawing.Size(60, 14)
        Me.lblStep2Effects.TabIndex = 60
        Me.lblStep2Effects.Text = "lblStep2Effects"
        '
        'cboAuditFilter
        '
        Me.cboAuditFilter.DropDownWidth = 300
        Me.cboAuditFilter.FormattingEnabled = True
        Me.cboAuditFilter.Items.AddRange(New Object() {"Item 1", "Item 2", "Item 3", "Item 4", "Item 5", "Item 6", "Item 7", "Item 8", "Item 9", "Item 10", "Item 11", "Item 12", "Item 13", "Item 14", "Item 15", "Item 16", "Item 17", "Item 18", "Item 19", "Item 20", "Item 21", "Item 22", "Item 23", "Item 24", "Item 25", "Item 26", "Item 27", "Item 28", "Item 29", "Item 30", "Item 31", "Item 32", "Item 33", "Item 34", "Item 35", "Item 36"})
        Me.cboAuditFilter.Location = New System.Drawing.Point(145, 98)
        Me.cboAuditFilter.Name = "cboAuditFilter"
        Me.cboAuditFilter.Size = New System.Drawing.Size(75, 22)
        Me.cboAuditFilter.TabIndex = 61
        Me.cboAuditFilter.Text = "Item 25"
        '
        'txtAuditCommand
        '
        Me.txtAuditCommand.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.txtAuditCommand.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystemDirectories
        Me.txtAuditCommand.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.Settings, "FilePath", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtAuditCommand.Location = New System.Drawing.Point(87, 122)
        Me.txtAuditCommand.Name = "txtAuditCommand"
        Me.txtAuditCommand.Size = New System.Drawing.Size(250, 20)
        Me.txtAuditCommand.TabIndex = 21
        Me.txtAuditCommand.Text = My.Settings.FilePath
        '
        'cbLogToFile
        '
        Me.cbLogToFile.AutoSize = True
        Me.cbLogToFile.Checked = My.Settings.WinAuth
        Me.cbLogToFile.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbLogToFile.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.Settings, "WinAuth", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cbLogToFile.Location = New System.Drawing.Point(260, 33)
        Me.cbLogToFile.Name = "cbLogToFile"
        Me.cbLogToFile.Size = New System.Drawing.Size(144, 18)
        Me.cbLogToFile.TabIndex = 19
        Me.cbLogToFile.Text = "Log to file"
        Me.cbLogToFile.UseVisualStyleBackColor = True
        '
        'txtOutputCommand
        '
        Me.txtOutputCommand.BackColor = System.Drawing.Color.Gray
        Me.txtOutputCommand.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.Settings, "Password", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtOutputCommand.Enabled = False
        Me.txtOutputCommand.Location = New System.Drawing.Point(260, 58)
        Me.txtOutputCommand.Name = "txtOutputCommand"
        Me.txtOutputCommand.PasswordChar = "*"c
        Me.txtOutputCommand.Size = New System.Drawing.Size(107, 20)
        Me.txtOutputCommand.TabIndex = 17
        Me.txtOutputCommand.Text = My.Settings.Password
        '
        'txtLogFile
        '
        Me.txtLogFile.BackColor = System.Drawing.Color.Gray
        Me.txtLogFile.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.Settings, "UserName", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtLogFile.Enabled = False
        Me.txtLogFile.Location = New System.Drawing.Point(87, 58)
        Me.txtLogFile.Name = "txtLogFile"
        Me.txtLogFile.Size = New System.Drawing.Size(101, 20)
        Me.txtLogFile.TabIndex = 15
        Me.txtLogFile.Text = My.Settings.UserName
        '
        'txtProfilerCommand
        '
        Me.txtProfilerCommand.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.Settings, "Server", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtProfilerCommand.Location = New System.Drawing.Point(87, 29)
        Me.txtProfilerCommand.Name = "txtProfilerCommand"
        Me.txtProfilerCommand.Size = New System.Drawing.Size(167, 20)
        Me.txtProfilerCommand.TabIndex = 13
        Me.txtProfilerCommand.Text = My.Settings.Server
        '
        'rbOutputFile
        '
        Me.rbOutputFile.AutoSize = True
        Me.rbOutputFile.Checked = My.Settings.SqlSelected
        Me.rbOutputFile.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.Settings, "SqlSelected", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.rbOutputFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.rbOutputFile.Location = New System.Drawing.Point(3, 3)
        Me.rbOutputFile.Name = "rbOutputFile"
        Me.rbOutputFile.Size = New System.Drawing.Size(205, 18)
        Me.rbOutputFile.TabIndex = 2
        Me.rbOutputFile.TabStop = True
        Me.rbOutputFile.Text = "SQL Server"
        Me.rbOutputFile.UseVisualStyleBackColor = True
        '
        'controls that the code uses and that had no designer counterpart
        '
        Me.tabPropertyGridContainer = New System.Windows.Forms.TabControl
        Me.tabPropertyGridContainer.Name = "tabPropertyGridContainer"
        Me.tabPropertyGridContainer.Visible = False
        Me.Controls.Add(Me.tabPropertyGridContainer)
        Me.optAllConnections = New System.Windows.Forms.RadioButton
        Me.optAllConnections.Name = "optAllConnections"
        Me.optAllConnections.Visible = False
        Me.panelHistory.Controls.Add(Me.optAllConnections)
        Me.cboConnections = New System.Windows.Forms.ComboBox
        Me.cboConnections.Name = "cboConnections"
        Me.cboConnections.Visible = False
        Me.panelHistory.Controls.Add(Me.cboConnections)
        Me.bsPackages = New System.Windows.Forms.BindingSource(Me._components)
        Me.txtMaintenanceRate = New System.Windows.Forms.TextBox
        Me.txtLicenseCount = New System.Windows.Forms.TextBox
        Me.txtLicensePrice = New System.Windows.Forms.TextBox
        Me.chbTaskNameFilter = New System.Windows.Forms.CheckBox
        Me.txtTaskNameFilter = New System.Windows.Forms.TextBox
        Me.chbTaskDescriptionFilter = New System.Windows.Forms.CheckBox
        Me.txtTaskDescriptionFilter = New System.Windows.Forms.TextBox
        Me.chbTaskTypeFilter = New System.Windows.Forms.CheckBox
        Me.txtTaskTypeFilter = New System.Windows.Forms.TextBox
        Me.cmbServer = New System.Windows.Forms.ComboBox
        Me.cmbFTPServer = New System.Windows.Forms.ComboBox
        Me.txtMaintenanceRate.Text = "0"
        Me.txtLicenseCount.Text = "0"
        Me.txtLicensePrice.Text = "0"
        For Each oControl As System.Windows.Forms.Control In New System.Windows.Forms.Control() {Me.txtMaintenanceRate, Me.txtLicenseCount, Me.txtLicensePrice, Me.chbTaskNameFilter, Me.txtTaskNameFilter, Me.chbTaskDescriptionFilter, Me.txtTaskDescriptionFilter, Me.chbTaskTypeFilter, Me.txtTaskTypeFilter, Me.cmbServer, Me.cmbFTPServer}
            oControl.Visible = False
            Me.panelCreateOrAnalyze.Controls.Add(oControl)
        Next
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(929, 552)
        Me.Controls.Add(Me.panelSelectSnapshot)
        Me.Controls.Add(Me.panelCreateOrAnalyze)
        Me.Controls.Add(Me.panelSelectTask)
        Me.Controls.Add(Me.panelHistory)
        Me.Controls.Add(Me.panelWizard)
        Me.Controls.Add(Me.line1)
        Me.Controls.Add(Me.panelTop)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(693, 541)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SSIS Package Profiler"
        CType(Me._bindingSourceListItemDurationDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelTop.ResumeLayout(False)
        Me.panelTop.PerformLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelCreateOrAnalyze.ResumeLayout(False)
        Me.panelCreateOrAnalyze.PerformLayout()
        Me.grpCreateOrAnalyze.ResumeLayout(False)
        Me.grpCreateOrAnalyze.PerformLayout()
        Me.pnlDetail.ResumeLayout(False)
        Me.pnlDetail.PerformLayout()
        Me.grpConnections.ResumeLayout(False)
        Me.grpConnections.PerformLayout()
        Me.grpOptionsStep3.ResumeLayout(False)
        Me.grpOptionsStep3.PerformLayout()
        CType(Me.lstSelectedItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelSelectSnapshot.ResumeLayout(False)
        Me.panelSelectTask.ResumeLayout(False)
        Me.panelSelectTask.PerformLayout()
        Me.panelHistory.ResumeLayout(False)
        Me.panelHistory.PerformLayout()
        Me.pnlOptionalStep4.ResumeLayout(False)
        Me.pnlOptionalStep4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
