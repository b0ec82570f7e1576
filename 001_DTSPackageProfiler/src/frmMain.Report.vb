' Builds a package profiling report from the form's settings and shows it in one of three report
' viewers, and handles the buttons and numeric text boxes that feed it. BuildAndShowReport reads
' the task estimate rows, the checked detail levels and the checked package items, and computes
' hour and license costs from the text boxes. It passes these to
' oProfiler.ReportOnPackagesProfiling and wraps the returned table in a ReportManager. It then
' picks the viewer for the chosen report type, sets that viewer's parameters through
' SetReportParameters or SetFilterParameter, binds the two data sources and refreshes. The
' Validating handlers keep focus in a numeric box until its text is a valid number.
Imports System.io
Imports System.ComponentModel
Imports Microsoft.Win32
Imports Microsoft.Reporting.WinForms

Imports ZENMEFEN.Common
Imports ZENMEFEN.Common.WrapperGlobalDef
Imports ZENMEFEN.Common.WrapperFileFolderRoutines
Imports ZENMEFEN.Common.XMLHelper

Imports ZENMEFEN.DTSProfiler
Imports ZENMEFEN.DTSCommon.DTSConstant

Imports App.Resources

Partial Public Class frmMain
  Inherits System.Windows.Forms.Form

#Region "Methods"

  ''' <summary>
  ''' The process panel and snapshot link are shown on entry, and the Finally block hides them again
  ''' on every exit path, including the early return when no table comes back and a rethrown error.
  ''' </summary>
  Private Sub BuildAndShowReport()
    Dim dtPackagesStat As DataTable
    Dim v_ReportType As Integer
    Dim dblHoursCost As Double
    Dim dblLicenseCost As Double
    Dim colSrcPackageStorageInfo As New PackageStorageInfoCollection
    Dim htTaskHours As New Hashtable
    Dim htTaskHoursDTSxChange As New Hashtable
    Dim htTaskTypes As New Hashtable
    Dim dpProfilerData As New ProfilerData
    Dim psiPackage As PackageStorageInfo
    Dim ciConnectionInfo As ConnectionInfo
    Dim ilstItem As ListItem
    Dim strPackageName As String
    Dim objReportManager As ReportManager
    Dim dsPackagesInfo As ReportDataSource
    Dim dsPackages As ReportDataSource
    Dim drRow As DataRow
    Dim iIndex As Integer

    Try
      panelWizard.ShowProcessPanel(True, 0, IMAGE_FILE_ENABLE_REPORT_CONTROL)
      linkImporySnapshot.Visible = True

      ' Prepare source info for filter task
      For Each drRow In _taskEstimateTable.Rows
        ' Keys come from column 4 (the task type) and values from columns 1 and 2. Both value columns
        ' must convert to Double, or the report build fails and the error is rethrown.
        AddSetHashTableValue(htTaskHours, drRow(4), CDbl(drRow(1)))
        AddSetHashTableValue(htTaskHoursDTSxChange, drRow(4), CDbl(drRow(2)))
      Next

      ' Only checked detail levels go into htTaskTypes, keyed by the ListItem's Value with its
      ' Text as the value, so the profiler receives only the task types the user selected.
      For iIndex = 0 To chklstDetailLevel.Items.Count - 1
        If chklstDetailLevel.GetItemChecked(iIndex) Then _
          AddSetHashTableValue(htTaskTypes, DirectCast(chklstDetailLevel.Items(iIndex), ListItem).Value, DirectCast(chklstDetailLevel.Items(iIndex), ListItem).Text)
      Next

      ' Each checked item's Tag must hold a ConnectionInfo, or DirectCast throws and the whole
      ' build fails.
      For Each ilstItem In lstItems.CheckedItems
        strPackageName = ilstItem.Text

        psiPackage = New PackageStorageInfo
        ciConnectionInfo = DirectCast(ilstItem.Tag, ConnectionInfo)

        ' For a file connection, the name has DecodeText104 replaced by STR_SLASH, while the file
        ' path is built from the data source and the unreplaced item text. A server package
        ' instead copies the server name and the credentials from the connection.
        If ciConnectionInfo.IsFileConnection Then
          psiPackage.PackageName = strPackageName.Replace(StringTable.DecodeText104(), STR_SLASH)
          psiPackage.PackageFilePath = GetFilePathWithTrailingBackSlash(ciConnectionInfo.DataSource, strPackageName)
          psiPackage.PackageLocationType = enumConnectionLocationType.FILEPACK
        Else
          psiPackage.PackageName = strPackageName
          psiPackage.SqlServerName = ciConnectionInfo.DataSource
          psiPackage.SqlUserName = ciConnectionInfo.UserName
          psiPackage.SqlPassword = ciConnectionInfo.Password
          psiPackage.UseWinAuth = ciConnectionInfo.UseWindowsAuthentication
          psiPackage.PackageLocationType = enumConnectionLocationType.SQLSERVER
        End If

        ' Both kinds of package are given an empty package password and version.
        psiPackage.PackagePassword = ""
        psiPackage.PackageVersion = ""

        colSrcPackageStorageInfo.Add(psiPackage)
      Next

      ' An item's fields are read only when its box is checked, so an unchecked item's boxes may be
      ' empty; a read field that is not a number makes CDbl throw. Example: rate 50,
      ' analysis 10, design 4 (included), testing 2 (excluded), maintenance 3 months at 200
      ' (included) gives 500 + 200 + 0 + 600 = 1300.
      dblHoursCost = CDbl(txtMaxRows.Text) * CDbl(txtInputFolder.Text)
      dblHoursCost = dblHoursCost + If(cbIncludeWarningsList.Checked, CDbl(txtMaxRows.Text) * CDbl(txtMaxConnectionStringLength.Text), 0)
      dblHoursCost = dblHoursCost + If(cbIncludeComponentTypes.Checked, CDbl(txtMaxRows.Text) * CDbl(txtMaxBarLength.Text), 0)
      ' This term multiplies txtMaxPropertyLength by txtMaintenanceRate and does not use the
      ' txtMaxRows multiplier that the other three terms share.
      dblHoursCost = dblHoursCost + If(cbIncludePackageConfig.Checked, CDbl(txtMaxPropertyLength.Text) * CDbl(txtMaintenanceRate.Text), 0)

      ' The license cost is independent of the hours cost, for example 5 licenses at 120 gives
      ' 600.
      dblLicenseCost = CDbl(txtLicenseCount.Text) * CDbl(txtLicensePrice.Text)

      ' The report type is 0 when rbCreateAndAnalyzeExecution is checked, 1 when
      ' rbAnalyzeExecution is checked, and 2 otherwise. The same number later selects the viewer,
      ' the parameter method and the refresh.
      If rbCreateAndAnalyzeExecution.Checked Then
        v_ReportType = 0
      Else
        If rbAnalyzeExecution.Checked Then
          v_ReportType = 1
        Else
          v_ReportType = 2
        End If
      End If

      ' txtOutputFolder is parsed as a Double and passed as a number. When rbSummaryOutput is
      ' checked the filter operation is AND_, otherwise OR_.
      dtPackagesStat = oProfiler.ReportOnPackagesProfiling(colSrcPackageStorageInfo, _
        htTaskHours, htTaskHoursDTSxChange, htTaskTypes, _
        CDbl(txtOutputFolder.Text), dblHoursCost, dblLicenseCost, _
        IIf(rbSummaryOutput.Checked = True, PackageProfiler.enumFilterOperation.AND_, PackageProfiler.enumFilterOperation.OR_), _
        v_ReportType)

      ' A missing table ends the build without touching any viewer, and the Finally block still
      ' hides the panel.
      If dtPackagesStat Is Nothing Then
        Return
      End If

      objReportManager = New ReportManager(dtPackagesStat)

      reportViewerInstances.LocalReport.EnableHyperlinks = True
      reportViewerOperationHistory.LocalReport.EnableHyperlinks = True
      reportViewerExecutionHistory.LocalReport.EnableHyperlinks = True

      ' Create rpt data
      dsPackagesInfo = New ReportDataSource
      ' Both data sources are created once and added to whichever viewer is chosen. The first
      ' holds the binding source object itself, so filling that binding source later still reaches
      ' the report when it refreshes.
      dsPackages = New ReportDataSource

      dsPackagesInfo.Name = StringTable.DecodeText105()
      dsPackagesInfo.Value = _bindingSourceListItemDurationDetail

      dsPackages.Name = StringTable.DecodeText106()
      dsPackages.Value = bsPackages

      ' Each branch shows only its own viewer, clears that viewer's old data sources, loads its
      ' embedded report and adds the two sources. Type 2 uses the two-parameter set, and types 0
      ' and 1 use the nine-parameter set.
      If v_ReportType = 2 Then
        Call SetReportParameters()
        reportViewerInstances.LocalReport.DataSources.Clear()

        reportViewerInstances.Visible = True
        reportViewerOperationHistory.Visible = False
        reportViewerExecutionHistory.Visible = False

        reportViewerInstances.LocalReport.ReportEmbeddedResource = Nothing
        reportViewerInstances.LocalReport.ReportEmbeddedResource = StringTable.DecodeText107()
        reportViewerInstances.LocalReport.DataSources.Add(dsPackagesInfo)
        reportViewerInstances.LocalReport.DataSources.Add(dsPackages)

      ElseIf v_ReportType = 1 Then
        Call SetFilterParameter(v_ReportType)
        reportViewerOperationHistory.LocalReport.DataSources.Clear()

        reportViewerInstances.Visible = False
        reportViewerOperationHistory.Visible = True
        reportViewerExecutionHistory.Visible = False

        reportViewerOperationHistory.LocalReport.ReportEmbeddedResource = Nothing
        reportViewerOperationHistory.LocalReport.ReportEmbeddedResource = StringTable.DecodeText108()
        reportViewerOperationHistory.LocalReport.DataSources.Add(dsPackagesInfo)
        reportViewerOperationHistory.LocalReport.DataSources.Add(dsPackages)

      ElseIf v_ReportType = 0 Then
        Call SetFilterParameter(v_ReportType)
        reportViewerExecutionHistory.LocalReport.DataSources.Clear()

        reportViewerInstances.Visible = False
        reportViewerOperationHistory.Visible = False
        reportViewerExecutionHistory.Visible = True

        reportViewerExecutionHistory.LocalReport.ReportEmbeddedResource = Nothing
        reportViewerExecutionHistory.LocalReport.ReportEmbeddedResource = StringTable.DecodeText109()
        reportViewerExecutionHistory.LocalReport.DataSources.Add(dsPackagesInfo)
        reportViewerExecutionHistory.LocalReport.DataSources.Add(dsPackages)

      End If

      ' The profiler objects are bound only after the data sources are attached, and the refresh
      ' below reads them.
      _bindingSourceListItemDurationDetail.DataSource = objReportManager.GetProfilerObjects()

      ' A refresh error is shown in a message box and is not rethrown, so it does not reach the
      ' outer Catch.
      Try
        If v_ReportType = 2 Then
          Call reportViewerInstances.RefreshReport()
        ElseIf v_ReportType = 1 Then
          Call reportViewerOperationHistory.RefreshReport()
        ElseIf v_ReportType = 0 Then
          Call reportViewerExecutionHistory.RefreshReport()
        End If

      Catch ex As Exception
        MsgBox(ex.Message, MsgBoxStyle.OkOnly)
      End Try

    Catch ex As Exception
      Throw ex
    Finally
      linkImporySnapshot.Visible = False
      panelWizard.ProcessPanelHidden = True
    End Try

  End Sub

  ''' <summary>
  ''' Sets only the two parameters the tasks report takes. They have the same names as the last two
  ''' set by SetFilterParameter. A failure is shown to the user.
  ''' </summary>
  Private Sub SetReportParameters()
    ' The array bound of 1 gives exactly two parameters. The check box state is sent as the string
    ' form of a Boolean, such as "True".
    Dim repPrms(1) As ReportParameter

    Try
      repPrms(0) = New ReportParameter
      With repPrms(0)
        .Name = StringTable.DecodeText102()
        .Values.Add(CStr(cbIncludeDTSFilesInSubdirectories.Checked))
      End With

      repPrms(1) = New ReportParameter
      With repPrms(1)
        .Name = StringTable.DecodeText103()
        .Values.Add(CurrancySymbol)
      End With

      reportViewerInstances.LocalReport.SetParameters(repPrms)

    Catch ex As Exception
      ShowErrorMessage(ex.Message, True, "")
    End Try
  End Sub

  ''' <summary>
  ''' Forwards its index unchanged, so 0 sets parameters on the execution history viewer and any
  ''' other value sets them on the operation history viewer.
  ''' </summary>
  Private Sub ApplyReportMode(ByVal idx As Integer)
    SetFilterParameter(idx)
  End Sub

  ''' <summary>
  ''' Builds nine parameters. Index 0 targets the basic viewer and any other value the optimized
  ''' one. If that fails, the same set is tried on the tasks viewer, and a second failure is
  ''' shown to the user.
  ''' </summary>
  Private Sub SetFilterParameter(ByVal idx As Integer)
    ' A bound of 8 gives nine parameters, filled in index order below.
    Dim repPrms(8) As ReportParameter
    Dim strListItem As String
    Dim strTaskHours As String
    Dim strTaskFilter As String
    Dim drRow As DataRow
    Dim iIndex As Integer

    Try
      repPrms(0) = New ReportParameter
      repPrms(1) = New ReportParameter
      repPrms(2) = New ReportParameter
      repPrms(3) = New ReportParameter
      repPrms(4) = New ReportParameter
      repPrms(5) = New ReportParameter
      repPrms(6) = New ReportParameter
      repPrms(7) = New ReportParameter
      repPrms(8) = New ReportParameter

      With repPrms(0)
        .Name = StringTable.DecodeText086()
      End With

      strListItem = ""
      ' When the list view has items, each item's text is followed by the DecodeText087 separator,
      ' so items A and B give A, separator, B, separator. With no items, the value is one command
      ' text box, chosen by rbOutputFile.
      If Me.lv.Items.Count > 0 Then
        For Each lviItem As ListViewItem In Me.lv.Items
          strListItem += lviItem.Text + StringTable.DecodeText087()
        Next
      Else
        If Me.rbOutputFile.Checked Then
          strListItem = Me.txtProfilerCommand.Text
        Else
          strListItem = Me.txtAuditCommand.Text
        End If
      End If
      repPrms(0).Values.Add(strListItem)

      With repPrms(1)
        .Name = StringTable.DecodeText088()
        ' The currency symbol is placed directly before the raw txtMaxRows text with nothing
        ' between them.
        .Values.Add(CurrancySymbol & txtMaxRows.Text)
      End With

      With repPrms(2)
        .Name = StringTable.DecodeText089()
        .Values.Add(cmbServer.Text)
      End With

      With repPrms(3)
        .Name = StringTable.DecodeText090()
        .Values.Add(cmbFTPServer.Text)
      End With

      With repPrms(4)
        .Name = StringTable.DecodeText091()

        strTaskHours = ""
        ' Each row becomes column 4, column 1 and column 2, joined by separators and ending with
        ' the list separator.
        For Each drRow In _taskEstimateTable.Rows
          strTaskHours = CStr(strTaskHours & drRow(4) & StringTable.DecodeText092() & drRow(1) & StringTable.DecodeText093() & drRow(2) & StringTable.DecodeText087())
        Next

        .Values.Add(strTaskHours)
      End With

      With repPrms(5)
        .Name = StringTable.DecodeText094()

        strListItem = ""
        ' Only checked levels are written, each followed by the separator. The prefix depends on
        ' rbAuditOutput, and the same prefix is used for every level in one call.
        For iIndex = 0 To chklstDetailLevel.Items.Count - 1
          If chklstDetailLevel.GetItemChecked(iIndex) Then
            If rbAuditOutput.Checked Then
              strListItem = strListItem & StringTable.DecodeText095() & DirectCast(chklstDetailLevel.Items(iIndex), ListItem).Text & StringTable.DecodeText087()
            Else
              strListItem = strListItem & StringTable.DecodeText096() & DirectCast(chklstDetailLevel.Items(iIndex), ListItem).Text & StringTable.DecodeText087()
            End If
          End If
        Next

        .Values.Add(strListItem)
      End With

      With repPrms(6)
        .Name = StringTable.DecodeText097()

        ' Each of the three filters adds its prefix, its text and DecodeText099 only when its
        ' check box is on. With none checked the parameter is an empty string.
        strTaskFilter = ""
        If chbTaskNameFilter.Checked Then strTaskFilter = strTaskFilter & StringTable.DecodeText098() & txtTaskNameFilter.Text & StringTable.DecodeText099()
        If chbTaskDescriptionFilter.Checked Then strTaskFilter = strTaskFilter & StringTable.DecodeText100() & txtTaskDescriptionFilter.Text & StringTable.DecodeText099()
        If chbTaskTypeFilter.Checked Then strTaskFilter = strTaskFilter & StringTable.DecodeText101() & txtTaskTypeFilter.Text & StringTable.DecodeText099()

        .Values.Add(strTaskFilter)
      End With

      With repPrms(7)
        .Name = StringTable.DecodeText102()
        .Values.Add(CStr(cbIncludeDTSFilesInSubdirectories.Checked))
      End With

      repPrms(8) = New ReportParameter
      With repPrms(8)
        .Name = StringTable.DecodeText103()
        .Values.Add(CurrancySymbol)
      End With

      ' On failure the Catch below applies the same array to reportViewerInstances, and only a
      ' second failure is shown.
      If idx = 0 Then
        reportViewerExecutionHistory.LocalReport.SetParameters(repPrms)
      Else
        reportViewerOperationHistory.LocalReport.SetParameters(repPrms)
      End If

    Catch ex As Exception
      Try
        reportViewerInstances.LocalReport.SetParameters(repPrms)
      Catch ex1 As Exception
        ShowErrorMessage(ex1.Message, True, "")
      End Try
    End Try
  End Sub

#End Region

#Region "Events"

  ''' <summary>
  ''' The file path is always the fixed backup file name in the application's startup folder,
  ''' whatever the current directory is.
  ''' </summary>
  Private Sub BackupEstimateClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearAllItems.Click
    Try
      Dim strFileName As String = Path.Combine(Application.StartupPath, FILE_TASK_ESTIMATE_BACKUP)
      ShowWSFile(Me, strFileName)

    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Critical)
    End Try
  End Sub

  ''' <summary>
  ''' The dialog opens in the startup folder with a default file name, and settings are loaded only
  ''' when the user confirms with OK.
  ''' </summary>
  Private Sub ImportFileClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintReport.Click
    Try
      dlgOpenSnapshot.InitialDirectory = Application.StartupPath
      dlgOpenSnapshot.FileName = StringTable.DecodeText082()
      If dlgOpenSnapshot.ShowDialog() = Windows.Forms.DialogResult.OK Then LoadSettings(dlgOpenSnapshot.FileName)

    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Critical)
    End Try
  End Sub

  Private Sub SaveSettingsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveReport.Click
    Try
      SaveFileDialogOutput.InitialDirectory = Application.StartupPath
      SaveFileDialogOutput.FileName = StringTable.DecodeText082()
      ' An existing file is written only after the user answers Yes, and a new file is written
      ' without asking. Both paths confirm the save with a message that includes the file name.
      If SaveFileDialogOutput.ShowDialog() = Windows.Forms.DialogResult.OK Then
        If File.Exists(SaveFileDialogOutput.FileName) Then
          If MsgBox(StringTable.DecodeText083(), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            RecalculateEstimates(SaveFileDialogOutput.FileName)
            MsgBox(StringTable.DecodeText084() & SaveFileDialogOutput.FileName & StringTable.DecodeText085(), MsgBoxStyle.Information)
          End If
        Else
          RecalculateEstimates(SaveFileDialogOutput.FileName)
          MsgBox(StringTable.DecodeText084() & SaveFileDialogOutput.FileName & StringTable.DecodeText085(), MsgBoxStyle.Information)
        End If
      End If

    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Critical)
    End Try
  End Sub

  ''' <summary>
  ''' The confirmation appears only if LoadSettings returns without throwing, since an error jumps
  ''' to the Catch.
  ''' </summary>
  Private Sub ResetSettingsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemovePackageTotal.Click
    Try
      LoadSettings("")
      MsgBox(StringTable.DecodeText081(), MsgBoxStyle.Information)

    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Critical)
    End Try
  End Sub

  ''' <summary>
  ''' A non-empty, non-numeric text is caught by the first test, so the second test only sees an
  ''' empty box. Setting e.Cancel keeps focus in the box. Example: "-3" is numeric, so it passes the
  ''' first two tests, fails the last, and the text is replaced with 0.01.
  ''' </summary>
  Private Sub OnInputFolderValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtInputFolder.Validating
    If Not (txtInputFolder.Text = "" OrElse IsNumeric(txtInputFolder.Text)) Then
      MsgBox(StringTable.DecodeText078(), MsgBoxStyle.Critical)
      e.Cancel = True
    ElseIf txtInputFolder.Text = "" Then
      MsgBox(StringTable.DecodeText079(), MsgBoxStyle.Critical)
      e.Cancel = True
    ElseIf CDbl(txtInputFolder.Text) <= 0 Then
      MsgBox(StringTable.DecodeText080(), MsgBoxStyle.Critical)
      e.Cancel = True
      txtInputFolder.Text = CStr(0.01)
    End If
  End Sub

  ''' <summary>
  ''' Unlike the input and output folder boxes, this box rejects only empty or non-numeric text, so
  ''' zero and negative values pass.
  ''' </summary>
  Private Sub OnMaxRowsValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtMaxRows.Validating
    If Not (txtMaxRows.Text = "" OrElse IsNumeric(txtMaxRows.Text)) Then
      MsgBox(StringTable.DecodeText076(), MsgBoxStyle.Critical)
      e.Cancel = True
    ElseIf txtMaxRows.Text = "" Then
      MsgBox(StringTable.DecodeText077(), MsgBoxStyle.Critical)
      e.Cancel = True
    End If
  End Sub

  ''' <summary>
  ''' Uses the same three checks as the input folder box. A value of 0 or less is rejected and reset
  ''' to 0.01, which keeps the number passed to the profiler positive.
  ''' </summary>
  Private Sub OnOutputFolderValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtOutputFolder.Validating
    If Not (txtOutputFolder.Text = "" OrElse IsNumeric(txtOutputFolder.Text)) Then
      MsgBox(StringTable.DecodeText073(), MsgBoxStyle.Critical)
      e.Cancel = True
    ElseIf txtOutputFolder.Text = "" Then
      MsgBox(StringTable.DecodeText074(), MsgBoxStyle.Critical)
      e.Cancel = True
    ElseIf CDbl(txtOutputFolder.Text) <= 0 Then
      MsgBox(StringTable.DecodeText075(), MsgBoxStyle.Critical)
      e.Cancel = True
      txtOutputFolder.Text = CStr(0.01)
    End If
  End Sub

  ''' <summary>
  ''' Only empty or non-numeric text is rejected here, and a zero or negative multiplier passes into
  ''' the hours cost.
  ''' </summary>
  Private Sub OnMaxConnectionStringLengthValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtMaxConnectionStringLength.Validating
    If Not (txtMaxConnectionStringLength.Text = "" OrElse IsNumeric(txtMaxConnectionStringLength.Text)) Then
      MsgBox(StringTable.DecodeText071(), MsgBoxStyle.Critical)
      e.Cancel = True
    ElseIf txtMaxConnectionStringLength.Text = "" Then
      MsgBox(StringTable.DecodeText072(), MsgBoxStyle.Critical)
      e.Cancel = True
    End If
  End Sub

  ''' <summary>
  ''' Only empty or non-numeric text is rejected here, so zero and negative values are accepted.
  ''' </summary>
  Private Sub OnMaxBarLengthValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtMaxBarLength.Validating
    If Not (txtMaxBarLength.Text = "" OrElse IsNumeric(txtMaxBarLength.Text)) Then
      MsgBox(StringTable.DecodeText069(), MsgBoxStyle.Critical)
      e.Cancel = True
    ElseIf txtMaxBarLength.Text = "" Then
      MsgBox(StringTable.DecodeText070(), MsgBoxStyle.Critical)
      e.Cancel = True
    End If
  End Sub

#End Region

End Class
