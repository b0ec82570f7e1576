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

			iTop = Me.pnlTitle.Top + Me.pnlTitle.Height
			For Each w As WizardPanel In Me.wizMain.WizardPanels

				w.Parent = Me.pnlWizardArea

				' Title panels start below pnlTitle and end at the button panel. Other panels fill
				' from the top down to the button panel.
				If w.Style = enumWizardPanelType.STYLE_TITLE Then
					'title panel (wizard step panel)
					w.Location = New Point(0, iTop)
					w.Size = New Size(Me.Width, Me.pnlButtons.Top - iTop)
				Else
					w.Location = New Point(0, 0)
					w.Size = New Size(Me.Width, Me.pnlButtons.Top)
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
				' Restoring from FromSqlSelected leaves exactly one of the two options checked.
				' The inner Try lets the header text still update if this fails.
				If iWizStep = 0 Then
					If Not Me.optUseFile.Checked And Not Me.optUseServer.Checked Then
						'might not have been set
						Me.optUseServer.Checked = My.Settings.FromSqlSelected
						Me.optUseFile.Checked = Not My.Settings.FromSqlSelected
					End If
				End If

			Catch ex As System.Exception

				MsgBox(ex.Message)

			End Try

			If iWizStep = 1 Then
				' On step 1, Next is available only while at least one package is checked,
				' matching OnConnectionChecked.
				Me.wpSelectPackages.HasNextButton = (Me.liSearchResults.CheckedItems.Count > 0)
				Me.ResetPageIndex(-1)
			End If

			' iWizStep indexes WizardPanels directly; an out-of-range step throws and is shown as
			' a critical message.
			Me.lblHeader.Text = Me.wizMain.WizardPanels(iWizStep).HeaderText
			Me.lblSubHeader.Text = Me.wizMain.WizardPanels(iWizStep).SubHeaderText

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub OnBrowseClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
		'browse for folder

		Try
			' The dialog is preselected only with a folder that exists.
			If IO.Directory.Exists(Me.txtOutputFolder.Text) Then Me.dlgFolder.SelectedPath = Me.txtOutputFolder.Text

			If Me.dlgFolder.ShowDialog() = System.Windows.Forms.DialogResult.OK Then Me.txtOutputFolder.Text = Me.dlgFolder.SelectedPath

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub InitializeWizard()

		Try
			Me.Close()

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub ResetWizard()

		Try
			Me.Close()

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub GoToStartPage()
		'go to first wizard panel

		Try
			Me.wizMain.SelectedPanelIndex = 0

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub OnEmptyAction()

	End Sub

#End Region

