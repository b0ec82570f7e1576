Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports DTSPackageProfiler
Imports ZENMEFEN.Common

''' <summary>
''' frmMain driven through its own handlers, as a user would, on the stand-ins (PostgreSQL as
''' "localhost", login dtsprofiler). Message boxes of this thread are answered by a timer that records their text.
''' </summary>
<Collection("frmMain")>
Public Class FormTests
    Implements IDisposable

    Private ReadOnly _form As frmMain
    ''' <summary>
    ''' Text of every modal box that OnTick answered, in order; Message searches it.
    ''' </summary>
    Private ReadOnly _messages As New List(Of String)
    ''' <summary>
    ''' Caption of the button OnTick clicks; the update test switches it to "No".
    ''' </summary>
    Private _answer As String = "Yes"
    ''' <summary>
    ''' WithEvents lets the Handles clause on OnTick bind to this timer.
    ''' </summary>
    Private WithEvents _timer As New Timer With {.Interval = 50}
    Private ReadOnly _packages As New List(Of String)
    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), "frmMain" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_folder)
        ' Clears remembered selections so a new form restores no locations or checked packages.
        ' Dispose resets all settings again afterwards.
        With Global.DTSPackageProfiler.My.MySettings.Default
            .SelectedLocations = ""
            .LastPackageSelectionFromSql = ""
            .LastPackageSelectionFromFile = ""
        End With
        ' Started before the form is built, so a modal box shown while it loads is answered too.
        _timer.Start()
        _form = New frmMain()
        _form.Show()
        ' Lets the handlers queued by Show run before a test begins.
        Pump()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each sName As String In _packages
            RemovePackage(sName)
        Next
        _timer.Dispose()
        ' Only forms of this thread are disposed; touching another thread's form would need
        ' Invoke.
        For Each oForm As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) Not f.InvokeRequired).ToArray()
            oForm.Dispose()
        Next
        _form.Dispose()
        Directory.Delete(_folder, True)
        ' Undoes settings a test wrote, such as Currancy or AutoCompleteServerList, so they do not
        ' reach the next test.
        Global.DTSPackageProfiler.My.MySettings.Default.Reset()
    End Sub

    ' Answers every modal box (a message box: its text is recorded) with the button _answer.
    Private Sub OnTick(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
        For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToArray()
            ' The main form and other non-modal windows are left alone.
            If oForm.InvokeRequired OrElse Not oForm.Modal Then Continue For
            ' A form type with a private instance field msgbox_text has that text recorded; any
            ' other modal form is recorded by its title.
            Dim oText As FieldInfo = oForm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            _messages.Add(If(oText Is Nothing, oForm.Text, CStr(oText.GetValue(oForm))))
            Dim oButton As Button = oForm.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = _answer)
            ' When no button matches _answer, the first button is clicked instead, or the form is
            ' closed if it has none.
            If oButton Is Nothing Then oButton = oForm.Controls.OfType(Of Button)().FirstOrDefault()
            If oButton IsNot Nothing Then oButton.PerformClick() Else oForm.Close()
        Next
    End Sub

    Private Shared Sub Pump()
        ' A fixed five passes of DoEvents, not a wait until idle, to run handlers queued by the
        ' last action.
        For i As Integer = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    Private Function Run(ByVal sName As String, ParamArray args() As Object) As Object
        ' Reflection reaches private handlers by name, and GetMethod requires that name to be
        ' unique. Pump then runs what the handler queued.
        Dim oResult As Object = GetType(frmMain).GetMethod(sName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(_form, args)
        Pump()
        Return oResult
    End Function

    Private Function Message(ByVal sText As String) As Boolean
        ' A substring match against any recorded text, so the key alone is enough.
        Return _messages.Any(Function(m) m.Contains(sText))
    End Function

    Private Sub AddFolder(ByVal sFolder As String)
        ' This radio button enables txtAuditCommand, which takes the folder path.
        _form.rbFileSource.Checked = True
        _form.txtAuditCommand.Text = sFolder
        Run("AddConnectionClick", Nothing, EventArgs.Empty)
    End Sub

    Private Sub AddServer(ByVal sPassword As String)
        ' Control names do not match their roles here: txtProfilerCommand takes the server,
        ' txtLogFile the login and txtOutputCommand the password. Unchecking cbLogToFile is what
        ' enables the login and password boxes.
        _form.rbOutputFile.Checked = True
        _form.cbLogToFile.Checked = False
        _form.txtProfilerCommand.Text = "localhost"
        _form.txtLogFile.Text = "dtsprofiler"
        _form.txtOutputCommand.Text = sPassword
        Run("AddConnectionClick", Nothing, EventArgs.Empty)
    End Sub

    ' Saves a package with one Execute SQL task to the msdb stand-in (removed again in Dispose).
    Private Function SavePackage(ByVal sName As String) As String
        Dim oPackage As New DTS.Package2Class()
        oPackage.Name = sName
        ' Tasks.New only creates the task; Add puts it into the package.
        oPackage.Tasks.Add(oPackage.Tasks.New("DTSExecuteSQLTask"))
        oPackage.SaveToSQLServerAs(sName, "localhost", "dtsprofiler", "dtsprofiler", DTS.DTSSQLServerStorageFlags.DTSSQLStgFlag_Default, "", "", "")
        ' Added only after a successful save, so Dispose removes only packages that exist.
        _packages.Add(sName)
        Return sName
    End Function

    Private Shared Sub RemovePackage(ByVal sName As String)
        Call New DTS.Package2Class().RemoveFromSQLServer("localhost", "dtsprofiler", "dtsprofiler", DTS.DTSSQLServerStorageFlags.DTSSQLStgFlag_Default, "", "", sName)
    End Sub

    ' Saves new packages and lists them: the server is added and step 2 opened.
    Private Function ListNewPackages(ByVal iCount As Integer) As String()
        ' Packages are saved before the server is added, so the listing on step 2 already includes
        ' them.
        Dim asNames() As String = Enumerable.Range(1, iCount).Select(Function(i) SavePackage("FormTests" & Guid.NewGuid().ToString("N"))).ToArray()
        AddServer("dtsprofiler")
        ' Moving to index 1 (step 2) is what lists the server's packages.
        _form.panelWizard.SelectedPanelIndex = 1
        Pump()
        Return asNames
    End Function

    <Fact>
    Public Sub Form_OpensOnStep1_WalksTheEmptyWizard_AndClosesWithTheNagScreen()
        Assert.Equal(0, _form.panelWizard.SelectedPanelIndex)
        Assert.True(_form.panelHistory.Visible)

        AddFolder(_folder)
        _form.panelWizard.SelectedPanelIndex = 1
        Pump()
        Assert.Equal(1, _form.panelWizard.SelectedPanelIndex)
        Assert.Equal(0, _form.lstItems.CheckedItems.Count)
        ' With an empty folder nothing is listed or checked, and step 2 offers no Next button.
        Assert.False(_form.panelSelectTask.HasNextButton)

        _form.panelWizard.SelectedPanelIndex = 0
        Pump()
        Assert.Equal(0, _form.panelWizard.SelectedPanelIndex)

        ' The nag screen is modal, so it is answered (and recorded by its title) before the program ends.
        Run("OnWizardCancelClick")
        Assert.False(_form.Visible)
        Assert.True(Message("DTS Package Profiler"))
    End Sub

    <Fact>
    Public Sub Locations_FolderIsAddedOnce_MissingFolderRefused_RemoveNeedsASelection()
        AddFolder(_folder)
        AddFolder(_folder)
        ' The same folder is added twice and a missing folder once: one item remains, and both
        ' refusals leave a message.
        AddFolder(Path.Combine(_folder, "missing"))
        Assert.Equal(1, _form.lv.Items.Count)
        Assert.True(Message("DecodeText049"))
        Assert.True(Message("DecodeText048"))

        ' With nothing selected, removal only shows a message; the list still has its item.
        Run("RemoveSelectedItems", Nothing, EventArgs.Empty)
        Assert.True(Message("DecodeText041"))
        _form.lv.Items(0).Selected = True
        Run("RemoveSelectedItems", Nothing, EventArgs.Empty)
        Assert.Equal(0, _form.lv.Items.Count)
    End Sub

    <Fact>
    Public Sub Locations_ServerIsAddedAfterALoginTest_AWrongPasswordIsRefused()
        ' The login test fails on the wrong password, so nothing is added.
        AddServer("wrong")
        Assert.Equal(0, _form.lv.Items.Count)
        Assert.True(Message("DecodeText051"))

        AddServer("dtsprofiler")
        Assert.Equal(1, _form.lv.Items.Count)
        ' The second column of the row shows the login.
        Assert.Equal("dtsprofiler", _form.lv.Items(0).SubItems(1).Text)
    End Sub

    <Fact>
    Public Sub Options_FileOrServerAndWindowsAuthentication_EnableTheirFields()
        _form.rbFileSource.Checked = True
        Assert.True(_form.txtAuditCommand.Enabled)
        Assert.False(_form.txtProfilerCommand.Enabled)
        _form.rbOutputFile.Checked = True
        Assert.False(_form.txtAuditCommand.Enabled)
        _form.cbLogToFile.Checked = False
        ' The box is toggled off and then on so that its change handler runs with the checked
        ' state, whatever it was before.
        _form.cbLogToFile.Checked = True
        Assert.False(_form.txtLogFile.Enabled)
        _form.cbLogToFile.Checked = False
        Assert.True(_form.txtOutputCommand.Enabled)
    End Sub

    <Fact>
    Public Sub Step1_LeavingIt_ListsTheServersPackages()
        Dim sName As String = ListNewPackages(1)(0)
        Assert.Equal(1, _form.panelWizard.SelectedPanelIndex)
        Assert.Contains(_form.lstItems.SearchItems.Cast(Of ListItem), Function(i) i.Text = sName)
    End Sub

    <Fact>
    Public Sub Step1_ReturningToIt_RemembersTheCheckedPackagesForTheNextRetrieval()
        Dim sName As String = ListNewPackages(1)(0)
        ' The item is checked directly. Going back to step 1 and forward again relists the
        ' packages, and the assert shows exactly this one checked again.
        _form.lstItems.CheckedItems.Add(_form.lstItems.SearchItems.Cast(Of ListItem).First(Function(i) i.Text = sName))
        _form.panelWizard.SelectedPanelIndex = 0
        _form.panelWizard.SelectedPanelIndex = 1
        Pump()
        Assert.Equal(sName, _form.lstItems.CheckedItems.Cast(Of ListItem).Single().Text)
    End Sub

    <Fact>
    Public Sub Step1_DiscoveryThatFailsShowsItsError()
        Dim colServers As Collections.ObjectModel.Collection(Of SqlServerInfo) = Nothing
        Dim pBrowser As Process = CommonTests.StartBrowser(colServers)
        Try
            ' The found server's row is filled through a hidden method name, which fails here.
            Run("DiscoverSqlServers", Nothing, EventArgs.Empty)
            Assert.True(Message("DecodeText038"))
        Finally
            ' In Finally, so the browser process is ended even when the assert fails.
            pBrowser.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub Step1_TheServerBoxRemembersTypedServers()
        ' A unique name, so it cannot already be in the list from an earlier run.
        Dim sServer As String = "srv" & Guid.NewGuid().ToString("N")
        _form.txtProfilerCommand.Text = sServer
        Run("OnServerValidated", _form.txtProfilerCommand, EventArgs.Empty)
        Assert.Contains(sServer, Global.DTSPackageProfiler.My.MySettings.Default.AutoCompleteServerList)
        Assert.Contains(sServer, _form.txtProfilerCommand.AutoCompleteCustomSource.Cast(Of String))
    End Sub

    <Fact>
    Public Sub Step2_TheFreeEditionRefusesMoreThanTenPackages()
        Dim bCancel As Boolean
        For i As Integer = 1 To 11
            ' Eleven checked items are passed to the transition from step 2 to step 3.
            _form.lstItems.CheckedItems.Add(New ListItem("p" & i, i))
        Next
        Run("ProcessPanelTransition", _form.panelSelectTask, _form.panelCreateOrAnalyze, bCancel, 2)
        Assert.True(Message("DecodeText121"))
    End Sub

    <Fact>
    Public Sub Step3_TheDefaultEstimateLoads_AndARoundTripThroughAFileKeepsItsFactors()
        ' The default estimate is in place as soon as the form opens: grid rows, detail levels and
        ' a row limit of 50.
        Assert.True(_form.lstSelectedItems.RowCount > 0)
        Assert.True(_form.chklstDetailLevel.Items.Count > 0)
        Assert.Equal("50", _form.txtMaxRows.Text)

        Dim sFile As String = Path.Combine(_folder, "estimate.xml")
        _form.txtMaxRows.Text = "75"
        ' Writes the current values, including 75, to the file. Loading with no file name brings
        ' back 50, and loading the file brings back 75.
        Run("RecalculateEstimates", sFile)
        Run("LoadSettings", "")
        Assert.Equal("50", _form.txtMaxRows.Text)
        Run("LoadSettings", sFile)
        Assert.Equal("75", _form.txtMaxRows.Text)
    End Sub

    <Fact>
    Public Sub Step3_GridEditsAreValidatedAsNumbers_AndSavedToTheBackup()
        ' This event args type has no public constructor, so it is built through a non-public one
        ' from column 1, row 0 and the value.
        Dim e As DataGridViewCellValidatingEventArgs = CType(Activator.CreateInstance(GetType(DataGridViewCellValidatingEventArgs), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Object() {1, 0, "abc"}, Nothing), DataGridViewCellValidatingEventArgs)
        Run("OnCellValidating", Nothing, e)
        Assert.True(e.Cancel)
        Assert.True(Message("DecodeText064"))
        ' Mono hands the value over already parsed: a number passes without a message.
        e = CType(Activator.CreateInstance(GetType(DataGridViewCellValidatingEventArgs), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Object() {1, 0, 123.5}, Nothing), DataGridViewCellValidatingEventArgs)
        Run("OnCellValidating", Nothing, e)
        Assert.False(e.Cancel)
        ' Only the message from "abc" was recorded, so the number passed without one.
        Assert.Single(_messages)

        ' The backup sits beside the test binaries and is deleted afterwards so the next run
        ' starts without it.
        Dim sBackup As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TaskEstimateBackup.xml")
        _form.lstSelectedItems(1, 0).Value = 123.5
        Run("OnCellEndEdit", Nothing, New DataGridViewCellEventArgs(1, 0))
        Assert.Contains("123.5", File.ReadAllText(sBackup))
        File.Delete(sBackup)
    End Sub

    <Fact>
    Public Sub Step3_ChecklistUnselectAll_Invert_SelectAll()
        Dim iCount As Integer = _form.chklstDetailLevel.Items.Count
        Run("OnUncheckAllItemsClick", Nothing, EventArgs.Empty)
        Assert.Equal(0, _form.chklstDetailLevel.CheckedItems.Count)
        _form.chklstDetailLevel.SetItemChecked(0, True)
        Run("InvertCheckedItems", Nothing, EventArgs.Empty)
        Assert.False(_form.chklstDetailLevel.GetItemChecked(0))
        ' Invert unchecks item 0 and checks all the others, so one fewer than the total stays
        ' checked.
        Assert.Equal(iCount - 1, _form.chklstDetailLevel.CheckedItems.Count)
        Run("OnCheckAllItemsClick", Nothing, EventArgs.Empty)
        Assert.Equal(iCount, _form.chklstDetailLevel.CheckedItems.Count)
    End Sub

    ' Checks new packages on step 2 and moves on to the report, which profiles them.
    Private Function ProfileNewPackages(ByVal iCount As Integer, Optional ByVal bRemoveAfterListing As Boolean = False) As String()
        Dim asNames() As String = ListNewPackages(iCount)
        For Each oItem As ListItem In _form.lstItems.SearchItems.Cast(Of ListItem).Where(Function(i) asNames.Contains(i.Text)).ToArray()
            _form.lstItems.CheckedItems.Add(oItem)
            ' The package is removed from the server after it was listed but stays checked, so
            ' profiling on step 4 finds it missing.
            If bRemoveAfterListing Then RemovePackage(oItem.Text)
        Next
        ' Moving through index 2 first means each step's transition runs in order before the
        ' report on index 3.
        _form.panelWizard.SelectedPanelIndex = 2
        _form.panelWizard.SelectedPanelIndex = 3
        Pump()
        Return asNames
    End Function

    Private Function Reported() As IEnumerable(Of String)
        ' Rows are read late-bound by their PackageName property. A missing data source yields an
        ' empty list.
        Dim oRows As IEnumerable = CType(_form._bindingSourceListItemDurationDetail.DataSource, IEnumerable)
        If oRows Is Nothing Then Return New String() {}
        Return oRows.Cast(Of Object).Select(Function(o) CStr(CallByName(o, "PackageName", CallType.Get)))
    End Function

    <Fact>
    Public Sub Step4_ProfilesTheCheckedPackageIntoTheReport()
        ' An unchecked item's empty box is not read.
        _form.cbIncludePackageConfig.Checked = False
        _form.txtMaintenanceRate.Text = ""
        Dim sName As String = ProfileNewPackages(1)(0)
        Assert.Equal(3, _form.panelWizard.SelectedPanelIndex)
        Assert.True(_form.reportViewerExecutionHistory.Visible)
        Assert.Contains(sName, Reported())
    End Sub

    <Fact>
    Public Sub Step4_APackageRemovedFromMsdbAfterListing_IsLoggedAsAnError()
        ' Deleted first, so only lines from this run are searched.
        Dim sLog As String = Path.Combine(Application.StartupPath, "DTSPackageProfiler.log")
        File.Delete(sLog)
        Dim sName As String = ProfileNewPackages(1, True)(0)
        Assert.DoesNotContain(sName, Reported())
        Assert.Contains(File.ReadAllLines(sLog), Function(l) l.Contains("ERROR: " & sName & ": "))
        File.Delete(sLog)
    End Sub

    <Fact>
    Public Sub Step4_EscStopsProfiling()
        ' The form's private profiler is reached by reflection. Escape is sent to the cancel
        ' handler at its first message, so neither of the two packages reaches the report.
        Dim oProfiler As ZENMEFEN.DTSProfiler.PackageProfiler = CType(GetType(frmMain).GetField("_oProfiler", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(_form), ZENMEFEN.DTSProfiler.PackageProfiler)
        AddHandler oProfiler.Message, Sub(sender, sMessage) Run("OnKeyDownCancel", Nothing, New KeyEventArgs(Keys.Escape))
        Dim asNames() As String = ProfileNewPackages(2)
        Assert.Empty(Reported().Intersect(asNames))
    End Sub

    <Fact>
    Public Sub Step3_FactorBoxesRefuseEmptyOrNonNumericText()
        Dim e As New CancelEventArgs()
        _form.txtInputFolder.Text = "x"
        Run("OnInputFolderValidating", Nothing, e)
        Assert.True(e.Cancel)
        e = New CancelEventArgs()
        _form.txtInputFolder.Text = "0"
        Run("OnInputFolderValidating", Nothing, e)
        Assert.True(e.Cancel)
        ' "0" is refused and replaced by 0.01, formatted by CStr in the current culture just as
        ' the assert expects.
        Assert.Equal(CStr(0.01), _form.txtInputFolder.Text)
        e = New CancelEventArgs()
        _form.txtMaxRows.Text = ""
        Run("OnMaxRowsValidating", Nothing, e)
        Assert.True(e.Cancel)
        e = New CancelEventArgs()
        _form.txtMaxRows.Text = "12.5"
        Run("OnMaxRowsValidating", Nothing, e)
        ' A decimal passes the row limit check; only empty text is refused here.
        Assert.False(e.Cancel)
    End Sub

    <Fact>
    Public Sub Closing_SavesTheCurrencyAndTheLocationsEncrypted()
        AddFolder(_folder)
        ' Closing stores this choice's text as Currancy.
        _form.cboAuditFilter.SelectedIndex = 3
        _form.Close()
        Pump()
        Dim oSettings As Global.DTSPackageProfiler.My.MySettings = Global.DTSPackageProfiler.My.MySettings.Default
        Assert.Equal(_form.cboAuditFilter.Text, oSettings.Currancy)
        Assert.DoesNotContain(_folder, oSettings.SelectedLocations)
        ' The stored locations no longer contain the plain path, but decrypting them with the key
        ' "DTSPackageProfiler" gives it back.
        Assert.Contains(_folder, CStr(Run("DecryptText", oSettings.SelectedLocations, "DTSPackageProfiler")))
    End Sub

    <Fact>
    Public Sub UpdateCheck_ReportsWhetherTheLocationHoldsANewerVersion()
        Dim oLocation As FieldInfo = GetType(frmMain).GetField("_updateLocation", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' Goes five levels up from the test binaries to stubs/updates; "current/" and "newer/"
        ' hold the two cases.
        Dim sStubs As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/updates/")
        ' Any question the update check asks is declined, so nothing goes further than the
        ' message.
        _answer = "No"
        oLocation.SetValue(_form, sStubs & "current/")
        Run("OnPackageUpdateLinkClicked", Nothing, Nothing)
        Assert.True(Message("is the latest version"))
        oLocation.SetValue(_form, sStubs & "newer/")
        Run("OnPackageUpdateLinkClicked", Nothing, Nothing)
        Assert.True(Message("Version 99.0.0.0 is available"))
    End Sub

End Class
