Imports System
Imports System.ComponentModel
Imports System.IO.Path
Imports System.Resources
Imports Microsoft.VisualBasic
Imports Microsoft.Reporting.WinForms
Imports ZENMEFEN.Controls
Imports ZENMEFEN.DTSProfiler
Imports ZENMEFEN.Common
Imports App.Resources

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any exception from these lookups is caught and discarded. A failure leaves the text box
    ''' unchanged and shows no message.
    ''' </summary>
    Private Sub OnDiscoveredServerSelected(ByVal sender As Object, ByVal e As EventArgs) Handles lvTaskSelect.SelectedIndexChanged
        ' The guard and the copy read the selection through two separate getter chains:
        ' GetLvTaskSelect with GetSelectedItems, and GetLvTaskSelect2 with GetSelectedItems2. Both
        ' reach the same lvTaskSelect field, so they see the same selection. Moving the selection
        ' from one item to another raises SelectedIndexChanged once for the item left and once for
        ' the item chosen. The first run then finds a count of 0 and leaves the text box alone,
        ' and the second copies the new item's text.
        Try
            ' The count check guards the read at index 0. With nothing selected, the text box
            ' keeps its current text instead of failing on an empty collection. Only the first
            ' selected item is copied, and any further selections are ignored here.
            If DesignerAccessors.GetSelectedCount(DesignerAccessors.GetSelectedItems(DesignerAccessors.GetLvTaskSelect(Me))) > 0 Then DesignerAccessors.SetTextBoxValue(DesignerAccessors.GetTxtProfilerCommand(Me), DesignerAccessors.GetItemText(DesignerAccessors.GetSelectedItemAt(DesignerAccessors.GetSelectedItems2(DesignerAccessors.GetLvTaskSelect2(Me)), 0)))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The LinkClicked arguments are ignored. Every link region of linkAbout therefore opens the
    ''' same target, and nothing here sets LinkVisited, so the link keeps its unvisited colour after
    ''' a click.
    ''' </summary>
    Private Sub OnAboutLinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles linkAbout.LinkClicked
        Try
            ' If starting the process throws, the exception is discarded and the click has no
            ' visible result.
            DesignerAccessors.StartProcessForUrl(StringTable.DecodeText035())
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The catch means a missing profiler never surfaces to the user; the cancel request is simply
    ''' lost.
    ''' </summary>
    Private Sub CancelProfiling(ByVal sender As Object, ByVal e As EventArgs) Handles linkImporySnapshot.LinkClicked
        ' The profiler is fetched through GetOProfiler when the link is clicked, not when the form
        ' loads. A profiler stored in oProfiler at any time before the click is the one that
        ' receives CancelFlag.
        Try
            ' This only raises CancelFlag on the stored profiler. Nothing here waits for a running
            ' pass to stop, and nothing clears the flag again. If the stored value is Nothing or
            ' is not a PackageProfiler, the cast or the member access throws, the catch drops it,
            ' and the click has no effect.
            CType(DesignerAccessors.GetOProfiler(Me), PackageProfiler).CancelFlag = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' This is wired to Click, not CheckedChanged. With AutoCheck on, a RadioButton sets Checked to
    ''' True before it raises Click, so every click shows the box, including a click on a button
    ''' that is already checked. Setting Checked from code raises no Click and shows nothing.
    ''' </summary>
    Private Sub ShowWarningMessage(ByVal sender As Object, ByVal e As EventArgs) Handles rbOutputFile.Click
        Try
            ' The message box appears only while the radio button returned by GetRbOutputFile is
            ' checked. Otherwise the handler does nothing. Errors from the lookups or the box are
            ' discarded.
            If DesignerAccessors.IsRadioChecked(DesignerAccessors.GetRbOutputFile(Me)) Then DesignerAccessors.ShowErrorBox(StringTable.DecodeText033(), MsgBoxStyle.Exclamation, StringTable.DecodeText034())
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' CheckedChanged is raised on both transitions. Choosing another button in the same group
    ''' unchecks rbAnalyzeExecution, which runs this handler again with Checked False. The check box
    ''' is therefore hidden when the user moves to another option and shown again on return.
    ''' </summary>
    Private Sub RadioButtonCheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbAnalyzeExecution.CheckedChanged
        ' This handler has no Try, so a sender that is not a RadioButton makes CType throw
        ' InvalidCastException out of the handler. Visibility follows the Checked state of
        ' whichever radio button raised the event, not of one fixed button.
        If DesignerAccessors.IsRadioChecked2(CType(sender, RadioButton)) Then
            ' GetCbIncludeDTSFilesInSubdirectories and GetCbIncludeDTSFilesInSubdirectories2 read
            ' the same field, and SetVisible2 and SetVisible3 do the same thing, so both branches
            ' act on one check box. Only its visibility changes. Its Checked value is kept while
            ' it is hidden, and anything reading that value still sees it.
            DesignerAccessors.SetVisible2(DesignerAccessors.GetCbIncludeDTSFilesInSubdirectories(Me), True)
        Else
            DesignerAccessors.SetVisible3(DesignerAccessors.GetCbIncludeDTSFilesInSubdirectories2(Me), False)
        End If
    End Sub

    ''' <summary>
    ''' The text written does not depend on which entry cboAuditFilter now shows. Each change of
    ''' SelectedIndex, including one made from code or a change to -1, writes the same
    ''' symbol-plus-text string into lblVariableCount.
    ''' </summary>
    Private Sub RefreshReportHeader(ByVal sender As Object, ByVal e As EventArgs) Handles cboAuditFilter.SelectedIndexChanged
        Try
            ' The currency symbol comes first and the decoded text follows it. If either lookup
            ' throws, the label keeps its previous text.
            DesignerAccessors.SetLabelText3(DesignerAccessors.GetLblVariableCount(Me), DesignerAccessors.ConcatTwoForLabel(DesignerAccessors.GetCurrencySymbol(Me), StringTable.DecodeText032()))
        Catch ex As Exception
        End Try
    End Sub

    Partial Friend Class DesignerAccessors

        ''' <summary>
        ''' Every helper in this class takes Object and casts with DirectCast. A value of the wrong
        ''' runtime type throws InvalidCastException at the call. Nothing passes the cast and then
        ''' fails on the first member access with NullReferenceException. GetRootContainer through
        ''' GetRootContainer6 all return the same _components field, so they share one container.
        ''' </summary>
        Friend Shared Function GetRootContainer(ByVal o As Object) As Object
            Return DirectCast(o, frmMain)._components
        End Function

        Friend Shared Function GetRootContainer2(ByVal o As Object) As Object
            Return DirectCast(o, frmMain)._components
        End Function

        ''' <summary>
        ''' This works on any IDisposable, not only controls. An object that does not implement
        ''' IDisposable throws InvalidCastException.
        ''' </summary>
        Friend Shared Sub DisposeObject(ByVal o As Object)
            DirectCast(o, IDisposable).Dispose()
        End Sub

        ''' <summary>
        ''' Form.Dispose(Boolean) is Protected. This nested class may call it because a nested type
        ''' can reach protected members of its enclosing type through an instance of that type.
        ''' </summary>
        Friend Shared Sub DisposeForm(ByVal o As Object, ByVal disposing As Boolean)
            ' This calls the form's own Dispose(disposing). True also releases managed resources
            ' such as the _components container, while False is the finalizer path that leaves
            ' managed objects alone.
            DirectCast(o, frmMain).Dispose(disposing)
        End Sub

        ''' <summary>
        ''' A handle such as GetType(frmMain).TypeHandle resolves back to the same Type object that
        ''' GetType returns, so the result can be compared by reference.
        ''' </summary>
        Friend Shared Function GetTypeFromHandle(ByVal handle As RuntimeTypeHandle) As Object
            ' The Type is returned as Object, so callers cast it back to Type before use.
            Return Type.GetTypeFromHandle(handle)
        End Function

        Friend Shared Function GetRootContainer3(ByVal o As Object) As Object
            Return DirectCast(o, frmMain)._components
        End Function

        ''' <summary>
        ''' Each Assign method stores a control in a form field. The cast throws
        ''' InvalidCastException if the value is a different control type, and a value of Nothing is
        ''' stored as Nothing.
        ''' </summary>
        Friend Shared Sub AssignLinkAbout(ByVal o As Object, ByVal value As Object)
            ' linkAbout carries a Handles clause in this class, so it is a WithEvents field.
            ' Assigning a new LinkLabel here detaches OnAboutLinkClicked from the previous control
            ' and attaches it to the new one. Assigning Nothing leaves no link wired to that
            ' handler.
            DirectCast(o, frmMain).linkAbout = DirectCast(value, LinkLabel)
        End Sub

        Friend Shared Sub AssignLinkPackageUpdate(ByVal o As Object, ByVal value As Object)
            ' Only the field changes. A previous control stays in whichever Controls collection
            ' holds it and is not disposed. Placing the new control on the form is a separate
            ' AddControl step.
            DirectCast(o, frmMain).linkPackageUpdate = DirectCast(value, LinkLabel)
        End Sub

        Friend Shared Sub AssignLinkSelectFolderSource(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).linkSelectFolderSource = DirectCast(value, LinkLabel)
        End Sub

        Friend Shared Sub AssignLblStep1(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblStep1 = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLblStep2(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblStep2 = DirectCast(value, Label)
        End Sub

        Friend Shared Function GetRootContainer4(ByVal o As Object) As Object
            Return DirectCast(o, frmMain)._components
        End Function

        Friend Shared Function GetRootContainer5(ByVal o As Object) As Object
            Return DirectCast(o, frmMain)._components
        End Function

        Friend Shared Sub AssignCbIncludeDTSFilesInSubdirectories(ByVal o As Object, ByVal value As Object)
            ' This field is the check box that RadioButtonCheckedChanged shows and hides. Because
            ' the handler reads the field each time, a later reassignment moves that behaviour to
            ' the new check box, and the old one keeps whatever visibility it had.
            DirectCast(o, frmMain).cbIncludeDTSFilesInSubdirectories = DirectCast(value, CheckBox)
        End Sub

        Friend Shared Sub AssignTxtInputFolder(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).txtInputFolder = DirectCast(value, TextBox)
        End Sub

        Friend Shared Sub AssignTxtOutputFolder(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).txtOutputFolder = DirectCast(value, TextBox)
        End Sub

        Friend Shared Function GetRootContainer6(ByVal o As Object) As Object
            Return DirectCast(o, frmMain)._components
        End Function

        Friend Shared Sub AssignPanelCreateOrAnalyze(ByVal o As Object, ByVal value As Object)
            ' The value must be a WizardPanel. A plain Panel is not one and throws
            ' InvalidCastException, even though the getter later returns the field as Object.
            DirectCast(o, frmMain).panelCreateOrAnalyze = DirectCast(value, WizardPanel)
        End Sub

        Friend Shared Sub AssignGrpCreateOrAnalyze(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).grpCreateOrAnalyze = DirectCast(value, GroupBox)
        End Sub

        Friend Shared Sub AssignRbCreateOnly(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).rbCreateOnly = DirectCast(value, RadioButton)
        End Sub

        Friend Shared Sub AssignRbAnalyzeExecution(ByVal o As Object, ByVal value As Object)
            ' rbAnalyzeExecution is bound through Handles to RadioButtonCheckedChanged. The button
            ' stored here becomes the one whose CheckedChanged shows or hides
            ' cbIncludeDTSFilesInSubdirectories.
            DirectCast(o, frmMain).rbAnalyzeExecution = DirectCast(value, RadioButton)
        End Sub

        Friend Shared Sub AssignRbCreateAndAnalyzeExecution(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).rbCreateAndAnalyzeExecution = DirectCast(value, RadioButton)
        End Sub

        Friend Shared Sub AssignLblStep1CreateOrAnalyze(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblStep1CreateOrAnalyze = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLblStep2CreateOrAnalyze(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblStep2CreateOrAnalyze = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLinkImporySnapshot(ByVal o As Object, ByVal value As Object)
            ' linkImporySnapshot is wired by Handles to CancelProfiling. Assigning here moves that
            ' wiring, so the LinkLabel stored last is the one whose click sets CancelFlag.
            DirectCast(o, frmMain).linkImporySnapshot = DirectCast(value, LinkLabel)
        End Sub

        Friend Shared Sub AssignPnlDetail(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).pnlDetail = DirectCast(value, Panel)
        End Sub

        Friend Shared Sub AssignRbAuditOutput(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).rbAuditOutput = DirectCast(value, RadioButton)
        End Sub

        Friend Shared Sub AssignRbSummaryOutput(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).rbSummaryOutput = DirectCast(value, RadioButton)
        End Sub

        Friend Shared Sub AssignLblContainerCount(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblContainerCount = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLblPackageCount(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblPackageCount = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLblFolderCount(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblFolderCount = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLblTotalContainerCount(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblTotalContainerCount = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLblTotalPackageCount(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblTotalPackageCount = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLblTotalFolderCount(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblTotalFolderCount = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignBtnEnqueuePackage(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).btnEnqueuePackage = DirectCast(value, Button)
        End Sub

        Friend Shared Sub AssignBtnRemovePackage(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).btnRemovePackage = DirectCast(value, Button)
        End Sub

        Friend Shared Sub AssignLblDTSPackageSource(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblDTSPackageSource = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignBtnClearAllItems(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).btnClearAllItems = DirectCast(value, Button)
        End Sub

        Friend Shared Sub AssignLblLabelFor_lblDTSPackageSource(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblLabelFor_lblDTSPackageSource = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLblLabel_lblConnectionCount(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblLabel_lblConnectionCount = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLblLabel_lblVariableCount(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblLabel_lblVariableCount = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLblLabel_lblTaskCount(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblLabel_lblTaskCount = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLblConnectionCount(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblConnectionCount = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLblVariableCount(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblVariableCount = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLblTaskCount(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblTaskCount = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignTxtMaxRows(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).txtMaxRows = DirectCast(value, TextBox)
        End Sub

        Friend Shared Sub AssignLblStep1RunReport(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblStep1RunReport = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLblStepOptionalStep4SelectedCount(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblStepOptionalStep4SelectedCount = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignBtnRemovePackageTotal(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).btnRemovePackageTotal = DirectCast(value, Button)
        End Sub

        Friend Shared Sub AssignBtnPrintReport(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).btnPrintReport = DirectCast(value, Button)
        End Sub

        Friend Shared Sub AssignBtnSaveReport(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).btnSaveReport = DirectCast(value, Button)
        End Sub

        Friend Shared Sub AssignGrpOptionsStep3(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).grpOptionsStep3 = DirectCast(value, GroupBox)
        End Sub

        Friend Shared Sub AssignCbIncludeWarningsList(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).cbIncludeWarningsList = DirectCast(value, CheckBox)
        End Sub

        Friend Shared Sub AssignCbIncludeComponentTypes(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).cbIncludeComponentTypes = DirectCast(value, CheckBox)
        End Sub

        Friend Shared Sub AssignCbIncludePackageConfig(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).cbIncludePackageConfig = DirectCast(value, CheckBox)
        End Sub

        Friend Shared Sub AssignLblLabel_chklstDetailLevel(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblLabel_chklstDetailLevel = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignTxtMaxConnectionStringLength(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).txtMaxConnectionStringLength = DirectCast(value, TextBox)
        End Sub

        Friend Shared Sub AssignLblLabel_txtMaxConnectionStringLength(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblLabel_txtMaxConnectionStringLength = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignTxtMaxBarLength(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).txtMaxBarLength = DirectCast(value, TextBox)
        End Sub

        Friend Shared Sub AssignLblLabel_txtMaxBarLength(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblLabel_txtMaxBarLength = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignTxtMaxPropertyLength(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).txtMaxPropertyLength = DirectCast(value, TextBox)
        End Sub

        Friend Shared Sub AssignBtnReportOptionsOk(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).btnReportOptionsOk = DirectCast(value, Button)
        End Sub

        Friend Shared Sub AssignBtnReportOptionsClearAllItems(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).btnReportOptionsClearAllItems = DirectCast(value, Button)
        End Sub

        Friend Shared Sub AssignLblProfileDetail(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblProfileDetail = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLblCurrentSummaryTotal(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblCurrentSummaryTotal = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignPanelSelectSnapshot(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).panelSelectSnapshot = DirectCast(value, WizardPanel)
        End Sub

        Friend Shared Sub AssignReportViewerInstances(ByVal o As Object, ByVal value As Object)
            ' The value must be the ReportViewer type from Microsoft.Reporting.WinForms. A viewer
            ' type from any other namespace is a different type and fails the cast.
            DirectCast(o, frmMain).reportViewerInstances = DirectCast(value, ReportViewer)
        End Sub

        Friend Shared Sub AssignLabelFor_reportViewerInstance(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).labelFor_reportViewerInstance = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignReportViewerExecutionHistory(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).reportViewerExecutionHistory = DirectCast(value, ReportViewer)
        End Sub

        Friend Shared Sub AssignPanelSelectTask(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).panelSelectTask = DirectCast(value, WizardPanel)
        End Sub

        Friend Shared Sub AssignLblStepOptionalStep4Duration(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblStepOptionalStep4Duration = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLinkOpenSnapshot(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).linkOpenSnapshot = DirectCast(value, LinkLabel)
        End Sub

        Friend Shared Sub AssignLblStep2SelectSnapshot(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblStep2SelectSnapshot = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLblStep1SelectSnapshot(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblStep1SelectSnapshot = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignBtnLoadSnapshot(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).btnLoadSnapshot = DirectCast(value, Button)
        End Sub

        Friend Shared Sub AssignColvPackageFile(ByVal o As Object, ByVal value As Object)
            ' ColumnHeader is a Component, not a Control. It is stored here but cannot go through
            ' AddControl, whose cast to Control would throw. A ListView shows it through its
            ' Columns collection instead.
            DirectCast(o, frmMain).colvPackageFile = DirectCast(value, ColumnHeader)
        End Sub

        Friend Shared Sub AssignBtnSelectSnapshot(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).btnSelectSnapshot = DirectCast(value, Button)
        End Sub

        Friend Shared Sub AssignPnlOptionalStep4(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).pnlOptionalStep4 = DirectCast(value, Panel)
        End Sub

        Friend Shared Sub AssignLblStepOptionalStep4(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblStepOptionalStep4 = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignCbLoadSaveSnapshotList(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).cbLoadSaveSnapshotList = DirectCast(value, CheckBox)
        End Sub

        Friend Shared Sub AssignBtnLoadHistory(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).btnLoadHistory = DirectCast(value, Button)
        End Sub

        Friend Shared Sub AssignLvTaskSelect(ByVal o As Object, ByVal value As Object)
            ' lvTaskSelect is wired by Handles to OnDiscoveredServerSelected. This assignment
            ' decides which list's selection is copied into txtProfilerCommand, and the previous
            ' list stops triggering that copy.
            DirectCast(o, frmMain).lvTaskSelect = DirectCast(value, ListView)
        End Sub

        Friend Shared Sub AssignColvTaskPackageName(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).colvTaskPackageName = DirectCast(value, ColumnHeader)
        End Sub

        Friend Shared Sub AssignColvTaskName(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).colvTaskName = DirectCast(value, ColumnHeader)
        End Sub

        Friend Shared Sub AssignColvTaskType(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).colvTaskType = DirectCast(value, ColumnHeader)
        End Sub

        Friend Shared Sub AssignColvTaskDuration(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).colvTaskDuration = DirectCast(value, ColumnHeader)
        End Sub

        Friend Shared Sub AssignLblStep2SelectTask(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblStep2SelectTask = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLblStep1SelectTask(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblStep1SelectTask = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLblStep3(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblStep3 = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLblServer(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblServer = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignRbFileSource(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).rbFileSource = DirectCast(value, RadioButton)
        End Sub

        Friend Shared Sub AssignLblConnectionStatus(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblConnectionStatus = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLblStep2Effects(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).lblStep2Effects = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignTxtAuditCommand(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).txtAuditCommand = DirectCast(value, TextBox)
        End Sub

        Friend Shared Sub AssignTxtOutputCommand(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).txtOutputCommand = DirectCast(value, TextBox)
        End Sub

        Friend Shared Sub AssignTxtLogFile(ByVal o As Object, ByVal value As Object)
            DirectCast(o, frmMain).txtLogFile = DirectCast(value, TextBox)
        End Sub

        Friend Shared Sub BeginInitObject(ByVal o As Object)
            ' Each BeginInit needs a matching EndInit on the same object. Until then, an
            ' ISupportInitialize object may defer applying the property values set on it.
            DirectCast(o, ISupportInitialize).BeginInit()
        End Sub

        Friend Shared Sub SuspendControlLayout(ByVal o As Object)
            ' SuspendLayout calls are counted. Each call needs its own ResumeLayout on the same
            ' control before layout runs for that control again.
            DirectCast(o, Control).SuspendLayout()
        End Sub

        Friend Shared Sub BeginInitObject2(ByVal o As Object)
            DirectCast(o, ISupportInitialize).BeginInit()
        End Sub

        Friend Shared Function GetPanelCreateOrAnalyze(ByVal o As Object) As Object
            ' The field is returned as stored. Before AssignPanelCreateOrAnalyze has run it is
            ' Nothing. DirectCast passes Nothing through, so a following setter such as
            ' SuspendControlLayout2 gets past its cast and then throws NullReferenceException on
            ' the member access.
            Return DirectCast(o, frmMain).panelCreateOrAnalyze
        End Function

        Friend Shared Sub SuspendControlLayout2(ByVal o As Object)
            ' The numbered SuspendControlLayout copies behave identically. The count they raise
            ' belongs to the control passed in, not to the helper, so a ResumeLayout on that
            ' control balances a call made through any of them.
            DirectCast(o, Control).SuspendLayout()
        End Sub

        Friend Shared Function GetGrpCreateOrAnalyze(ByVal o As Object) As Object
            ' The field is handed back as Object, and callers cast it again at the next step. For
            ' example, SuspendControlLayout3 casts it to Control, which a GroupBox satisfies.
            Return DirectCast(o, frmMain).grpCreateOrAnalyze
        End Function

        Friend Shared Sub SuspendControlLayout3(ByVal o As Object)
            DirectCast(o, Control).SuspendLayout()
        End Sub

        Friend Shared Function GetPnlDetail(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).pnlDetail
        End Function

        Friend Shared Sub SuspendControlLayout4(ByVal o As Object)
            DirectCast(o, Control).SuspendLayout()
        End Sub

        Friend Shared Sub SuspendControlLayout5(ByVal o As Object)
            DirectCast(o, Control).SuspendLayout()
        End Sub

        Friend Shared Function GetGrpOptionsStep3(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).grpOptionsStep3
        End Function

        Friend Shared Sub SuspendControlLayout6(ByVal o As Object)
            DirectCast(o, Control).SuspendLayout()
        End Sub

        Friend Shared Sub BeginInitObject3(ByVal o As Object)
            DirectCast(o, ISupportInitialize).BeginInit()
        End Sub

        Friend Shared Function GetPanelSelectSnapshot(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).panelSelectSnapshot
        End Function

        Friend Shared Sub SuspendControlLayout7(ByVal o As Object)
            DirectCast(o, Control).SuspendLayout()
        End Sub

        Friend Shared Function GetPanelSelectTask(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).panelSelectTask
        End Function

        Friend Shared Sub SuspendControlLayout8(ByVal o As Object)
            DirectCast(o, Control).SuspendLayout()
        End Sub

        Friend Shared Sub SuspendControlLayout9(ByVal o As Object)
            DirectCast(o, Control).SuspendLayout()
        End Sub

        Friend Shared Function GetPnlOptionalStep4(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).pnlOptionalStep4
        End Function

        Friend Shared Sub SuspendControlLayout10(ByVal o As Object)
            DirectCast(o, Control).SuspendLayout()
        End Sub

        Friend Shared Sub SuspendControlLayout11(ByVal o As Object)
            DirectCast(o, Control).SuspendLayout()
        End Sub

        Friend Shared Sub SetDataMember(ByVal o As Object, ByVal value As String)
            ' Setting DataMember makes the BindingSource resolve its list again against its
            ' current DataSource.
            DirectCast(o, BindingSource).DataMember = value
        End Sub

        Friend Shared Sub SetAnchor(ByVal o As Object, ByVal value As AnchorStyles)
            ' Anchored edges keep their distance from the matching edges of the parent when the
            ' parent is resized. The distances kept are those in effect when the anchor is set or
            ' the control is placed.
            DirectCast(o, Control).Anchor = value
        End Sub

        Friend Shared Function GetWhiteColor() As Color
            ' Color.White is a named known colour. Color equality also compares that naming state,
            ' so this value equals another Color.White. It does not equal Color.FromArgb(255, 255,
            ' 255, 255), even though the ARGB values match.
            Return Color.White
        End Function

        Friend Shared Sub SetBackColor(ByVal o As Object, ByVal value As Color)
            ' Child controls that have no BackColor of their own show the parent's value.
            DirectCast(o, Control).BackColor = value
        End Sub

        Friend Shared Function GetControls(ByVal o As Object) As Object
            ' The collection returned is live, so controls added to it join the parent
            ' immediately.
            Return DirectCast(o, Control).Controls
        End Function

        Friend Shared Function GetLinkAbout(ByVal o As Object) As Object
            ' GetLinkAbout through GetLinkAbout11 each read the linkAbout field at call time. If
            ' AssignLinkAbout runs between two of these calls, they return different controls, and
            ' later settings go to the new one.
            Return DirectCast(o, frmMain).linkAbout
        End Function

        Friend Shared Sub AddControl(ByVal o As Object, ByVal value As Object)
            ' If the control already has a parent, ControlCollection.Add removes it from that
            ' parent first. The new control goes to the end of the collection, which puts it
            ' behind earlier siblings in z-order.
            DirectCast(o, Control.ControlCollection).Add(DirectCast(value, Control))
        End Sub

        Friend Shared Function GetControls2(ByVal o As Object) As Object
            ' Each GetControls copy returns the live collection of whichever control it is given.
            ' The number in the name does not tie it to a particular parent.
            Return DirectCast(o, Control).Controls
        End Function

        Friend Shared Function GetLinkPackageUpdate(ByVal o As Object) As Object
            ' As with linkAbout, the numbered GetLinkPackageUpdate copies all read one field.
            ' Every setting applied through them lands on the single control stored by
            ' AssignLinkPackageUpdate.
            Return DirectCast(o, frmMain).linkPackageUpdate
        End Function

        Friend Shared Sub AddControl2(ByVal o As Object, ByVal value As Object)
            ' Each AddControl copy needs a ControlCollection, such as the one a GetControls helper
            ' returns, as its first argument. Passing the parent control itself fails the cast
            ' with InvalidCastException.
            DirectCast(o, Control.ControlCollection).Add(DirectCast(value, Control))
        End Sub

        Friend Shared Function GetControls3(ByVal o As Object) As Object
            Return DirectCast(o, Control).Controls
        End Function

        Friend Shared Sub AddControl3(ByVal o As Object, ByVal value As Object)
            DirectCast(o, Control.ControlCollection).Add(DirectCast(value, Control))
        End Sub

        Friend Shared Function GetControls4(ByVal o As Object) As Object
            Return DirectCast(o, Control).Controls
        End Function

        Friend Shared Function GetLinkSelectFolderSource(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkSelectFolderSource
        End Function

        Friend Shared Sub AddControl4(ByVal o As Object, ByVal value As Object)
            DirectCast(o, Control.ControlCollection).Add(DirectCast(value, Control))
        End Sub

        Friend Shared Function GetControls5(ByVal o As Object) As Object
            Return DirectCast(o, Control).Controls
        End Function

        Friend Shared Sub AddControl5(ByVal o As Object, ByVal value As Object)
            DirectCast(o, Control.ControlCollection).Add(DirectCast(value, Control))
        End Sub

        Friend Shared Function GetControls6(ByVal o As Object) As Object
            Return DirectCast(o, Control).Controls
        End Function

        Friend Shared Function GetLblStep1(ByVal o As Object) As Object
            ' lblStep1 is read from the field on each call, and GetLblStep1_2 to GetLblStep1_7
            ' repeat the same read. The whole group configures one label, provided AssignLblStep1
            ' has already stored it.
            Return DirectCast(o, frmMain).lblStep1
        End Function

        Friend Shared Sub AddControl6(ByVal o As Object, ByVal value As Object)
            DirectCast(o, Control.ControlCollection).Add(DirectCast(value, Control))
        End Sub

        Friend Shared Function GetControls7(ByVal o As Object) As Object
            Return DirectCast(o, Control).Controls
        End Function

        Friend Shared Function GetLblStep2(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).lblStep2
        End Function

        Friend Shared Sub AddControl7(ByVal o As Object, ByVal value As Object)
            DirectCast(o, Control.ControlCollection).Add(DirectCast(value, Control))
        End Sub

        Friend Shared Sub SetLocation(ByVal o As Object, ByVal value As Point)
            ' Location is measured in the parent's client coordinates.
            DirectCast(o, Control).Location = value
        End Sub

        Friend Shared Sub SetName(ByVal o As Object, ByVal value As String)
            ' ControlCollection string lookups, such as Find and the key indexer, match on Name.
            ' With duplicate names among siblings, the key indexer returns the first match.
            DirectCast(o, Control).Name = value
        End Sub

        Friend Shared Sub SetSize(ByVal o As Object, ByVal value As Size)
            DirectCast(o, Control).Size = value
        End Sub

        Friend Shared Sub SetTabIndex(ByVal o As Object, ByVal value As Integer)
            ' TabIndex is compared only among controls that share the same parent.
            DirectCast(o, Control).TabIndex = value
        End Sub

        Friend Shared Function GetLinkAbout2(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkAbout
        End Function

        Friend Shared Sub SetAnchor2(ByVal o As Object, ByVal value As AnchorStyles)
            DirectCast(o, Control).Anchor = value
        End Sub

        Friend Shared Function GetLinkAbout3(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkAbout
        End Function

        Friend Shared Function GetResourceObject(ByVal o As Object, ByVal name As String) As Object
            ' ResourceManager.GetObject returns Nothing when no resource has this name. The
            ' following SetImage call then stores Nothing, so the label shows no image rather than
            ' failing.
            Return DirectCast(o, ResourceManager).GetObject(name)
        End Function

        Friend Shared Sub SetImage(ByVal o As Object, ByVal value As Object)
            ' The cast is to Label, so this also accepts LinkLabel, which derives from Label.
            DirectCast(o, Label).Image = DirectCast(value, Image)
        End Sub

        Friend Shared Function GetLinkAbout4(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkAbout
        End Function

        Friend Shared Sub SetImageAlign(ByVal o As Object, ByVal value As ContentAlignment)
            ' ImageAlign places the image within the label's bounds independently of TextAlign.
            ' Both can share the same area.
            DirectCast(o, Label).ImageAlign = value
        End Sub

        Friend Shared Function GetLinkAbout5(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkAbout
        End Function

        Friend Shared Sub SetLocation2(ByVal o As Object, ByVal value As Point)
            DirectCast(o, Control).Location = value
        End Sub

        Friend Shared Function GetLinkAbout6(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkAbout
        End Function

        Friend Shared Sub SetName2(ByVal o As Object, ByVal value As String)
            DirectCast(o, Control).Name = value
        End Sub

        Friend Shared Function GetLinkAbout7(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkAbout
        End Function

        Friend Shared Sub SetSize2(ByVal o As Object, ByVal value As Size)
            DirectCast(o, Control).Size = value
        End Sub

        Friend Shared Function GetLinkAbout8(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkAbout
        End Function

        Friend Shared Sub SetTabIndex2(ByVal o As Object, ByVal value As Integer)
            DirectCast(o, Control).TabIndex = value
        End Sub

        Friend Shared Function GetLinkAbout9(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkAbout
        End Function

        Friend Shared Sub SetTabStop(ByVal o As Object, ByVal value As Boolean)
            ' Label.TabStop only matters for a LinkLabel that can take focus. For a LinkLabel, it
            ' decides whether Tab moves focus onto its links.
            DirectCast(o, Label).TabStop = value
        End Sub

        Friend Shared Function GetLinkAbout10(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkAbout
        End Function

        Friend Shared Sub SetText(ByVal o As Object, ByVal value As String)
            ' This cast needs a LinkLabel, so passing a plain Label throws InvalidCastException
            ' here. SetLabelText accepts any Label.
            DirectCast(o, LinkLabel).Text = value
        End Sub

        Friend Shared Function GetLinkAbout11(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkAbout
        End Function

        Friend Shared Sub SetTextAlign(ByVal o As Object, ByVal value As ContentAlignment)
            ' TextAlign takes effect only when the label is larger than its text. With AutoSize
            ' set to True, there is no spare space to align within.
            DirectCast(o, Label).TextAlign = value
        End Sub

        Friend Shared Function GetLinkPackageUpdate2(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkPackageUpdate
        End Function

        Friend Shared Sub SetAnchor3(ByVal o As Object, ByVal value As AnchorStyles)
            DirectCast(o, Control).Anchor = value
        End Sub

        Friend Shared Function GetLinkPackageUpdate3(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkPackageUpdate
        End Function

        Friend Shared Function GetResourceObject2(ByVal o As Object, ByVal name As String) As Object
            Return DirectCast(o, ResourceManager).GetObject(name)
        End Function

        Friend Shared Sub SetImage2(ByVal o As Object, ByVal value As Object)
            DirectCast(o, Label).Image = DirectCast(value, Image)
        End Sub

        Friend Shared Function GetLinkPackageUpdate4(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkPackageUpdate
        End Function

        Friend Shared Sub SetImageAlign2(ByVal o As Object, ByVal value As ContentAlignment)
            DirectCast(o, Label).ImageAlign = value
        End Sub

        Friend Shared Function GetLinkPackageUpdate5(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkPackageUpdate
        End Function

        Friend Shared Sub SetLocation3(ByVal o As Object, ByVal value As Point)
            DirectCast(o, Control).Location = value
        End Sub

        Friend Shared Function GetLinkPackageUpdate6(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkPackageUpdate
        End Function

        Friend Shared Sub SetName3(ByVal o As Object, ByVal value As String)
            DirectCast(o, Control).Name = value
        End Sub

        Friend Shared Function GetLinkPackageUpdate7(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkPackageUpdate
        End Function

        Friend Shared Sub SetSize3(ByVal o As Object, ByVal value As Size)
            DirectCast(o, Control).Size = value
        End Sub

        Friend Shared Function GetLinkPackageUpdate8(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkPackageUpdate
        End Function

        Friend Shared Sub SetTabIndex3(ByVal o As Object, ByVal value As Integer)
            DirectCast(o, Control).TabIndex = value
        End Sub

        Friend Shared Function GetLinkPackageUpdate9(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkPackageUpdate
        End Function

        Friend Shared Sub SetTabStop2(ByVal o As Object, ByVal value As Boolean)
            DirectCast(o, Label).TabStop = value
        End Sub

        Friend Shared Function GetLinkPackageUpdate10(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkPackageUpdate
        End Function

        Friend Shared Sub SetText2(ByVal o As Object, ByVal value As String)
            DirectCast(o, LinkLabel).Text = value
        End Sub

        Friend Shared Function GetLinkPackageUpdate11(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkPackageUpdate
        End Function

        Friend Shared Sub SetTextAlign2(ByVal o As Object, ByVal value As ContentAlignment)
            DirectCast(o, Label).TextAlign = value
        End Sub

        Friend Shared Sub SetAnchor4(ByVal o As Object, ByVal value As AnchorStyles)
            DirectCast(o, Control).Anchor = value
        End Sub

        Friend Shared Function GetResourceObject3(ByVal o As Object, ByVal name As String) As Object
            ' A resource stored under this name with another type, such as a string, is returned
            ' as it is. The following cast to Image in SetImage3 then throws InvalidCastException.
            Return DirectCast(o, ResourceManager).GetObject(name)
        End Function

        Friend Shared Sub SetImage3(ByVal o As Object, ByVal value As Object)
            DirectCast(o, Label).Image = DirectCast(value, Image)
        End Sub

        Friend Shared Sub SetImageAlign3(ByVal o As Object, ByVal value As ContentAlignment)
            DirectCast(o, Label).ImageAlign = value
        End Sub

        Friend Shared Sub SetLocation4(ByVal o As Object, ByVal value As Point)
            DirectCast(o, Control).Location = value
        End Sub

        Friend Shared Sub SetName4(ByVal o As Object, ByVal value As String)
            DirectCast(o, Control).Name = value
        End Sub

        Friend Shared Sub SetSize4(ByVal o As Object, ByVal value As Size)
            DirectCast(o, Control).Size = value
        End Sub

        Friend Shared Sub SetTabIndex4(ByVal o As Object, ByVal value As Integer)
            DirectCast(o, Control).TabIndex = value
        End Sub

        Friend Shared Sub SetTabStop3(ByVal o As Object, ByVal value As Boolean)
            DirectCast(o, Label).TabStop = value
        End Sub

        Friend Shared Sub SetText3(ByVal o As Object, ByVal value As String)
            DirectCast(o, LinkLabel).Text = value
        End Sub

        Friend Shared Sub SetTextAlign3(ByVal o As Object, ByVal value As ContentAlignment)
            DirectCast(o, Label).TextAlign = value
        End Sub

        Friend Shared Function GetLinkSelectFolderSource2(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkSelectFolderSource
        End Function

        Friend Shared Sub SetAnchor5(ByVal o As Object, ByVal value As AnchorStyles)
            DirectCast(o, Control).Anchor = value
        End Sub

        Friend Shared Function GetLinkSelectFolderSource3(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkSelectFolderSource
        End Function

        Friend Shared Function GetResourceObject4(ByVal o As Object, ByVal name As String) As Object
            Return DirectCast(o, ResourceManager).GetObject(name)
        End Function

        Friend Shared Sub SetImage4(ByVal o As Object, ByVal value As Object)
            DirectCast(o, Label).Image = DirectCast(value, Image)
        End Sub

        Friend Shared Function GetLinkSelectFolderSource4(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkSelectFolderSource
        End Function

        Friend Shared Sub SetImageAlign4(ByVal o As Object, ByVal value As ContentAlignment)
            DirectCast(o, Label).ImageAlign = value
        End Sub

        Friend Shared Function GetLinkSelectFolderSource5(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkSelectFolderSource
        End Function

        Friend Shared Sub SetLocation5(ByVal o As Object, ByVal value As Point)
            DirectCast(o, Control).Location = value
        End Sub

        Friend Shared Function GetLinkSelectFolderSource6(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkSelectFolderSource
        End Function

        Friend Shared Sub SetName5(ByVal o As Object, ByVal value As String)
            DirectCast(o, Control).Name = value
        End Sub

        Friend Shared Function GetLinkSelectFolderSource7(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkSelectFolderSource
        End Function

        Friend Shared Sub SetSize5(ByVal o As Object, ByVal value As Size)
            DirectCast(o, Control).Size = value
        End Sub

        Friend Shared Function GetLinkSelectFolderSource8(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkSelectFolderSource
        End Function

        Friend Shared Sub SetTabIndex5(ByVal o As Object, ByVal value As Integer)
            DirectCast(o, Control).TabIndex = value
        End Sub

        Friend Shared Function GetLinkSelectFolderSource9(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkSelectFolderSource
        End Function

        Friend Shared Sub SetTabStop4(ByVal o As Object, ByVal value As Boolean)
            DirectCast(o, Label).TabStop = value
        End Sub

        Friend Shared Function GetLinkSelectFolderSource10(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkSelectFolderSource
        End Function

        Friend Shared Sub SetText4(ByVal o As Object, ByVal value As String)
            DirectCast(o, LinkLabel).Text = value
        End Sub

        Friend Shared Function GetLinkSelectFolderSource11(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkSelectFolderSource
        End Function

        Friend Shared Sub SetTextAlign4(ByVal o As Object, ByVal value As ContentAlignment)
            DirectCast(o, Label).TextAlign = value
        End Sub

        Friend Shared Function GetLinkSelectFolderSource12(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).linkSelectFolderSource
        End Function

        Friend Shared Sub SetVisible(ByVal o As Object, ByVal value As Boolean)
            ' A hidden control also hides its children, but it stays in its parent's Controls
            ' collection.
            DirectCast(o, Control).Visible = value
        End Sub

        Friend Shared Sub SetAnchor6(ByVal o As Object, ByVal value As AnchorStyles)
            DirectCast(o, Control).Anchor = value
        End Sub

        Friend Shared Function GetResourceObject5(ByVal o As Object, ByVal name As String) As Object
            Return DirectCast(o, ResourceManager).GetObject(name)
        End Function

        Friend Shared Sub AssignPictureBoxImage(ByVal o As Object, ByVal value As Object)
            ' If the resource lookup returned Nothing, the picture box is left without an image.
            DirectCast(o, PictureBox).Image = DirectCast(value, Image)
        End Sub

        Friend Shared Sub SetLocation6(ByVal o As Object, ByVal value As Point)
            DirectCast(o, Control).Location = value
        End Sub

        Friend Shared Sub SetName6(ByVal o As Object, ByVal value As String)
            DirectCast(o, Control).Name = value
        End Sub

        Friend Shared Sub SetSize6(ByVal o As Object, ByVal value As Size)
            ' A PictureBox crops or stretches its image according to its SizeMode. The Size set
            ' here does not resize the image itself.
            DirectCast(o, Control).Size = value
        End Sub

        Friend Shared Sub SetPictureBoxTabIndex(ByVal o As Object, ByVal value As Integer)
            ' The cast is to PictureBox, not Control, so any other control type throws here.
            DirectCast(o, PictureBox).TabIndex = value
        End Sub

        Friend Shared Sub SetPictureBoxTabStop(ByVal o As Object, ByVal value As Boolean)
            ' A PictureBox cannot take focus, so this value has no effect on tab navigation.
            DirectCast(o, PictureBox).TabStop = value
        End Sub

        Friend Shared Function GetLblStep1_2(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).lblStep1
        End Function

        Friend Shared Sub SetAnchor7(ByVal o As Object, ByVal value As AnchorStyles)
            DirectCast(o, Control).Anchor = value
        End Sub

        Friend Shared Function GetLblStep1_3(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).lblStep1
        End Function

        Friend Shared Sub SetLocation7(ByVal o As Object, ByVal value As Point)
            DirectCast(o, Control).Location = value
        End Sub

        Friend Shared Function GetLblStep1_4(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).lblStep1
        End Function

        Friend Shared Sub SetName7(ByVal o As Object, ByVal value As String)
            DirectCast(o, Control).Name = value
        End Sub

        Friend Shared Function GetLblStep1_5(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).lblStep1
        End Function

        Friend Shared Sub SetSize7(ByVal o As Object, ByVal value As Size)
            ' If AutoSize is set to True for this label later, this size is replaced.
            DirectCast(o, Control).Size = value
        End Sub

        Friend Shared Function GetLblStep1_6(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).lblStep1
        End Function

        Friend Shared Sub SetTabIndex6(ByVal o As Object, ByVal value As Integer)
            DirectCast(o, Control).TabIndex = value
        End Sub

        Friend Shared Function GetLblStep1_7(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).lblStep1
        End Function

        Friend Shared Sub SetLabelText(ByVal o As Object, ByVal value As String)
            ' This accepts any Label, including LinkLabel.
            DirectCast(o, Label).Text = value
        End Sub

        Friend Shared Function GetLblStep2_2(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).lblStep2
        End Function

        Friend Shared Sub SetAutoSize(ByVal o As Object, ByVal value As Boolean)
            ' With AutoSize set to True, the label computes its size from its text and font, so a
            ' Size assigned before or after is replaced by the computed one.
            DirectCast(o, Label).AutoSize = value
        End Sub

        Friend Shared Function GetLblStep2_3(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).lblStep2
        End Function

        Friend Shared Sub SetFont(ByVal o As Object, ByVal value As Object)
            ' The value must be a Font. Any other type throws InvalidCastException.
            DirectCast(o, Control).Font = DirectCast(value, Font)
        End Sub

        Friend Shared Function GetLblStep2_4(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).lblStep2
        End Function

        Friend Shared Sub SetLocation8(ByVal o As Object, ByVal value As Point)
            DirectCast(o, Control).Location = value
        End Sub

        Friend Shared Function GetLblStep2_5(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).lblStep2
        End Function

        Friend Shared Sub SetName8(ByVal o As Object, ByVal value As String)
            DirectCast(o, Control).Name = value
        End Sub

        Friend Shared Function GetLblStep2_6(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).lblStep2
        End Function

        Friend Shared Sub SetSize8(ByVal o As Object, ByVal value As Size)
            DirectCast(o, Control).Size = value
        End Sub

        Friend Shared Function GetLblStep2_7(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).lblStep2
        End Function

        Friend Shared Sub SetTabIndex7(ByVal o As Object, ByVal value As Integer)
            DirectCast(o, Control).TabIndex = value
        End Sub

        Friend Shared Function GetLblStep2_8(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).lblStep2
        End Function

        Friend Shared Sub SetLabelText2(ByVal o As Object, ByVal value As String)
            DirectCast(o, Label).Text = value
        End Sub

        Friend Shared Function GetResourceObject6(ByVal o As Object, ByVal name As String) As Object
            Return DirectCast(o, ResourceManager).GetObject(name)
        End Function

        Friend Shared Sub SetImageStream(ByVal o As Object, ByVal value As Object)
            ' This replaces the image list's images with those in the ImageListStreamer. It has to
            ' happen before the SetImageKey calls, because key names are attached by index to the
            ' images that are loaded at that moment.
            DirectCast(o, ImageList).ImageStream = DirectCast(value, ImageListStreamer)
        End Sub

        Friend Shared Function GetTransparentColor() As Color
            Return Color.Transparent
        End Function

        Friend Shared Sub SetTransparentColor(ByVal o As Object, ByVal value As Color)
            ' Color.Transparent keys out no opaque colour, so only the images' own transparency
            ' applies.
            DirectCast(o, ImageList).TransparentColor = value
        End Sub

        Friend Shared Function GetImages(ByVal o As Object) As Object
            ' The collection returned is live, so key names set through it apply directly to this
            ' image list.
            Return DirectCast(o, ImageList).Images
        End Function

        Friend Shared Sub SetImageKey(ByVal o As Object, ByVal index As Integer, ByVal key As String)
            ' SetKeyName needs 0 <= index < Images.Count. For example, with 12 images loaded,
            ' indexes 0 to 11 work and index 12 throws ArgumentOutOfRangeException.
            DirectCast(o, ImageList.ImageCollection).SetKeyName(index, key)
        End Sub

        Friend Shared Function GetImages2(ByVal o As Object) As Object
            Return DirectCast(o, ImageList).Images
        End Function

        Friend Shared Sub SetImageKey2(ByVal o As Object, ByVal index As Integer, ByVal key As String)
            ' The same index rule applies: the index must be below Images.Count of the list whose
            ' stream was assigned.
            DirectCast(o, ImageList.ImageCollection).SetKeyName(index, key)
        End Sub

        Friend Shared Function GetImages3(ByVal o As Object) As Object
            Return DirectCast(o, ImageList).Images
        End Function

        Friend Shared Sub SetImageKey3(ByVal o As Object, ByVal index As Integer, ByVal key As String)
            ' SetKeyName only labels the image at that index and does not move or copy it. A
            ' control that refers to the image by index keeps the same picture. Later lookups by
            ' key ignore case, so two keys that differ only in case resolve to the first matching
            ' index.
            DirectCast(o, ImageList.ImageCollection).SetKeyName(index, key)
        End Sub

        Friend Shared Function GetImages4(ByVal o As Object) As Object
            Return DirectCast(o, ImageList).Images
        End Function

        Friend Shared Sub SetImageKey4(ByVal o As Object, ByVal index As Integer, ByVal key As String)
            DirectCast(o, ImageList.ImageCollection).SetKeyName(index, key)
        End Sub

        Friend Shared Function GetImages5(ByVal o As Object) As Object
            Return DirectCast(o, ImageList).Images
        End Function

        Friend Shared Sub SetImageKey5(ByVal o As Object, ByVal index As Integer, ByVal key As String)
            DirectCast(o, ImageList.ImageCollection).SetKeyName(index, key)
        End Sub

        Friend Shared Function GetImages6(ByVal o As Object) As Object
            Return DirectCast(o, ImageList).Images
        End Function

        Friend Shared Sub SetImageKey6(ByVal o As Object, ByVal index As Integer, ByVal key As String)
            DirectCast(o, ImageList.ImageCollection).SetKeyName(index, key)
        End Sub

        Friend Shared Function GetImages7(ByVal o As Object) As Object
            Return DirectCast(o, ImageList).Images
        End Function

        Friend Shared Sub SetImageKey7(ByVal o As Object, ByVal index As Integer, ByVal key As String)
            DirectCast(o, ImageList.ImageCollection).SetKeyName(index, key)
        End Sub

        Friend Shared Function GetImages8(ByVal o As Object) As Object
            Return DirectCast(o, ImageList).Images
        End Function

        Friend Shared Sub SetImageKey8(ByVal o As Object, ByVal index As Integer, ByVal key As String)
            DirectCast(o, ImageList.ImageCollection).SetKeyName(index, key)
        End Sub

        Friend Shared Function GetImages9(ByVal o As Object) As Object
            Return DirectCast(o, ImageList).Images
        End Function

        Friend Shared Sub SetImageKey9(ByVal o As Object, ByVal index As Integer, ByVal key As String)
            DirectCast(o, ImageList.ImageCollection).SetKeyName(index, key)
        End Sub

        Friend Shared Function GetImages10(ByVal o As Object) As Object
            Return DirectCast(o, ImageList).Images
        End Function

        Friend Shared Sub SetImageKey10(ByVal o As Object, ByVal index As Integer, ByVal key As String)
            DirectCast(o, ImageList.ImageCollection).SetKeyName(index, key)
        End Sub

        Friend Shared Function GetImages11(ByVal o As Object) As Object
            Return DirectCast(o, ImageList).Images
        End Function

        Friend Shared Sub SetImageKey11(ByVal o As Object, ByVal index As Integer, ByVal key As String)
            DirectCast(o, ImageList.ImageCollection).SetKeyName(index, key)
        End Sub

        Friend Shared Function GetImages12(ByVal o As Object) As Object
            Return DirectCast(o, ImageList).Images
        End Function

        Friend Shared Sub SetImageKey12(ByVal o As Object, ByVal index As Integer, ByVal key As String)
            DirectCast(o, ImageList.ImageCollection).SetKeyName(index, key)
        End Sub

        Friend Shared Function GetImages13(ByVal o As Object) As Object
            Return DirectCast(o, ImageList).Images
        End Function

        Friend Shared Sub SetImageKey13(ByVal o As Object, ByVal index As Integer, ByVal key As String)
            DirectCast(o, ImageList.ImageCollection).SetKeyName(index, key)
        End Sub

        Friend Shared Function GetImages14(ByVal o As Object) As Object
            Return DirectCast(o, ImageList).Images
        End Function

        Friend Shared Sub SetImageKey14(ByVal o As Object, ByVal index As Integer, ByVal key As String)
            DirectCast(o, ImageList.ImageCollection).SetKeyName(index, key)
        End Sub

        Friend Shared Function GetImages15(ByVal o As Object) As Object
            Return DirectCast(o, ImageList).Images
        End Function

        Friend Shared Sub SetImageKey15(ByVal o As Object, ByVal index As Integer, ByVal key As String)
            DirectCast(o, ImageList.ImageCollection).SetKeyName(index, key)
        End Sub

        Friend Shared Function GetImages16(ByVal o As Object) As Object
            Return DirectCast(o, ImageList).Images
        End Function

        Friend Shared Function GetLvTaskSelect(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).lvTaskSelect
        End Function

        Friend Shared Function GetSelectedItems(ByVal o As Object) As Object
            ' SelectedItems reflects the ListView's selection at the moment it is read. A ListView
            ' in virtual mode throws InvalidOperationException here, and its selection has to be
            ' read through SelectedIndices instead.
            Return DirectCast(o, ListView).SelectedItems
        End Function

        Friend Shared Function GetSelectedCount(ByVal o As Object) As Integer
            ' This returns Integer rather than Object, so OnDiscoveredServerSelected can compare
            ' it with 0 directly. An empty selection gives 0, not an error.
            Return DirectCast(o, ListView.SelectedListViewItemCollection).Count
        End Function

        Friend Shared Function GetLvTaskSelect2(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).lvTaskSelect
        End Function

        Friend Shared Function GetSelectedItems2(ByVal o As Object) As Object
            Return DirectCast(o, ListView).SelectedItems
        End Function

        Friend Shared Function GetSelectedItemAt(ByVal o As Object, ByVal index As Integer) As Object
            ' The indexer needs 0 <= index < Count. For example, with one item selected, index 0
            ' returns it and index 1 throws ArgumentOutOfRangeException.
            ' OnDiscoveredServerSelected reads index 0 only after finding Count > 0.
            Return DirectCast(o, ListView.SelectedListViewItemCollection)(index)
        End Function

        Friend Shared Function GetItemText(ByVal o As Object) As Object
            ' Text is the item's first-column text only. Subitem text shown in later columns is
            ' not included.
            Return DirectCast(o, ListViewItem).Text
        End Function

        Friend Shared Function GetTxtProfilerCommand(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).txtProfilerCommand
        End Function

        Friend Shared Sub SetTextBoxValue(ByVal o As Object, ByVal value As Object)
            ' CStr turns the Object from GetItemText back into a String. For that caller the value
            ' already is a ListViewItem's Text string, so the conversion leaves it unchanged.
            DirectCast(o, TextBox).Text = CStr(value)
        End Sub

        Friend Shared Sub StartProcessForUrl(ByVal url As String)
            ' The Process that Process.Start returns is discarded, so this returns without waiting
            ' for or tracking what was opened. Any exception from the start goes back to the
            ' caller, which in OnAboutLinkClicked is its Try.
            Process.Start(url)
        End Sub

        Friend Shared Function GetOProfiler(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).oProfiler
        End Function

        Friend Shared Function GetRbOutputFile(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).rbOutputFile
        End Function

        Friend Shared Function IsRadioChecked(ByVal o As Object) As Boolean
            ' Checked is read at the moment of the call. For ShowWarningMessage that is after a
            ' click has already checked an AutoCheck button.
            Return DirectCast(o, RadioButton).Checked
        End Function

        Friend Shared Function ShowErrorBox(ByVal prompt As Object, ByVal style As MsgBoxStyle, ByVal title As Object) As MsgBoxResult
            ' MsgBox is modal and blocks the UI thread until the user closes the box. Exclamation
            ' alone adds no buttons beyond OK, and ShowWarningMessage ignores the returned result.
            ' MsgBox turns the prompt and title Objects into strings.
            Return MsgBox(prompt, style, title)
        End Function

        Friend Shared Function IsRadioChecked2(ByVal o As Object) As Boolean
            ' This behaves the same as IsRadioChecked. RadioButtonCheckedChanged uses this copy on
            ' its sender after casting it to RadioButton.
            Return DirectCast(o, RadioButton).Checked
        End Function

        Friend Shared Function GetCbIncludeDTSFilesInSubdirectories(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).cbIncludeDTSFilesInSubdirectories
        End Function

        Friend Shared Sub SetVisible2(ByVal o As Object, ByVal value As Boolean)
            DirectCast(o, Control).Visible = value
        End Sub

        Friend Shared Function GetCbIncludeDTSFilesInSubdirectories2(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).cbIncludeDTSFilesInSubdirectories
        End Function

        Friend Shared Sub SetVisible3(ByVal o As Object, ByVal value As Boolean)
            DirectCast(o, Control).Visible = value
        End Sub

        Friend Shared Function GetLblVariableCount(ByVal o As Object) As Object
            Return DirectCast(o, frmMain).lblVariableCount
        End Function

        Friend Shared Function ConcatTwoForLabel(ByVal a As Object, ByVal b As String) As String
            ' Because the first argument is typed Object, the call binds to String.Concat(Object,
            ' Object). That overload treats Nothing as an empty string and calls ToString on any
            ' other value. A symbol of Nothing therefore yields just b, and a non-string symbol is
            ' written in its ToString form.
            Return String.Concat(a, b)
        End Function

        Friend Shared Function GetCurrencySymbol(ByVal o As Object) As Object
            ' CurrancySymbol is read from the form on every call and passed on as Object without
            ' conversion. ConcatTwoForLabel decides how it becomes text.
            Return DirectCast(o, frmMain).CurrancySymbol
        End Function

        Friend Shared Sub SetLabelText3(ByVal o As Object, ByVal value As String)
            ' This is the copy RefreshReportHeader uses to write lblVariableCount. It accepts any
            ' Label, so it replaces the label's whole text on each call.
            DirectCast(o, Label).Text = value
        End Sub

    End Class
End Class
