' Drives the main form's estimate grid, its detail-level checklist, the list of source connections
' and the discovery of network SQL Server instances, and routes profiler and updater events to the
' wizard panel and a log file. LoadSettings raises _isLoading around LoadEstimate and
' ConfigureGridColumns so grid validation stays quiet while the table is rebound. Each finished
' cell edit then runs RecalculateEstimates, which reads the six parameter text boxes back as
' numbers and passes them, with _taskEstimateTable, to CalculateProfile. Connections are added
' through AddConnection, which rejects duplicates via ContainsServerEntry and keeps each
' ConnectionInfo in its list item's Tag.
Imports System.ComponentModel
Imports App.Resources
Imports ZENMEFEN.Common

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Setting e.Cancel keeps focus in the box until it holds a non-empty numeric value. The first
    ''' branch catches non-empty text that is not numeric and the second catches empty text, each
    ''' with its own message.
    ''' </summary>
    Private Sub ValidateNumericInput(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtMaxPropertyLength.Validating

        If Not (txtMaxPropertyLength.Text = "" OrElse IsNumeric(txtMaxPropertyLength.Text)) Then
            MsgBox(StringTable.DecodeText067(), MsgBoxStyle.Critical)
            e.Cancel = True
        ElseIf txtMaxPropertyLength.Text = "" Then
            MsgBox(StringTable.DecodeText068(), MsgBoxStyle.Critical)
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Seeds six parameters with defaults (50, 2, 1, 0.5, 0.25, 0.25) before the first
    ''' ReloadTaskData call and shows their values afterwards, so these numbers appear if the call
    ''' leaves them unchanged. A second call with True and two column names builds the summary rows
    ''' for the checklist. Any exception is shown, not rethrown, so LoadSettings still goes on to
    ''' configure the grid.
    ''' </summary>
    Private Sub LoadEstimate(Optional ByVal sEstimateFile As String = "")
        Dim dtSummary As DataTable
        Dim dParam1, dParam2, dParam3, dParam4, dParam5, dParam6 As Double
        Dim sError As String
        Try
            sError = ""
            dParam1 = 50
            dParam2 = 2
            dParam3 = 1
            dParam4 = 0.5
            dParam5 = 0.25
            dParam6 = 0.25
            _taskEstimateTable = ReloadTaskData(sEstimateFile, False, sError, dParam1, dParam2, dParam3, dParam4, dParam5, dParam6)
            ' The zeros stand in for the parameters, which this summary call does not use. sError
            ' is shared with the first call and is shown once after both calls.
            dtSummary = ReloadTaskData(sEstimateFile, True, sError, 0, 0, 0, 0, 0, 0, StringTable.DecodeText065(), StringTable.DecodeText066())

            ' Parameter order here must match the argument order in RecalculateEstimates: 1 to
            ' txtMaxRows, 2 to txtInputFolder, 3 to txtOutputFolder, 4 to
            ' txtMaxConnectionStringLength, 5 to txtMaxPropertyLength and 6 to txtMaxBarLength.
            ' Rounding to two places means 0.256 shows as "0.26", and that rounded value is what
            ' the next recalculation reads.
            txtMaxRows.Text = CStr(Math.Round(dParam1, 2))
            txtInputFolder.Text = CStr(Math.Round(dParam2, 2))
            txtOutputFolder.Text = CStr(Math.Round(dParam3, 2))
            txtMaxBarLength.Text = CStr(Math.Round(dParam6, 2))
            txtMaxConnectionStringLength.Text = CStr(Math.Round(dParam4, 2))
            txtMaxPropertyLength.Text = CStr(Math.Round(dParam5, 2))

            If sError <> "" Then
                MsgBox(sError, MsgBoxStyle.Critical)
            End If

            ' Each summary row becomes a ListItem of text and value, added already checked by the
            ' True argument.
            chklstDetailLevel.Items.Clear()
            For Each drRow As DataRow In dtSummary.Rows
                chklstDetailLevel.Items.Add(New ListItem( _
                                      CStr(drRow(StringTable.DecodeText065())), _
                                      drRow(StringTable.DecodeText066())), True)
            Next

            ' Binding must happen before ConfigureGridColumns, which indexes the columns and rows
            ' this table creates.
            lstSelectedItems.DataSource = _taskEstimateTable
            Me.Refresh()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' The Finally clears _isLoading even when loading throws, so later edits are validated again.
    ''' </summary>
    Private Sub LoadSettings(ByVal sFile As String)
        'load the estimate file, or the default estimate when sFile is empty
        _isLoading = True
        Try
            LoadEstimate(sFile)
            ConfigureGridColumns()
        Finally
            _isLoading = False
        End Try
    End Sub

    ''' <summary>
    ''' CDbl throws on empty or non-numeric text. OnCellEndEdit, the caller in this file, catches
    ''' that and shows the message, so nothing is recalculated in that case.
    ''' </summary>
    Private Sub RecalculateEstimates(Optional ByVal sEstimateFile As String = "")
        CalculateProfile(_taskEstimateTable, sEstimateFile, _
                         CDbl(txtMaxRows.Text), _
                         CDbl(txtInputFolder.Text), _
                         CDbl(txtOutputFolder.Text), _
                         CDbl(txtMaxConnectionStringLength.Text), _
                         CDbl(txtMaxPropertyLength.Text), _
                         CDbl(txtMaxBarLength.Text))
    End Sub

    ''' <summary>
    ''' Recalculates the whole table after every committed cell edit, not only the row that changed.
    ''' </summary>
    Private Sub OnCellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles lstSelectedItems.CellEndEdit
        Try
            RecalculateEstimates()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Only columns 1 and 2 are checked, and they must hold non-empty numeric text. The empty first
    ''' branch accepts such values. Setting e.Cancel keeps the cell in edit mode. The whole check is
    ''' skipped while _isLoading is set.
    ''' </summary>
    Private Sub OnCellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles lstSelectedItems.CellValidating

        If Not _isLoading Then
            Try
                If (e.ColumnIndex = 1 Or e.ColumnIndex = 2) AndAlso CStr(e.FormattedValue) <> "" AndAlso IsNumeric(e.FormattedValue) Then
                ElseIf e.ColumnIndex = 1 Or e.ColumnIndex = 2 Then
                    MsgBox(StringTable.DecodeText064(), MsgBoxStyle.Critical)
                    My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Exclamation)
                    e.Cancel = True
                    Return
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' DoEvents handles pending window messages so the new label text is drawn while profiling is
    ''' still going on.
    ''' </summary>
    Private Sub OnProfilerMessage(ByVal sender As Object, ByVal sMessage As String) Handles oProfiler.Message
        Try
            panelWizard.ProcessLabel.Text = sMessage
            Application.DoEvents()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub OnProfilerCompleted(ByVal sender As Object) Handles oProfiler.Completed
        Try
            panelWizard.ProgressBar.Visible = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub OnProfilerProgressChanged(ByVal sender As Object, ByVal iValue As Integer) Handles oProfiler.ProgressChanged
        Try
            ' A value above the Maximum set in OnProfilerProgressStarted makes the ProgressBar
            ' throw, and the message box reports it.
            panelWizard.ProgressBar.Value = iValue
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the bar and resets it to 0 before setting the new Maximum, so each run starts from
    ''' empty.
    ''' </summary>
    Private Sub OnProfilerProgressStarted(ByVal sender As Object, ByVal iMaximum As Integer) Handles oProfiler.ProgressStarted
        Try
            panelWizard.ProgressBar.Visible = True
            panelWizard.ProgressBar.Value = 0
            panelWizard.ProgressBar.Maximum = iMaximum
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Repaints the whole form. Any exception is ignored so a mouse click never shows an error.
    ''' </summary>
    Private Sub OnCellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles lstSelectedItems.CellMouseDown
        Try
            Me.Refresh()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnColumnWidthChanged(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs) Handles lstSelectedItems.ColumnWidthChanged
        Try
            Me.Refresh()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Expects a bound table with at least five columns. Columns 3 and 4 are hidden, and column 3
    ''' holds the migrate option that colours each row. Column 0 is read-only for the whole column,
    ''' while column 1 keeps its column-level editability.
    ''' </summary>
    Private Sub ConfigureGridColumns()
        lstSelectedItems.RowHeadersVisible = False
        lstSelectedItems.Columns(4).Visible = False
        lstSelectedItems.Columns(3).Visible = False
        lstSelectedItems.Columns(0).ReadOnly = True
        lstSelectedItems.Columns(0).Width = 190
        lstSelectedItems.Columns(1).Width = 60
        lstSelectedItems.Columns(2).Width = 80
        lstSelectedItems.Columns(0).HeaderText = StringTable.DecodeText061()
        lstSelectedItems.Columns(1).HeaderText = StringTable.DecodeText062()
        lstSelectedItems.Columns(2).HeaderText = StringTable.DecodeText063()

        Dim cellName, cellValue As DataGridViewCell
        For iRow As Integer = 0 To lstSelectedItems.RowCount - 1
            cellName = lstSelectedItems(0, iRow)
            cellValue = lstSelectedItems(2, iRow)
            ' The cell text is converted to enumMigrateOption. A value that matches none of the
            ' three cases leaves the row's cells with their default colour and read-only setting.
            Select Case CType(CStr(lstSelectedItems(3, iRow).Value), WrapperGlobalDef.enumMigrateOption)
                ' Automatic rows lock both the name and value cells. SemiAutomatic and Manual rows
                ' leave the value cell editable and differ only in colour.
                Case WrapperGlobalDef.enumMigrateOption.Automatic
                    cellName.ReadOnly = True
                    cellName.Style.BackColor = Color.PaleGreen
                    cellValue.ReadOnly = True
                    cellValue.Style.BackColor = Color.PaleGreen
                Case WrapperGlobalDef.enumMigrateOption.SemiAutomatic
                    cellName.ReadOnly = True
                    cellName.Style.BackColor = Color.Gold
                    cellValue.ReadOnly = False
                    cellValue.Style.BackColor = Color.Gold
                Case WrapperGlobalDef.enumMigrateOption.Manual
                    cellName.ReadOnly = True
                    cellName.Style.BackColor = Color.Tomato
                    cellValue.ReadOnly = False
                    cellValue.Style.BackColor = Color.Tomato
            End Select
            ' Clears the selection that the grid places on its first cell, so no row looks
            ' selected after loading.
            If iRow = 0 Then cellName.Selected = False
        Next
    End Sub

    ''' <summary>
    ''' Checks each checklist item whose upper-cased text contains any of six tokens and unchecks
    ''' every other item. The six branches all do the same thing, so one match is enough. Items are
    ''' addressed by their text, not by their index.
    ''' </summary>
    Private Sub CategorizeItems(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemovePackage.Click
        Dim iIndex As Integer
        Dim sText As String
        Try
            For iIndex = 0 To chklstDetailLevel.Items.Count - 1
                sText = CType(chklstDetailLevel.Items(iIndex), ListItem).Text
                If sText.ToUpper.IndexOf(StringTable.DecodeText055()) >= 0 Then
                    chklstDetailLevel.SetItemChecked(sText, True)
                ElseIf sText.ToUpper.IndexOf(StringTable.DecodeText056()) >= 0 Then
                    chklstDetailLevel.SetItemChecked(sText, True)
                ElseIf sText.ToUpper.IndexOf(StringTable.DecodeText057()) >= 0 Then
                    chklstDetailLevel.SetItemChecked(sText, True)
                ElseIf sText.ToUpper.IndexOf(StringTable.DecodeText058()) >= 0 Then
                    chklstDetailLevel.SetItemChecked(sText, True)
                ElseIf sText.ToUpper.IndexOf(StringTable.DecodeText059()) >= 0 Then
                    chklstDetailLevel.SetItemChecked(sText, True)
                ElseIf sText.ToUpper.IndexOf(StringTable.DecodeText060()) >= 0 Then
                    chklstDetailLevel.SetItemChecked(sText, True)
                Else
                    chklstDetailLevel.SetItemChecked(sText, False)
                End If
            Next
        Catch ex As Exception
            ShowErrorMessage(ex.Message, True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Inverts the check state of every item. The checked texts are copied first because
    ''' CheckedItems changes as items are checked. For example, with A checked and B unchecked,
    ''' everything is checked and then A is unchecked again, leaving only B checked.
    ''' </summary>
    Private Sub InvertCheckedItems(ByVal sender As Object, ByVal e As EventArgs) Handles btnEnqueuePackage.Click
        Dim colChecked As Collection
        Dim oItem As Object
        Try
            colChecked = New Collection
            For Each oItem In chklstDetailLevel.CheckedItems
                colChecked.Add(oItem.ToString())
            Next

            chklstDetailLevel.SetAllItemsChecked(True)

            For Each oItem In colChecked
                chklstDetailLevel.SetItemChecked(oItem.ToString(), False)
            Next
        Catch ex As Exception
            ShowErrorMessage(ex.Message, True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Passes the running assembly's four version parts and the update location so the updater can
    ''' compare them against what it finds there.
    ''' </summary>
    Private Sub CheckForUpdates(ByVal bSilent As Boolean)
        Dim iMajor As Integer = My.Application.Info.Version.Major
        Dim iMinor As Integer = My.Application.Info.Version.Minor
        Dim iBuild As Integer = My.Application.Info.Version.Build
        Dim iRevision As Integer = My.Application.Info.Version.Revision
        oUpdater.CheckForUpdates(iMajor, iMinor, iBuild, iRevision, GetUpdateLocation(), bSilent, False, Nothing)
    End Sub

    ''' <summary>
    ''' The three parts are joined with no separator added, so any separator the location needs must
    ''' already be part of them.
    ''' </summary>
    Private Function GetUpdateLocation() As String
        Return _updateLocation & _databaseName & StringTable.DecodeText054()
    End Function

    ''' <summary>
    ''' Closing the form lets the updater's installer run once the program exits.
    ''' </summary>
    Private Sub OnExitToInstall(ByVal sender As Object) Handles oUpdater.ExitToInstall
        Try
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Errors from both the profiler and the updater are logged with the error prefix and a
    ''' timestamp.
    ''' </summary>
    Private Sub LogError(ByVal sender As Object, ByVal sMessage As String) Handles oProfiler.Error, oUpdater.Error
        LogEvent(sMessage, True, True)
    End Sub

    Private Sub LogInformation(ByVal sender As Object, ByVal sMessage As String) Handles oProfiler.Information
        LogEvent(sMessage, False, True)
    End Sub

    ''' <summary>
    ''' Process.Start opens the target with the shell's default handler. Any failure is ignored.
    ''' </summary>
    Private Sub OpenHelpLink2(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles linkOpenSnapshot.LinkClicked
        Try
            Process.Start(StringTable.DecodeText053())
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnAdvancedLinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles linkSelectFolderSource.LinkClicked
        Try
            Me.AdvancedMode = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows the message with or without a title and, by default, logs it as an error. Exceptions
    ''' are swallowed because this method is itself called from Catch blocks.
    ''' </summary>
    Public Sub ShowErrorMessage(ByVal sMsg As String, _
                            Optional ByVal bLogToFile As Boolean = True, _
                            Optional ByVal sTitle As String = "")
        Try

            If String.IsNullOrEmpty(sTitle) Then
                MsgBox(sMsg, MsgBoxStyle.Critical)
            Else
                MsgBox(sMsg, MsgBoxStyle.Critical, sTitle)
            End If


            If bLogToFile Then
                LogEvent(sMsg, True)
            End If


        Catch ex As Exception
        End Try
    End Sub

    Public Sub LogEvent(ByVal sMsg As String, Optional ByVal bError As Boolean = False, Optional ByVal bAddTimeStamp As Boolean = True)
        ' One line per call in DTSPackageProfiler.log beside the program; a failure to write is ignored.
        Try
            ' The ERROR prefix is added first and the timestamp goes in front of it, giving lines
            ' of the form "yyyy-MM-dd HH:mm:ss ERROR: message" in 24-hour time.
            Dim sLine As String = If(bError, "ERROR: ", "") & sMsg
            If bAddTimeStamp Then sLine = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & sLine
            IO.File.AppendAllText(IO.Path.Combine(Application.StartupPath, "DTSPackageProfiler.log"), sLine & Environment.NewLine)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only for an existing directory. A path that names a file, or one that makes the
    ''' check throw, gives False.
    ''' </summary>
    Private Function IsValidPath(ByVal sPath As String) As Boolean
        Dim bExists As Boolean
        Try
            bExists = IO.Directory.Exists(sPath)
        Catch ex As Exception
            bExists = False
        End Try
        Return bExists
    End Function

    ''' <summary>
    ''' Returns True only when a new item was added to lv. Every other path leaves the function's
    ''' default False. File sources must be existing directories. Server sources are optionally
    ''' tested first, and a failed test is reported even when bShowMessage is False, as is a Nothing
    ''' connection. Duplicates are rejected by ContainsServerEntry.
    ''' </summary>
    Private Function AddConnection(ByVal oConnection As ConnectionInfo, _
                                   Optional ByVal bShowMessage As Boolean = True, _
                                   Optional ByVal bTestConnection As Boolean = True) As Boolean
        Dim oItem As ListViewItem
        Dim sError As String

        If oConnection Is Nothing Then
            ShowErrorMessage(StringTable.DecodeText047(), True, "")
        ElseIf oConnection.IsFileConnection Then
            If Not IsValidPath(oConnection.DataSource) Then
                If bShowMessage Then ShowErrorMessage(StringTable.DecodeText048(), True, "")
            ElseIf ContainsServerEntry(lv, oConnection.DataSource) Then
                If bShowMessage Then ShowErrorMessage(StringTable.DecodeText049(), True, "")
            Else
                ' File items get an empty second column. Tag keeps the ConnectionInfo for later
                ' use of the entry.
                oItem = New ListViewItem(oConnection.DataSource, StringTable.DecodeText050())
                oItem.SubItems.Add("")
                oItem.Tag = oConnection
                lv.Items.Add(oItem)
                AddConnection = True
            End If
        Else
            sError = ""
            If bTestConnection Then
                If Not oConnection.TestConnection(sError) Then
                    ShowErrorMessage(StringTable.DecodeText051() & oConnection.DataSource & StringTable.DecodeText052() & sError, True, "")
                    Exit Function
                End If
            End If

            If ContainsServerEntry(lv, oConnection.DataSource) Then
                If bShowMessage Then ShowErrorMessage(StringTable.DecodeText049(), True, "")
            Else
                oItem = New ListViewItem(oConnection.DataSource, StringTable.DecodeText037())
                ' The user name column stays blank for Windows authentication, so only SQL logins
                ' show a name.
                If oConnection.UseWindowsAuthentication Then
                    oItem.SubItems.Add("")
                Else
                    oItem.SubItems.Add(oConnection.UserName)
                End If
                oItem.Tag = oConnection
                lv.Items.Add(oItem)
                AddConnection = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Builds a file or server ConnectionInfo from the form's fields, depending on the radio
    ''' button, and adds it with messages and a connection test. The wait dialog is hidden in
    ''' Finally whatever the outcome.
    ''' </summary>
    Private Sub AddConnectionClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelectSnapshot.Click
        Dim frmWaitDialog As frmWait = Nothing
        Try
            frmWaitDialog = frmWait.ShowWait(StringTable.DecodeText046(), Me, False)
            If rbFileSource.Checked Then
                Dim oConnection As New ConnectionInfo
                oConnection.IsFileConnection = True
                oConnection.DataSource = txtAuditCommand.Text
                AddConnection(oConnection, True, True)
            Else
                Dim oConnection As New ConnectionInfo(txtProfilerCommand.Text, txtLogFile.Text, txtOutputCommand.Text, cbLogToFile.Checked, "")
                oConnection.IsFileConnection = False
                AddConnection(oConnection, True, True)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message, True, "")
        Finally
            frmWaitDialog.Hide()
        End Try
    End Sub

    ''' <summary>
    ''' Compares trimmed, lower-case names. Four alias spellings are mapped to one common form on
    ''' both sides, so different aliases of the same name count as a duplicate. For example, "
    ''' ServerA " matches "servera".
    ''' </summary>
    Private Function ContainsServerEntry(ByVal lvList As ListView, ByVal sServer As String) As Boolean
        Dim sName As String = sServer.ToLower.Trim
        Dim sItemName As String

        If sName = StringTable.DecodeText042() Or sName = StringTable.DecodeText043() Or sName = StringTable.DecodeText044() Or sName = StringTable.DecodeText045() Then
            sName = StringTable.DecodeText043()
        Else
            sName = sServer.ToLower.Trim
        End If

        For Each oItem As ListViewItem In lvList.Items
            sItemName = oItem.Text.ToLower.Trim
            If sItemName = StringTable.DecodeText042() Or sItemName = StringTable.DecodeText043() Or sItemName = StringTable.DecodeText044() Or sItemName = StringTable.DecodeText045() Then
                sItemName = StringTable.DecodeText043()
            End If
            If sName = sItemName Then Return True
        Next

        Return False
    End Function

    Private Sub RemoveSelectedItems(ByVal sender As Object, ByVal e As EventArgs) Handles btnLoadSnapshot.Click
        Dim iIndex As Integer
        Try
            If lv.SelectedItems.Count > 0 Then
                ' Removes selected items from last to first, because each removal shrinks
                ' SelectedItems and a forward loop would skip entries.
                For iIndex = lv.SelectedItems.Count - 1 To 0 Step -1
                    lv.Items.Remove(lv.SelectedItems(iIndex))
                Next
            Else
                MsgBox(StringTable.DecodeText041(), MsgBoxStyle.Critical)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message, True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Fills lvTaskSelect with every SQL Server instance found on the network. When
    ''' cbLoadSaveSnapshotList is checked, it then asks each server for its DTS package count,
    ''' reusing one ConnectionInfo whose DataSource is switched for each server. A cancel in the
    ''' wait dialog skips the remaining counts but still advances the progress bar.
    ''' </summary>
    Private Sub DiscoverSqlServers(ByVal sender As Object, ByVal e As EventArgs) Handles btnLoadHistory.Click
        Dim frmWaitDialog As frmWait = Nothing
        Try
            Dim oItem As ListViewItem
            Dim colServers As System.Collections.ObjectModel.Collection(Of SqlServerInfo)
            Dim oConnection As ConnectionInfo
            Dim oServer As SqlServerInfo

            lvTaskSelect.Items.Clear()
            lblStepOptionalStep4.Visible = False
            frmWaitDialog = frmWait.ShowWait(StringTable.DecodeText036(), Nothing, True)
            colServers = DatabaseHelper.GetSQLInstanceOnNetwork()
            ' Maximum equals the server count and the second loop adds one step per listed item,
            ' so the bar ends exactly full.
            frmWaitDialog.ProgressBar.Maximum = colServers.Count
            frmWaitDialog.ProgressBar.Value = 0

            For Each oServer In colServers
                oItem = New ListViewItem(oServer.FullInstanceName, StringTable.DecodeText037())
                ' Adds the friendly version as a sub-item through a method called by name. The
                ' next line adds a placeholder sub-item that the counting loop may later replace.
                CallByName(oItem.SubItems, StringTable.DecodeText038(), CallType.Method, oServer.FriendlyVersion)
                oItem.SubItems.Add(StringTable.DecodeText039())
                oItem.SubItems.Add(oServer.IsClustered)
                oItem.Tag = oServer
                lvTaskSelect.Items.Add(oItem)
                ShowStatusMessage(oServer.FullInstanceName)
            Next

            My.Application.DoEvents()

            ' When cbLogToFile is checked, the second and third constructor arguments are blank.
            ' Otherwise they come from txtLogFile and txtOutputCommand, the same fields
            ' AddConnectionClick uses.
            If cbLogToFile.Checked Then
                oConnection = New ConnectionInfo("", "", "", cbLogToFile.Checked, "")
            Else
                oConnection = New ConnectionInfo("", txtLogFile.Text, txtOutputCommand.Text, cbLogToFile.Checked, "")
            End If

            For Each oItem In lvTaskSelect.Items
                If Not frmWaitDialog.CancelRequested AndAlso cbLoadSaveSnapshotList.Checked Then
                    oServer = CType(oItem.Tag, SqlServerInfo)
                    oConnection.DataSource = oServer.FullInstanceName
                    frmWaitDialog.SetMessage(StringTable.DecodeText040() & oServer.FullInstanceName, True)
                    ' Sub-item 2 is overwritten with the package count. Index 0 is the instance
                    ' name itself.
                    oItem.SubItems(2).Text = DatabaseHelper.GetDtsPackageCount(oServer, oConnection)
                    My.Application.DoEvents()
                End If

                ' The step has its own Try so that a progress error cannot end the loop over the
                ' remaining servers.
                Try
                    frmWaitDialog.ProgressBar.Value = frmWaitDialog.ProgressBar.Value + 1
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
            ShowErrorMessage(ex.Message, True, "")
        Finally
            frmWaitDialog.Hide()
        End Try

        frmWaitDialog.Hide()
    End Sub

End Class
