Imports App.Resources
Imports ZENMEFEN.Common
Imports ZENMEFEN.Common.WrapperGlobalDef
Imports ZENMEFEN.Controls

Partial Public Class frmMain
	Inherits Form

#Region " wizard controls:  code "

	Private Sub LayoutPanels()
		'update wizard panel sizes and locations
		Dim iTop As Integer

		Try

			iTop = Me.panelTop.Top + Me.panelTop.Height
			For Each w As WizardPanel In Me.panelWizard.WizardPanels

				w.Parent = Me

				' Title panels start below panelTop and end at the button panel. Other panels fill
				' from the top down to the button panel.
				If w.Style = enumWizardPanelType.STYLE_TITLE Then
					'title panel (wizard step panel)
					w.Location = New Point(0, iTop)
					w.Size = New Size(Me.Width, Me.panelWizard.Top - iTop)
				Else
					w.Location = New Point(0, 0)
					w.Size = New Size(Me.Width, Me.panelWizard.Top)
				End If

				w.Anchor = (System.Windows.Forms.AnchorStyles.Top Or _
					System.Windows.Forms.AnchorStyles.Bottom Or _
					System.Windows.Forms.AnchorStyles.Left Or _
					System.Windows.Forms.AnchorStyles.Right)
			Next

		Catch ex As System.Exception

			Throw ex

		End Try

	End Sub

	Private Sub ApplyPageState(ByVal iWizStep As Integer)
		'set wizard title and description for the wizard step number (zero-based)

		Try

			Try
				' Restoring from SqlSelected leaves exactly one of the two options checked.
				' The inner Try lets the header text still update if this fails.
				If iWizStep = enumWizardPages.WP_SELECT_SOURCE_TARGET Then
					If Not Me.rbFileSource.Checked And Not Me.rbOutputFile.Checked Then
						'might not have been set
						Me.rbOutputFile.Checked = My.Settings.SqlSelected
						Me.rbFileSource.Checked = Not My.Settings.SqlSelected
					End If
				End If

			Catch ex As System.Exception

				MsgBox(ex.Message)

			End Try

			If iWizStep = enumWizardPages.WP_SELECT_SELECT_PKG Then
				' On step 1, Next is available only while at least one package is checked,
				' matching OnPackageChecked.
				Me.panelSelectTask.HasNextButton = (Me.lstItems.CheckedItems.Count > 0)
				Me.ResetPageIndex(-1)
			End If

			' iWizStep indexes WizardPanels directly; an out-of-range step throws and is shown as
			' a critical message.
			Me.lblStep2.Text = Me.panelWizard.WizardPanels(iWizStep).HeaderText
			Me.lblStep1.Text = Me.panelWizard.WizardPanels(iWizStep).SubHeaderText

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub OnBrowseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseFile.Click
		'browse for folder

		Try
			' The dialog is preselected only with a folder that exists.
			If IO.Directory.Exists(Me.txtAuditCommand.Text) Then Me.folderBrowserDialog.SelectedPath = Me.txtAuditCommand.Text

			If Me.folderBrowserDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then Me.txtAuditCommand.Text = Me.folderBrowserDialog.SelectedPath

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub OnWizardCancelClick() Handles panelWizard.CancelClick

		Try
			Me.Close()

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub OnWizardFinishClick() Handles panelWizard.FinishClick

		Try
			Me.Close()

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub GoToStartPage()
		'go to first wizard panel

		Try
			Me.panelWizard.SelectedPanelIndex = enumWizardPages.WP_SELECT_SOURCE_TARGET

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub HideProcessPanel()
		Me.OnLoadingFinish()
	End Sub

#End Region

