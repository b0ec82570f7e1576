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

  Private Sub BuildAndShowReport()
    Dim dtPackagesStat As DataTable
    Dim v_ReportType As Integer
    Dim dblHoursCost As Double
    Dim dblLicenseCost As Double
    Dim colSrcPackageStorageInfo As New PackageStorageInfoCollection
    Dim htPackageToServer As New Hashtable
    Dim htPackageToFolder As New Hashtable
    Dim htCategoriesToPackagesDS As New Hashtable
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
      wpnProcess.ShowProcess(True, 0, IMAGE_FILE_ENABLE_REPORT_CONTROL)
      CurrentAnalysisLabel.Visible = True

      ' Prepare source info for filter task
      For Each drRow In htbPackagesInfo.Rows
        ' Keys come from column 3 and values from columns 1 and 2. Both value columns must convert
        ' to Double, or the report build fails and the error is rethrown.
        AddSetHashTableValue(htPackageToServer, drRow(3), CDbl(drRow(1)))
        AddSetHashTableValue(htPackageToFolder, drRow(3), CDbl(drRow(2)))
      Next

      ' Only checked folder entries are passed. The item Value is the key and its Text is the
      ' value.
      For iIndex = 0 To lstFolders.Items.Count - 1
        If lstFolders.GetItemChecked(iIndex) Then _
          AddSetHashTableValue(htCategoriesToPackagesDS, DirectCast(lstFolders.Items(iIndex), ListItem).Value, DirectCast(lstFolders.Items(iIndex), ListItem).Text)
      Next

      For Each ilstItem In lstPackageSearch.CheckedItems
        strPackageName = ilstItem.Text

        psiPackage = New PackageStorageInfo
        ciConnectionInfo = DirectCast(ilstItem.Tag, ConnectionInfo)

        ' For file packages the stored name has a text token replaced by STR_SLASH. The file path
        ' is built from the unreplaced name.
        If ciConnectionInfo.IsFileConnection Then
          psiPackage.PackageName = strPackageName.Replace(CStr(StringTable.DecodeText104()), STR_SLASH)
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

        ' Every package is sent with an empty password and version, whatever its source.
        psiPackage.PackagePassword = ""
        psiPackage.PackageVersion = ""

        colSrcPackageStorageInfo.Add(psiPackage)
      Next

      ' IIf evaluates both branches, so each of these fields must parse as a number even when its
      ' box is unchecked. Otherwise CDbl throws and the outer Catch rethrows. Example: rate 50,
      ' analysis 10, design 4 (included), testing 2 (excluded), maintenance 3 months at 200
      ' (included) gives 500 + 200 + 0 + 600 = 1300.
      dblHoursCost = CDbl(txtHourlyRate.Text) * CDbl(txtAnalysisHours.Text)
      dblHoursCost = dblHoursCost + IIf(chbIncludeDesign.Checked, CDbl(txtHourlyRate.Text) * CDbl(txtDesignHours.Text), 0)
      dblHoursCost = dblHoursCost + IIf(chbIncludeTesting.Checked, CDbl(txtHourlyRate.Text) * CDbl(txtTestingHours.Text), 0)
      ' Maintenance is months times its own rate. The hourly rate plays no part in it.
      dblHoursCost = dblHoursCost + IIf(chbIncludeMaintenance.Checked, CDbl(txtMaintenanceMonths.Text) * CDbl(txtMaintenanceRate.Text), 0)

      ' Example: 5 licenses at 120 each give 600.
      dblLicenseCost = CDbl(txtLicenseCount.Text) * CDbl(txtLicensePrice.Text)

      ' Type 0 is basic and 1 is optimized. Any other selection gives 2, which uses the tasks
      ' viewer.
      If rbBasicReport.Checked Then
        v_ReportType = 0
      Else
        If rbOptimizedReport.Checked Then
          v_ReportType = 1
        Else
          v_ReportType = 2
        End If
      End If

      ' The filter runs with AND only when that radio button is checked. Any other state gives OR.
      dtPackagesStat = objPackageProfiler.ReportOnPackagesProfiling(colSrcPackageStorageInfo, _
        htPackageToServer, htPackageToFolder, htCategoriesToPackagesDS, _
        CDbl(txtPackageCount.Text), dblHoursCost, dblLicenseCost, _
        IIf(rbPackageRuntimeFilterAND.Checked = True, PackageProfiler.enumFilterOperation.AND_, PackageProfiler.enumFilterOperation.OR_), _
        v_ReportType)

      ' A Nothing result leaves the viewers as they were. Finally still hides the progress panel.
      If dtPackagesStat Is Nothing Then
        Return
      End If

      objReportManager = New ReportManager(dtPackagesStat)

      rpvTasks.LocalReport.EnableHyperlinks = True
      rpvPackages.LocalReport.EnableHyperlinks = True
      rpvPackagesInfo.LocalReport.EnableHyperlinks = True

      ' Create rpt data
      dsPackagesInfo = New ReportDataSource
      dsPackages = New ReportDataSource

      dsPackagesInfo.Name = CStr(StringTable.DecodeText105())
      dsPackagesInfo.Value = bsPackagesInfo

      dsPackages.Name = CStr(StringTable.DecodeText106())
      dsPackages.Value = bsPackages

      ' Only one viewer is shown per run. Its data sources are cleared before the two sources are
      ' added, so repeated runs do not stack sources.
      If v_ReportType = 2 Then
        Call SetReportParameters()
        rpvTasks.LocalReport.DataSources.Clear()

        rpvTasks.Visible = True
        rpvPackages.Visible = False
        rpvPackagesInfo.Visible = False

        rpvTasks.LocalReport.ReportEmbeddedResource = Nothing
        rpvTasks.LocalReport.ReportEmbeddedResource = CStr(StringTable.DecodeText107())
        rpvTasks.LocalReport.DataSources.Add(dsPackagesInfo)
        rpvTasks.LocalReport.DataSources.Add(dsPackages)

      ElseIf v_ReportType = 1 Then
        Call SetFilterParameter(v_ReportType)
        rpvPackages.LocalReport.DataSources.Clear()

        rpvTasks.Visible = False
        rpvPackages.Visible = True
        rpvPackagesInfo.Visible = False

        rpvPackages.LocalReport.ReportEmbeddedResource = Nothing
        rpvPackages.LocalReport.ReportEmbeddedResource = CStr(StringTable.DecodeText108())
        rpvPackages.LocalReport.DataSources.Add(dsPackagesInfo)
        rpvPackages.LocalReport.DataSources.Add(dsPackages)

      ElseIf v_ReportType = 0 Then
        Call SetFilterParameter(v_ReportType)
        rpvPackagesInfo.LocalReport.DataSources.Clear()

        rpvTasks.Visible = False
        rpvPackages.Visible = False
        rpvPackagesInfo.Visible = True

        rpvPackagesInfo.LocalReport.ReportEmbeddedResource = Nothing
        rpvPackagesInfo.LocalReport.ReportEmbeddedResource = CStr(StringTable.DecodeText109())
        rpvPackagesInfo.LocalReport.DataSources.Add(dsPackagesInfo)
        rpvPackagesInfo.LocalReport.DataSources.Add(dsPackages)

      End If

      ' This assignment comes after the sources are attached. The refresh below then reads the new
      ' profiler objects.
      bsPackagesInfo.DataSource = objReportManager.GetProfilerObjects()

      ' Refresh errors are shown to the user and not rethrown, so the outer Finally still runs
      ' normally.
      Try
        If v_ReportType = 2 Then
          Call rpvTasks.RefreshReport()
        ElseIf v_ReportType = 1 Then
          Call rpvPackages.RefreshReport()
        ElseIf v_ReportType = 0 Then
          Call rpvPackagesInfo.RefreshReport()
        End If

      Catch ex As Exception
        MsgBox(ex.Message, MsgBoxStyle.OkOnly)
      End Try

    Catch ex As Exception
      Throw ex
    Finally
      CurrentAnalysisLabel.Visible = False
      wpnProcess.ProcessHidden = True
    End Try

  End Sub

  ''' <summary>
  ''' Sets only the two parameters the tasks report takes. They have the same names as the last two
  ''' set by SetFilterParameter. Any failure is ignored.
  ''' </summary>
  Private Sub SetReportParameters()
    Dim repPrms(1) As ReportParameter

    Try
      repPrms(0) = New ReportParameter
      With repPrms(0)
        .Name = CStr(StringTable.DecodeText102())
        .Values.Add(CStr(chbIncludeTasks.Checked))
      End With

      repPrms(1) = New ReportParameter
      With repPrms(1)
        .Name = CStr(StringTable.DecodeText103())
        .Values.Add(CurrencySymbol)
      End With

      rpvTasks.LocalReport.SetParameters(repPrms)

    Catch ex As Exception
    End Try
  End Sub

  Private Sub ApplyReportMode(ByVal idx As Integer)
    SetFilterParameter(idx)
  End Sub

  ''' <summary>
  ''' Builds nine parameters. Index 0 targets the basic viewer and any other value the optimized
  ''' one. If that fails, the same set is tried on the tasks viewer, and a second failure is
  ''' ignored.
  ''' </summary>
  Private Sub SetFilterParameter(ByVal idx As Integer)
    Dim repPrms(8) As ReportParameter
    Dim strListItem As String
    Dim strPackageList As String
    Dim sbuObject As String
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
        .Name = CStr(StringTable.DecodeText086())
      End With

      strListItem = ""
      ' Listed packages take precedence. Only when the list is empty is the text of the active
      ' search combo used.
      If Me.lstPackages.Items.Count > 0 Then
        For Each lviItem As ListViewItem In Me.lstPackages.Items
          strListItem += lviItem.Text + CStr(StringTable.DecodeText087())
        Next
      Else
        If Me.rbSQLPackageSearch.Checked Then
          strListItem = Me.cmbSQLPackageSearch.Text
        Else
          strListItem = Me.cmbPackageSearch.Text
        End If
      End If
      repPrms(0).Values.Add(strListItem)

      With repPrms(1)
        .Name = CStr(StringTable.DecodeText088())
        .Values.Add(CurrencySymbol & txtHourlyRate.Text)
      End With

      With repPrms(2)
        .Name = CStr(StringTable.DecodeText089())
        .Values.Add(cmbServer.Text)
      End With

      With repPrms(3)
        .Name = CStr(StringTable.DecodeText090())
        .Values.Add(cmbFTPServer.Text)
      End With

      With repPrms(4)
        .Name = CStr(StringTable.DecodeText091())

        strPackageList = ""
        ' Each row becomes column 3, column 1 and column 2, joined by separators and ending with
        ' the list separator.
        For Each drRow In htbPackagesInfo.Rows
          strPackageList = CStr(strPackageList & drRow(3) & StringTable.DecodeText092() & drRow(1) & StringTable.DecodeText093() & drRow(2) & StringTable.DecodeText087())
        Next

        .Values.Add(strPackageList)
      End With

      With repPrms(5)
        .Name = CStr(StringTable.DecodeText094())

        strListItem = ""
        For iIndex = 0 To lstFolders.Items.Count - 1
          If lstFolders.GetItemChecked(iIndex) Then
            ' The group-by choice only changes the prefix written before each checked folder.
            If rbGroupByDBServer.Checked Then
              strListItem = strListItem & CStr(StringTable.DecodeText095()) & DirectCast(lstFolders.Items(iIndex), ListItem).Text & CStr(StringTable.DecodeText087())
            Else
              strListItem = strListItem & CStr(StringTable.DecodeText096()) & DirectCast(lstFolders.Items(iIndex), ListItem).Text & CStr(StringTable.DecodeText087())
            End If
          End If
        Next

        .Values.Add(strListItem)
      End With

      With repPrms(6)
        .Name = CStr(StringTable.DecodeText097())

        sbuObject = ""
        ' Only checked filters add text, so with none checked the value is empty.
        If chbTaskNameFilter.Checked Then sbuObject = sbuObject & CStr(StringTable.DecodeText098()) & txtTaskNameFilter.Text & CStr(StringTable.DecodeText099())
        If chbTaskDescriptionFilter.Checked Then sbuObject = sbuObject & CStr(StringTable.DecodeText100()) & txtTaskDescriptionFilter.Text & CStr(StringTable.DecodeText099())
        If chbTaskTypeFilter.Checked Then sbuObject = sbuObject & CStr(StringTable.DecodeText101()) & txtTaskTypeFilter.Text & CStr(StringTable.DecodeText099())

        .Values.Add(sbuObject)
      End With

      With repPrms(7)
        .Name = CStr(StringTable.DecodeText102())
        .Values.Add(CStr(chbIncludeTasks.Checked))
      End With

      repPrms(8) = New ReportParameter
      With repPrms(8)
        .Name = CStr(StringTable.DecodeText103())
        .Values.Add(CurrencySymbol)
      End With

      If idx = 0 Then
        rpvPackagesInfo.LocalReport.SetParameters(repPrms)
      Else
        rpvPackages.LocalReport.SetParameters(repPrms)
      End If

    Catch ex As Exception
      Try
        rpvTasks.LocalReport.SetParameters(repPrms)
      Catch ex1 As Exception
      End Try
    End Try
  End Sub

#End Region

#Region "Events"

  Private Sub BackupEstimateClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
      ' The estimate backup file is always looked up in the application startup folder.
      Dim strFileName As String = Path.Combine(Application.StartupPath, FILE_TASK_ESTIMATE_BACKUP.ToString())
      ShowWSFile(Me, strFileName)

    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Critical)
    End Try
  End Sub

  Private Sub ImportFileClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
      ofdSettings.InitialDirectory = Application.StartupPath
      ofdSettings.FileName = CStr(StringTable.DecodeText082())
      If ofdSettings.ShowDialog() = Windows.Forms.DialogResult.OK Then LoadSettings(ofdSettings.FileName)

    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Critical)
    End Try
  End Sub

  Private Sub SaveSettingsClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
      sfdSettings.InitialDirectory = Application.StartupPath
      sfdSettings.FileName = CStr(StringTable.DecodeText082())
      If sfdSettings.ShowDialog() = Windows.Forms.DialogResult.OK Then
        ' An existing file is overwritten only after the user answers Yes. No leaves it untouched
        ' and shows nothing.
        If File.Exists(sfdSettings.FileName) Then
          If MsgBox(StringTable.DecodeText083(), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            SaveSettings(sfdSettings.FileName)
            MsgBox(CStr(StringTable.DecodeText084()) & sfdSettings.FileName & CStr(StringTable.DecodeText085()), MsgBoxStyle.Information)
          End If
        Else
          SaveSettings(sfdSettings.FileName)
          MsgBox(CStr(StringTable.DecodeText084()) & sfdSettings.FileName & CStr(StringTable.DecodeText085()), MsgBoxStyle.Information)
        End If
      End If

    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Critical)
    End Try
  End Sub

  Private Sub ResetSettingsClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
      ' The confirmation appears only if LoadSettings returns without throwing.
      LoadSettings("")
      MsgBox(StringTable.DecodeText081(), MsgBoxStyle.Information)

    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Critical)
    End Try
  End Sub

  ''' <summary>
  ''' The order of checks matters. Non-numeric text is caught first, so CDbl below only sees numeric
  ''' text. A value of zero or less is replaced with 0.01 and the event stays cancelled.
  ''' </summary>
  Private Sub ValidateOnClosing(ByVal sender As Object, ByVal e As CancelEventArgs)
    If Not (txtAnalysisHours.Text = "" OrElse IsNumeric(txtAnalysisHours.Text)) Then
      MsgBox(StringTable.DecodeText078(), MsgBoxStyle.Critical)
      e.Cancel = True
    ElseIf txtAnalysisHours.Text = "" Then
      MsgBox(StringTable.DecodeText079(), MsgBoxStyle.Critical)
      e.Cancel = True
    ElseIf CDbl(txtAnalysisHours.Text) <= 0 Then
      MsgBox(StringTable.DecodeText080(), MsgBoxStyle.Critical)
      e.Cancel = True
      txtAnalysisHours.Text = CStr(0.01)
    End If
  End Sub

  ''' <summary>
  ''' Only empty or non-numeric input is refused here, so zero or negative rates pass.
  ''' </summary>
  Private Sub ValidateOnClosingSecondary(ByVal sender As Object, ByVal e As CancelEventArgs)
    If Not (txtHourlyRate.Text = "" OrElse IsNumeric(txtHourlyRate.Text)) Then
      MsgBox(StringTable.DecodeText076(), MsgBoxStyle.Critical)
      e.Cancel = True
    ElseIf txtHourlyRate.Text = "" Then
      MsgBox(StringTable.DecodeText077(), MsgBoxStyle.Critical)
      e.Cancel = True
    End If
  End Sub

  Private Sub ValidateOnClosingTertiary(ByVal sender As Object, ByVal e As CancelEventArgs)
    If Not (txtPackageCount.Text = "" OrElse IsNumeric(txtPackageCount.Text)) Then
      MsgBox(StringTable.DecodeText073(), MsgBoxStyle.Critical)
      e.Cancel = True
    ElseIf txtPackageCount.Text = "" Then
      MsgBox(StringTable.DecodeText074(), MsgBoxStyle.Critical)
      e.Cancel = True
    ElseIf CDbl(txtPackageCount.Text) <= 0 Then
      MsgBox(StringTable.DecodeText075(), MsgBoxStyle.Critical)
      e.Cancel = True
      txtPackageCount.Text = CStr(0.01)
    End If
  End Sub

  ''' <summary>
  ''' As with the hourly rate, there is no lower bound, so 0 is accepted.
  ''' </summary>
  Private Sub ValidateOnClosingQuaternary(ByVal sender As Object, ByVal e As CancelEventArgs)
    If Not (txtDesignHours.Text = "" OrElse IsNumeric(txtDesignHours.Text)) Then
      MsgBox(StringTable.DecodeText071(), MsgBoxStyle.Critical)
      e.Cancel = True
    ElseIf txtDesignHours.Text = "" Then
      MsgBox(StringTable.DecodeText072(), MsgBoxStyle.Critical)
      e.Cancel = True
    End If
  End Sub

  Private Sub ValidateOnClosingFinal(ByVal sender As Object, ByVal e As CancelEventArgs)
    If Not (txtTestingHours.Text = "" OrElse IsNumeric(txtTestingHours.Text)) Then
      MsgBox(StringTable.DecodeText069(), MsgBoxStyle.Critical)
      e.Cancel = True
    ElseIf txtTestingHours.Text = "" Then
      MsgBox(StringTable.DecodeText070(), MsgBoxStyle.Critical)
      e.Cancel = True
    End If
  End Sub

#End Region

End Class