#Region " Wizard:  'RETRIEVE' tab "

	Private Function CollectConnections() As Boolean
		'return true if connections retrieved, else false

		Dim bInvokeCombosDownstream As Boolean
		Dim custom_connections As New System.Collections.ObjectModel.Collection(Of ConnectionInfo)
		Dim custom_connection As New ConnectionInfo

		Try
			' Settings are saved before any validation, so option choices persist even when
			' retrieval fails below.
			My.Settings.Save()

			' Entries in lvCustomConnections take precedence. When there are any, the form fields
			' and the output folder check are skipped entirely.
			If Not (Me.lvCustomConnections.Items.Count > 0) Then

				If Not IO.Directory.Exists(Me.txtOutputFolder.Text) Then
					MsgBox(CStr(StringTable.DecodeText125()) & Me.txtOutputFolder.Text & CStr(StringTable.DecodeText126()), MsgBoxStyle.Critical)
					Return False
				End If

				If Me.optUseFile.Checked Then
					'file connection
					Me.wizMain.ShowProcessPanel(False, 0, CStr(StringTable.DecodeText127()) & Me.txtFolderPath.Text & CStr(StringTable.DecodeText128()))

					custom_connection.IsFileConnection = True
					custom_connection.DataSource = Me.txtFolderPath.Text

				Else
					'server connection
					If Trim(Me.txtServerName.Text) = "" Then
						MsgBox(StringTable.DecodeText129(), MsgBoxStyle.Critical)
						Return False
					End If

					Me.wizMain.ShowProcessPanel(False, 0, CStr(StringTable.DecodeText127()) & Me.txtServerName.Text & CStr(StringTable.DecodeText128()))

					custom_connection.IsFileConnection = False
					custom_connection.DataSource = Me.txtServerName.Text
					custom_connection.UserName = Me.txtLoginName.Text
					custom_connection.Password = Me.txtPassword.Text
					custom_connection.UseWindowsAuthentication = Me.chkUseWindowsAuthNew.Checked

				End If

				custom_connections.Add(custom_connection)

			Else
				' grab from listview
				For Each pr As System.Windows.Forms.ListViewItem In Me.lvCustomConnections.Items
					custom_connections.Add(CType(pr.Tag, ConnectionInfo))
				Next pr

			End If

			' get packages for each connection ...
			Dim dtPackages As System.Data.DataTable = Nothing

			Dim ix As Integer = 0

			'determine if any are local files
			For Each custom_connection In custom_connections

				If custom_connection.IsFileConnection Then

					bInvokeCombosDownstream = True
					Exit For

				End If

			Next custom_connection

			' If any connection is a file connection, the job detail control is initialized;
			' otherwise it is only toggled.
			If bInvokeCombosDownstream Then
				Me.ucJobDetail.Initialize(False, True)
			Else
				Me.ucJobDetail.Toggle(False, True)
			End If

			For Each custom_connection In custom_connections

				ix += 1
				Me.wizMain.ShowProcessPanel(False, 0, CStr(StringTable.DecodeText127()) & custom_connection.DataSource & CStr(StringTable.DecodeText128()))

				If custom_connection.IsFileConnection Then

					' Only the first connection (ix = 1) passes True for this flag; every later
					' one passes False.
					Me.liSearchResults.SearchItems.AddFromFile(custom_connection.DataSource, CStr(StringTable.DecodeText130()), False, _
						CBool(IIf(ix > 1, False, True)), True, CStr(StringTable.DecodeText131()), True, Nothing, False, custom_connection)

				Else

					' The job-detail list is loaded from the server fields on the form, not from
					' custom_connection, and only while pnlJobDetail is visible. With several
					' server connections, each pass overwrites dtPackages, so only the last load
					' is kept. Otherwise dtPackages stays Nothing.
					If Me.pnlJobDetail.Visible Then
						Dim ci As New ConnectionInfo(Me.txtServerName.Text, Me.txtLoginName.Text, Me.txtPassword.Text, Me.chkUseWindowsAuthNew.Checked, "")
						dtPackages = CType(ci.LoadLastExecutedPackageList(), System.Data.DataTable)
					End If

					Me.liSearchResults.SearchItems.AddFromServer(CBool(IIf(ix > 1, False, True)), custom_connection, True, Me.m_sqlwrapper)

				End If

			Next custom_connection

			' For example, two listview connections give ix = 2 and turn multi-location on; a
			' single form connection leaves it off.
			If ix > 1 Then
				Me.liSearchResults.SupportMultiLocation = True
			Else
				Me.liSearchResults.SupportMultiLocation = False
			End If

			' The wrapper is passed only when no connection is a file connection.
			If bInvokeCombosDownstream Then
				Me.ucPackages.RefreshListItems(True, dtPackages, Nothing, Nothing, False)
			Else
				Me.ucPackages.RefreshListItems(True, dtPackages, Me.m_sqlwrapper, Nothing, False)
			End If

			' Earlier selections are re-checked here, which must happen after every source has
			' added its items.
			Me.SaveProfileSettings()

			Return True

		Catch ex As System.Exception

			Me.DisplayStatus(CStr(StringTable.DecodeText132()) & custom_connection.DataSource & CStr(StringTable.DecodeText133()) & ex.Message, True, "")
			Return False

		Finally

			' This runs on every exit, including the validation returns, so the process panel
			' never stays up.
			Me.wizMain.ProcessPanelHidden = True

		End Try

	End Function

	Private Sub ShowDataTable(ByVal dt As System.Data.DataTable)
		'retrieve datatable into listview

		Try

			Me.ucPackages.RefreshListItems(False, Nothing, Me.m_sqlwrapper, dt, True)

		Catch ex As System.Exception

			Me.DisplayStatus(ex.Message, True, "")

		End Try

	End Sub

	Private Sub LoadConnectionTable(ByVal dt As System.Data.DataTable)
		'retrieve last executed packages of the entered connection into listview

		Try

			Dim o As New ConnectionInfo(Me.txtServerName.Text, Me.txtLoginName.Text, Me.txtPassword.Text, Me.chkUseWindowsAuthNew.Checked, "")

			' Whatever table was passed in is replaced by the freshly loaded list.
			dt = CType(o.LoadLastExecutedPackageList(), System.Data.DataTable)

			Me.ucPackages.RefreshListItems(False, dt, Me.m_sqlwrapper, Nothing, True)

		Catch ex As System.Exception

			Me.DisplayStatus(ex.Message, True, "")

		End Try

	End Sub

	Private Sub ApplyProfileMode()
		'go to profile panel

		Try
			' The jump to panel 2 happens only in profile mode.
			If Me._wizardMode = frmMain.enumWizardMode.MODE_PROFILE Then Me.wizMain.SelectedPanelIndex = 2

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub OnOptionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

		Try

			Me.ApplyLayoutSettings()

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub OnCancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

		Try

			Me.ApplyLayoutSettings()

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub ApplyLayoutSettings()
		'enable file or server connection controls

		Me.txtFolderPath.Enabled = Me.optUseFile.Checked
		Me.btnBrowseFile.Enabled = Me.optUseFile.Checked
		Me.txtServerName.Enabled = Me.optUseServer.Checked
		Me.txtLoginName.Enabled = Me.optUseServer.Checked
		Me.txtPassword.Enabled = Me.optUseServer.Checked
		Me.chkUseWindowsAuthNew.Enabled = Me.optUseServer.Checked

	End Sub

	Private Sub OnAuthenticationChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

		Try

			Me.UpdatePanelVisibility()

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub UpdatePanelVisibility()
		'enable login controls unless windows authentication is used

		If Me.optUseServer.Checked Then
			' Nothing changes when the file option is selected.
			Me.txtPassword.Enabled = Not Me.chkUseWindowsAuthNew.Checked
			Me.txtLoginName.Enabled = Not Me.chkUseWindowsAuthNew.Checked

			If Me.chkUseWindowsAuthNew.Checked Then
				Me.txtLoginName.BackColor = Color.LightGray
				Me.txtPassword.BackColor = Color.LightGray
			Else
				Me.txtLoginName.BackColor = Color.White
				Me.txtPassword.BackColor = Color.White
			End If

		End If

	End Sub

	Private Sub OnFormShown(ByVal sender As System.Object, ByVal e As System.EventArgs)
		'go to first wiz panel

		Try

			' The wizard is positioned only when the version check passes.
			If Me.CheckSqlVersion(enumSqlVersion.SQL_VERSION_2000) Then

				_wizardMode = frmMain.enumWizardMode.MODE_PROFILE
				Me.wizMain.SelectedPanelIndex = 0
				Me.OnEmptyAction()

			End If

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub CheckPanelTypes(ByVal sender As WizardPanel, ByVal id As WizardPanel, ByRef Cancel As Boolean, ByRef e As Integer)

		Try

			'get current panel:  sender
			Select Case sender.Name

				Case CStr(StringTable.DecodeText112())

				Case CStr(StringTable.DecodeText113())

				Case CStr(StringTable.DecodeText114())

				Case CStr(StringTable.DecodeText114())

				Case CStr(StringTable.DecodeText115())

				Case CStr(StringTable.DecodeText116())

				Case CStr(StringTable.DecodeText117())

				Case CStr(StringTable.DecodeText119())

				Case CStr(StringTable.DecodeText120())

				Case CStr(StringTable.DecodeText123())

				Case CStr(StringTable.DecodeText118())

				Case CStr(StringTable.DecodeText124())

			End Select

			Select Case id.Name

				Case CStr(StringTable.DecodeText119())

				Case CStr(StringTable.DecodeText118())

				Case CStr(StringTable.DecodeText120())

				Case CStr(StringTable.DecodeText123())

				Case CStr(StringTable.DecodeText124())

			End Select

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub ProcessPanelTransition(ByVal sender As WizardPanel, ByVal id As WizardPanel, ByRef Cancel As Boolean, ByRef e As Integer)
		'before flipping panels, validate and prepare the next panel

		Try

			'get current panel:  sender
			Select Case sender.Name

				Case CStr(StringTable.DecodeText112())

				Case CStr(StringTable.DecodeText113())

				Case CStr(StringTable.DecodeText114())
					Me.OnEmptyAction()

				Case CStr(StringTable.DecodeText115())
					' Leaving this panel is cancelled when connections cannot be retrieved, so the
					' user stays to correct the input.
					If Not Me.CollectConnections() Then Cancel = True

				Case CStr(StringTable.DecodeText116())

				Case CStr(StringTable.DecodeText117())

				Case CStr(StringTable.DecodeText118())

				Case CStr(StringTable.DecodeText119())

				Case CStr(StringTable.DecodeText120())
					' The limit of 10 applies only when mblnLimitSelection is set. For example, 11
					' checked items cancel the move, and Exit Select also skips
					' UpdateNavigationButtons.
					If Me.mblnLimitSelection Then
						If Me.liSearchResults.CheckedItems.Count > 10 Then
							MsgBox(CStr(StringTable.DecodeText121()) & 10 & CStr(StringTable.DecodeText122()), MsgBoxStyle.Critical)
							Cancel = True
							Exit Select
						End If
					End If
					Me.UpdateNavigationButtons()

				Case CStr(StringTable.DecodeText123())
					' Profiling starts only if the version check passes; otherwise the move is
					' cancelled.
					If Me.CheckSqlVersion(enumSqlVersion.SQL_VERSION_2000) Then
						Me.BeginProfiling()
					Else
						Cancel = True
					End If

				Case CStr(StringTable.DecodeText124())

			End Select

			Select Case id.Name

				Case CStr(StringTable.DecodeText115())
					' Entering this panel stores the current checked items before the lists are
					' refilled.
					Me.LoadProfileSettings()

				Case CStr(StringTable.DecodeText116())

			End Select

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub LoadProfileSettings()
		'store checked packages in settings

		Try
			If Me.optUseFile.Checked Then
				' The key written here depends on optUseFile, while the reading side picks its key
				' from FromSqlSelected. Both sides must use the same delimiter string.
				My.Settings.LastPackageSelectionFromFile = Me.liSearchResults.GetDelimitedListFromCheckedItems(CStr(StringTable.DecodeText111()), True)
			Else
				My.Settings.LastPackageSelectionFromSql = Me.liSearchResults.GetDelimitedListFromCheckedItems(CStr(StringTable.DecodeText111()), True)
			End If

			' Errors while storing the selection are ignored without any message.
			My.Settings.Save()

		Catch ex As System.Exception

		End Try

	End Sub

	Private Sub SaveProfileSettings()
		'check packages selected last time

		Try
			' The stored list is matched against the items currently in liSearchResults, so this
			' only has an effect after they are loaded.
			If My.Settings.FromSqlSelected Then
				Me.liSearchResults.SetListItemCheckedFromDelimitedList(My.Settings.LastPackageSelectionFromSql, True, CStr(StringTable.DecodeText111()))
			Else
				Me.liSearchResults.SetListItemCheckedFromDelimitedList(My.Settings.LastPackageSelectionFromFile, True, CStr(StringTable.DecodeText111()))
			End If

		Catch ex As System.Exception

			Debug.Print(ex.Message)

		End Try

	End Sub

	Private Sub ShowStatusMessage(ByVal sTextToDisplay As String)
		'display text in wizard process panel

		Me.wizMain.ShowProcessPanel(False, 0, sTextToDisplay)

	End Sub

	Private Sub EnableNavigation()

		Me.wizMain.ProcessPanelHidden = True

	End Sub

	Private Sub OnIdle()

	End Sub

	Private Sub OnConnectionChecked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs)
		'enable Next button if any are checked

		Try

			Me.wpSelectPackages.HasNextButton = (Me.liSearchResults.CheckedItems.Count > 0)

		Catch ex As System.Exception

		End Try

	End Sub

	Private Sub ResetPageIndex(Optional ByVal iParentDTSInMemoryID As Integer = -1)

	End Sub

	Private Sub OnSaveClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
		'check all items

		Try
			Me.liSearchResults.AllItemsChecked = True

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub OnDeleteClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
		'uncheck all items

		Try
			Me.liSearchResults.AllItemsChecked = False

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

	Private Sub OnHelpLinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

	End Sub

	Private Sub OpenHelpLink(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
		'open link to vendor web site

		Try

			Process.Start(CStr(StringTable.DecodeText022()))

		Catch ex As System.Exception

			MsgBox(ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

	Private Sub UpdateNavigationButtons()
		'select all connections if more than one

		Try
			' With more than one connection, all connections are forced and the single-connection
			' combo is disabled.
			If Me.lvCustomConnections.Items.Count > 1 Then
				Me.optAllConnections.Checked = True
				Me.cboConnections.Enabled = False
			Else
				Me.cboConnections.Enabled = True
			End If

		Catch ex As System.Exception

		End Try

	End Sub

End Class