#Region " Wizard:  'RETRIEVE' tab "

	Private Function CollectConnections() As Boolean
		'return true if connections retrieved, else false

		Dim bHasFileConnection As Boolean
		Dim custom_connections As New System.Collections.ObjectModel.Collection(Of ConnectionInfo)
		Dim custom_connection As New ConnectionInfo

		Try
			' Settings are saved before any validation, so option choices persist even when
			' retrieval fails below.
			My.Settings.Save()

			' Entries in lv take precedence. When there are any, the form fields
			' and the output folder check are skipped entirely.
			If Not (Me.lv.Items.Count > 0) Then

				If Not IO.Directory.Exists(Me.txtAuditCommand.Text) Then
					MsgBox(StringTable.DecodeText125() & Me.txtAuditCommand.Text & StringTable.DecodeText126(), MsgBoxStyle.Critical)
					Return False
				End If

				If Me.rbFileSource.Checked Then
					'file connection
					Me.panelWizard.ShowProcessPanel(False, 0, StringTable.DecodeText127() & Me.txtAuditCommand.Text & StringTable.DecodeText128())

					custom_connection.IsFileConnection = True
					custom_connection.DataSource = Me.txtAuditCommand.Text

				Else
					'server connection
					If Trim(Me.txtProfilerCommand.Text) = "" Then
						MsgBox(StringTable.DecodeText129(), MsgBoxStyle.Critical)
						Return False
					End If

					Me.panelWizard.ShowProcessPanel(False, 0, StringTable.DecodeText127() & Me.txtProfilerCommand.Text & StringTable.DecodeText128())

					custom_connection.IsFileConnection = False
					custom_connection.DataSource = Me.txtProfilerCommand.Text
					custom_connection.UserName = Me.txtLogFile.Text
					custom_connection.Password = Me.txtOutputCommand.Text
					custom_connection.UseWindowsAuthentication = Me.cbLogToFile.Checked

				End If

				custom_connections.Add(custom_connection)

			Else
				' grab from listview
				For Each pr As System.Windows.Forms.ListViewItem In Me.lv.Items
					custom_connections.Add(CType(pr.Tag, ConnectionInfo))
				Next pr

			End If

			' get packages for each connection ...
			Dim dtPackages As System.Data.DataTable = Nothing

			Dim ix As Integer = 0

			'determine if any are local files
			For Each custom_connection In custom_connections

				If custom_connection.IsFileConnection Then

					bHasFileConnection = True
					Exit For

				End If

			Next custom_connection

			' If any connection is a file connection, the job detail control is initialized;
			' otherwise it is only toggled.
			If bHasFileConnection Then
				Me.lstItems.ShowHideJobDetail(False, True)
			Else
				Me.lstItems.ShowHideMigrationDetail(False, True)
			End If

			For Each custom_connection In custom_connections

				ix += 1
				Me.panelWizard.ShowProcessPanel(False, 0, StringTable.DecodeText127() & custom_connection.DataSource & StringTable.DecodeText128())

				If custom_connection.IsFileConnection Then

					' Only the first connection (ix = 1) passes True for this flag; every later
					' one passes False.
					Me.lstItems.SearchItems.AddFromFile(custom_connection.DataSource, StringTable.DecodeText130(), False, _
						CBool(IIf(ix > 1, False, True)), True, StringTable.DecodeText131(), True, Nothing, False, custom_connection)

				Else

					' The job-detail list is loaded from the server fields on the form, not from
					' custom_connection, and only while pnlJobDetail is visible. With several
					' server connections, each pass overwrites dtPackages, so only the last load
					' is kept. Otherwise dtPackages stays Nothing.
					If Me.lstItems.IsJobDetailVisible Then
						Dim ci As New ConnectionInfo(Me.txtProfilerCommand.Text, Me.txtLogFile.Text, Me.txtOutputCommand.Text, Me.cbLogToFile.Checked, "")
						dtPackages = ci.LoadLastExecutedPackageList()
					End If

					Me.lstItems.SearchItems.AddFromServer(CBool(IIf(ix > 1, False, True)), custom_connection, True, Me._packageGuids)

				End If

			Next custom_connection

			' For example, two listview connections give ix = 2 and turn multi-location on; a
			' single form connection leaves it off.
			If ix > 1 Then
				Me.lstItems.SupportMultiLocation = True
			Else
				Me.lstItems.SupportMultiLocation = False
			End If

			' The GUID list is passed only when no connection is a file connection.
			If bHasFileConnection Then
				Me.lstItems.RefreshListItems(True, dtPackages, Nothing, Nothing, False)
			Else
				Me.lstItems.RefreshListItems(True, dtPackages, Me._packageGuids, Nothing, False)
			End If

			' Earlier selections are re-checked here, which must happen after every source has
			' added its items.
			Me.RestoreCheckedPackages()

			Return True

		Catch ex As System.Exception

			Me.ShowErrorMessage(StringTable.DecodeText132() & custom_connection.DataSource & StringTable.DecodeText133() & ex.Message, True, "")
			Return False

		Finally

			' This runs on every exit, including the validation returns, so the process panel
			' never stays up.
			Me.panelWizard.ProcessPanelHidden = True

		End Try

	End Function

	Private Sub ShowDataTable(ByVal dt As System.Data.DataTable) Handles lstItems.RequestMigrationDetail
		'retrieve datatable into listview

		Try

			Me.lstItems.RefreshListItems(False, Nothing, Me._packageGuids, dt, True)

		Catch ex As System.Exception

			Me.ShowErrorMessage(ex.Message, True, "")

		End Try

	End Sub

	Private Sub LoadConnectionTable(ByVal dt As System.Data.DataTable) Handles lstItems.RequestJobDetail
		'retrieve last executed packages of the entered connection into listview

		Try

			Dim oConnection As New ConnectionInfo(Me.txtProfilerCommand.Text, Me.txtLogFile.Text, Me.txtOutputCommand.Text, Me.cbLogToFile.Checked, "")

			' Whatever table was passed in is replaced by the freshly loaded list.
			dt = oConnection.LoadLastExecutedPackageList()

			Me.lstItems.RefreshListItems(False, dt, Me._packageGuids, Nothing, True)

		Catch ex As System.Exception

			Me.ShowErrorMessage(ex.Message, True, "")

		End Try

	End Sub

	Private Sub ApplyProfileMode()
		'go to profile panel

		Try
			' The jump to panel 2 happens only in profile mode.
			If Me._wizardMode = frmMain.enumWizardMode.MODE_PROFILE Then Me.panelWizard.SelectedPanelIndex = enumWizardPages.WP_PROFILE_ESTIMATE

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub OnOptionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbFileSource.CheckedChanged

		Try

			Me.EnableSourceFields()

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub OnSqlServerOptionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbOutputFile.CheckedChanged

		Try

			Me.EnableSourceFields()

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub EnableSourceFields()
		'enable file or server connection controls

		Me.txtAuditCommand.Enabled = Me.rbFileSource.Checked
		Me.btnBrowseFile.Enabled = Me.rbFileSource.Checked
		Me.txtProfilerCommand.Enabled = Me.rbOutputFile.Checked
		Me.txtLogFile.Enabled = Me.rbOutputFile.Checked
		Me.txtOutputCommand.Enabled = Me.rbOutputFile.Checked
		Me.cbLogToFile.Enabled = Me.rbOutputFile.Checked

	End Sub

	Private Sub OnAuthenticationChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbLogToFile.CheckedChanged

		Try

			Me.UpdateLoginFields()

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub UpdateLoginFields()
		'enable login controls unless windows authentication is used

		If Me.rbOutputFile.Checked Then
			' Nothing changes when the file option is selected.
			Me.txtOutputCommand.Enabled = Not Me.cbLogToFile.Checked
			Me.txtLogFile.Enabled = Not Me.cbLogToFile.Checked

			If Me.cbLogToFile.Checked Then
				Me.txtLogFile.BackColor = Color.LightGray
				Me.txtOutputCommand.BackColor = Color.LightGray
			Else
				Me.txtLogFile.BackColor = Color.White
				Me.txtOutputCommand.BackColor = Color.White
			End If

		End If

	End Sub

	Private Sub OnFormShown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
		'go to first wiz panel

		Try

			' The wizard is positioned only when the version check passes.
			If Me.CheckSqlVersion(enumSqlVersion.SQL_VERSION_2000) Then

				_wizardMode = frmMain.enumWizardMode.MODE_PROFILE
				Me.panelWizard.SelectedPanelIndex = enumWizardPages.WP_SELECT_SOURCE_TARGET
				Me.ApplyPageState(enumWizardPages.WP_SELECT_SOURCE_TARGET)
				Me.HideProcessPanel()

			End If

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub OnAfterSwitchPages(ByVal sender As WizardPanel, ByVal oNextPanel As WizardPanel, ByRef Cancel As Boolean, ByRef iNewIndex As Integer) Handles panelWizard.AfterSwitchPages

		Try

			'get current panel:  sender
			Select Case sender.Name

				Case StringTable.DecodeText112()

				Case StringTable.DecodeText113()

				Case StringTable.DecodeText114()

				Case StringTable.DecodeText114()

				Case StringTable.DecodeText115()

				Case StringTable.DecodeText116()

				Case StringTable.DecodeText117()

				Case StringTable.DecodeText119()

				Case StringTable.DecodeText120()

				Case StringTable.DecodeText123()

				Case StringTable.DecodeText118()

				Case StringTable.DecodeText124()

			End Select

			Select Case oNextPanel.Name

				Case StringTable.DecodeText119()

				Case StringTable.DecodeText118()

				Case StringTable.DecodeText120()

				Case StringTable.DecodeText123()

				Case StringTable.DecodeText124()

			End Select

			'header texts and buttons of the page now shown
			Me.ApplyPageState(iNewIndex)

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub ProcessPanelTransition(ByVal sender As WizardPanel, ByVal oNextPanel As WizardPanel, ByRef Cancel As Boolean, ByRef iNewIndex As Integer) Handles panelWizard.BeforeSwitchPages
		'before flipping panels, validate and prepare the next panel

		Try

			'get current panel:  sender
			Select Case sender.Name

				Case StringTable.DecodeText112()

				Case StringTable.DecodeText113()

				Case StringTable.DecodeText114()
					Me.HideProcessPanel()

				Case StringTable.DecodeText115()
					' Leaving this panel is cancelled when connections cannot be retrieved, so the
					' user stays to correct the input.
					If Not Me.CollectConnections() Then Cancel = True

				Case StringTable.DecodeText116()

				Case StringTable.DecodeText117()

				Case StringTable.DecodeText118()

				Case StringTable.DecodeText119()

				Case StringTable.DecodeText120()
					' The limit of 10 applies only when mblnLimitSelection is set. For example, 11
					' checked items cancel the move, and Exit Select also skips
					' UpdateConnectionSelection.
					If Me.mblnLimitSelection Then
						If Me.lstItems.CheckedItems.Count > 10 Then
							MsgBox(StringTable.DecodeText121() & 10 & StringTable.DecodeText122(), MsgBoxStyle.Critical)
							Cancel = True
							Exit Select
						End If
					End If
					Me.UpdateConnectionSelection()

				Case StringTable.DecodeText123()
					' Profiling starts only if the version check passes; otherwise the move is
					' cancelled.
					If Me.CheckSqlVersion(enumSqlVersion.SQL_VERSION_2000) Then
						Me.BuildAndShowReport()
					Else
						Cancel = True
					End If

				Case StringTable.DecodeText124()

			End Select

			Select Case oNextPanel.Name

				Case StringTable.DecodeText115()
					' Entering this panel stores the current checked items before the lists are
					' refilled.
					Me.SaveCheckedPackages()

				Case StringTable.DecodeText116()

			End Select

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub SaveCheckedPackages()
		'store checked packages in settings

		Try
			If Me.rbFileSource.Checked Then
				' The key written here depends on rbFileSource, while the reading side picks its key
				' from SqlSelected. Both sides must use the same delimiter string.
				My.Settings.LastPackageSelectionFromFile = Me.lstItems.GetDelimitedListFromCheckedItems(StringTable.DecodeText111(), True)
			Else
				My.Settings.LastPackageSelectionFromSql = Me.lstItems.GetDelimitedListFromCheckedItems(StringTable.DecodeText111(), True)
			End If

			' Errors while storing the selection are ignored without any message.
			My.Settings.Save()

		Catch ex As System.Exception

		End Try

	End Sub

	Private Sub RestoreCheckedPackages()
		'check packages selected last time

		Try
			' The stored list is matched against the items currently in lstItems, so this
			' only has an effect after they are loaded.
			If My.Settings.SqlSelected Then
				Me.lstItems.SetListItemCheckedFromDelimitedList(My.Settings.LastPackageSelectionFromSql, True, StringTable.DecodeText111())
			Else
				Me.lstItems.SetListItemCheckedFromDelimitedList(My.Settings.LastPackageSelectionFromFile, True, StringTable.DecodeText111())
			End If

		Catch ex As System.Exception

			Debug.Print(ex.Message)

		End Try

	End Sub

	Private Sub ShowStatusMessage(ByVal sTextToDisplay As String) Handles lstItems.Information
		'display text in wizard process panel

		Me.panelWizard.ShowProcessPanel(False, 0, sTextToDisplay)

	End Sub

	Private Sub OnLoadingFinish() Handles lstItems.LoadingFinish

		Me.panelWizard.ProcessPanelHidden = True

	End Sub

	Private Sub OnLoadingStart() Handles lstItems.LoadingStart

	End Sub

	Private Sub OnPackageChecked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lstItems.ItemCheck
		'enable Next button if any are checked

		Try

			Me.panelSelectTask.HasNextButton = (Me.lstItems.CheckedItems.Count > 0)

		Catch ex As System.Exception

		End Try

	End Sub

	Private Sub ResetPageIndex(Optional ByVal iParentDTSInMemoryID As Integer = -1)

	End Sub

	Private Sub OnCheckAllItemsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportOptionsClearAllItems.Click
		'check all items

		Try
			Me.chklstDetailLevel.SetAllItemsChecked(True)

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub OnUncheckAllItemsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportOptionsOk.Click
		'uncheck all items

		Try
			Me.chklstDetailLevel.SetAllItemsChecked(False)

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

#End Region

	Private ReadOnly Property HasFailed As Boolean
		Get
			Dim bFailed As Boolean

			Try
				bFailed = False

			Catch ex As System.Exception

				bFailed = True

			End Try

			Return bFailed
		End Get
	End Property

	Private Sub OnPackageUpdateLinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkPackageUpdate.LinkClicked
		'check for a newer version and say so either way
		With My.Application.Info.Version
			Me.oUpdater.CheckForUpdates(.Major, .Minor, .Build, .Revision, Me.GetUpdateLocation(), False, True, Me)
		End With
	End Sub

	Private Sub OpenHelpLink(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkSelectFolderOutput.LinkClicked
		'open link to vendor web site

		Try

			Process.Start(StringTable.DecodeText022())

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub UpdateConnectionSelection()
		'select all connections if more than one

		Try
			' With more than one connection, all connections are forced and the single-connection
			' combo is disabled.
			If Me.lv.Items.Count > 1 Then
				Me.optAllConnections.Checked = True
				Me.cboConnections.Enabled = False
			Else
				Me.cboConnections.Enabled = True
			End If

		Catch ex As System.Exception

		End Try

	End Sub

End Class
