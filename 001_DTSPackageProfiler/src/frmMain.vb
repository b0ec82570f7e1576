' A Windows Forms window for profiling DTS packages, and this part of the class holds its state
' rather than its logic. It declares every control, dialog, binding source, timer and report
' viewer as a WithEvents field, plus the private fields that track the current wizard step,
' counts, selection, busy flags and working data tables. Methods elsewhere in the class attach
' handlers to these fields through Handles clauses and read or change the shared state. Dispose
' ends the form's life: it releases the component container first and then the Form itself.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables"

    ''' <summary>
    ''' Container for non-visual components such as the image list, tool tip, timer and binding
    ''' sources. Dispose releases it as one unit, so a component placed in it needs no separate
    ''' cleanup. It stays Nothing until something assigns it, which is why Dispose checks it first.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the wizard and its panels WithEvents lets methods in this class handle their
    ''' events with Handles clauses. If one of these fields is reassigned, those handlers are moved
    ''' to the new instance automatically.
    ''' </summary>
    Friend WithEvents panelWizard As ZENMEFEN.Controls.Wizard
    Friend WithEvents panelHistory As ZENMEFEN.Controls.WizardPanel
    Friend WithEvents lblConnectionHeader As System.Windows.Forms.Label
    Friend WithEvents panelTop As System.Windows.Forms.Panel
    Friend WithEvents lblStep1 As System.Windows.Forms.Label
    Friend WithEvents lblStep2 As System.Windows.Forms.Label
    Friend WithEvents line1 As ZENMEFEN.Controls.Line
    Friend WithEvents pnlOptionalStep4 As System.Windows.Forms.Panel
    Friend WithEvents btnBrowseFile As System.Windows.Forms.Button
    Friend WithEvents txtAuditCommand As System.Windows.Forms.TextBox
    Friend WithEvents lblStep2SelectTask As System.Windows.Forms.Label
    Friend WithEvents cbLogToFile As System.Windows.Forms.CheckBox
    Friend WithEvents lblStep1SelectTask As System.Windows.Forms.Label
    Friend WithEvents txtOutputCommand As System.Windows.Forms.TextBox
    Friend WithEvents lblStep3 As System.Windows.Forms.Label
    Friend WithEvents txtLogFile As System.Windows.Forms.TextBox
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents txtProfilerCommand As System.Windows.Forms.TextBox
    Friend WithEvents rbOutputFile As System.Windows.Forms.RadioButton
    Friend WithEvents rbFileSource As System.Windows.Forms.RadioButton
    Friend WithEvents lblConnectionStatus As System.Windows.Forms.Label
    Friend WithEvents panelSelectTask As ZENMEFEN.Controls.WizardPanel
    Friend WithEvents lblStepOptionalStep4Duration As System.Windows.Forms.Label
    Friend WithEvents folderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents _imageListWizard As System.Windows.Forms.ImageList
    Friend WithEvents ToolTipMain As System.Windows.Forms.ToolTip
    Friend WithEvents panelSelectSnapshot As ZENMEFEN.Controls.WizardPanel
    Friend WithEvents SaveFileDialogOutput As System.Windows.Forms.SaveFileDialog

    ''' <summary>
    ''' Each of these three ReportViewer fields (execution history, operation history and instances)
    ''' is a separate viewer. Each one needs its own report and data source.
    ''' </summary>
    Friend WithEvents reportViewerExecutionHistory As Microsoft.Reporting.WinForms.ReportViewer
    ''' <summary>
    ''' A BindingSource sits between a data source and the controls bound to it. Changing its
    ''' DataSource or Filter refreshes every bound control without rebinding them one by one.
    ''' </summary>
    Friend WithEvents _bindingSourceListItemDurationDetail As System.Windows.Forms.BindingSource
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread. Its handler can therefore update the
    ''' controls declared here directly, without Invoke.
    ''' </summary>
    Friend WithEvents _timerCheckPackageLoad As System.Windows.Forms.Timer
    Friend WithEvents reportViewerOperationHistory As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents linkSelectFolderOutput As System.Windows.Forms.LinkLabel
    Friend WithEvents linkSelectFolderSource As System.Windows.Forms.LinkLabel
    Friend WithEvents labelFor_reportViewerInstance As System.Windows.Forms.Label
    Friend WithEvents panelCreateOrAnalyze As ZENMEFEN.Controls.WizardPanel
    Friend WithEvents lblDTSPackageSource As System.Windows.Forms.Label
    Friend WithEvents btnClearAllItems As System.Windows.Forms.Button
    Friend WithEvents lblLabelFor_lblDTSPackageSource As System.Windows.Forms.Label
    Friend WithEvents grpConnections As System.Windows.Forms.GroupBox
    Friend WithEvents lblLabel_lblConnectionCount As System.Windows.Forms.Label
    Friend WithEvents lblLabel_lblVariableCount As System.Windows.Forms.Label
    Friend WithEvents txtInputFolder As System.Windows.Forms.TextBox
    Friend WithEvents lblLabel_lblTaskCount As System.Windows.Forms.Label
    Friend WithEvents lblConnectionCount As System.Windows.Forms.Label
    Friend WithEvents lblVariableCount As System.Windows.Forms.Label
    Friend WithEvents lblTaskCount As System.Windows.Forms.Label
    Friend WithEvents txtMaxRows As System.Windows.Forms.TextBox
    Friend WithEvents lblStep1RunReport As System.Windows.Forms.Label
    Friend WithEvents lblStepOptionalStep4SelectedCount As System.Windows.Forms.Label
    Friend WithEvents txtOutputFolder As System.Windows.Forms.TextBox
    Friend WithEvents btnRemovePackageTotal As System.Windows.Forms.Button
    Friend WithEvents btnPrintReport As System.Windows.Forms.Button
    Friend WithEvents btnSaveReport As System.Windows.Forms.Button
    Friend WithEvents grpOptionsStep3 As System.Windows.Forms.GroupBox
    Friend WithEvents cbIncludeWarningsList As System.Windows.Forms.CheckBox
    Friend WithEvents cbIncludeComponentTypes As System.Windows.Forms.CheckBox
    Friend WithEvents cbIncludePackageConfig As System.Windows.Forms.CheckBox
    Friend WithEvents lblLabel_chklstDetailLevel As System.Windows.Forms.Label
    Friend WithEvents txtMaxConnectionStringLength As System.Windows.Forms.TextBox
    Friend WithEvents lblLabel_txtMaxConnectionStringLength As System.Windows.Forms.Label
    Friend WithEvents txtMaxBarLength As System.Windows.Forms.TextBox
    Friend WithEvents lblLabel_txtMaxBarLength As System.Windows.Forms.Label
    Friend WithEvents txtMaxPropertyLength As System.Windows.Forms.TextBox
    Friend WithEvents btnReportOptionsOk As System.Windows.Forms.Button
    Friend WithEvents btnReportOptionsClearAllItems As System.Windows.Forms.Button
    Friend WithEvents lblProfileDetail As System.Windows.Forms.Label
    ''' <summary>
    ''' Typed as TaskCheckedListBox rather than a framework control. Its members and behaviour come
    ''' from that type, not from CheckedListBox.
    ''' </summary>
    Friend WithEvents chklstDetailLevel As TaskCheckedListBox
    Friend WithEvents lstSelectedItems As System.Windows.Forms.DataGridView
    Friend WithEvents lblCurrentSummaryTotal As System.Windows.Forms.Label
    Friend WithEvents dlgOpenSnapshot As System.Windows.Forms.OpenFileDialog
    Friend WithEvents linkAbout As System.Windows.Forms.LinkLabel
    Friend WithEvents linkPackageUpdate As System.Windows.Forms.LinkLabel
    Friend WithEvents lstItems As ZENMEFEN.Controls.ListItemSearch
    Friend WithEvents btnRemovePackage As System.Windows.Forms.Button
    Friend WithEvents btnEnqueuePackage As System.Windows.Forms.Button
    Friend WithEvents lblTotalFolderCount As System.Windows.Forms.Label
    Friend WithEvents lblTotalPackageCount As System.Windows.Forms.Label
    Friend WithEvents lblTotalContainerCount As System.Windows.Forms.Label
    Friend WithEvents lblFolderCount As System.Windows.Forms.Label
    Friend WithEvents lblPackageCount As System.Windows.Forms.Label
    Friend WithEvents lblContainerCount As System.Windows.Forms.Label
    Friend WithEvents lv As System.Windows.Forms.ListView
    Friend WithEvents btnSelectSnapshot As System.Windows.Forms.Button
    Friend WithEvents lblStep2SelectSnapshot As System.Windows.Forms.Label
    Friend WithEvents btnLoadSnapshot As System.Windows.Forms.Button
    Friend WithEvents lblStep1SelectSnapshot As System.Windows.Forms.Label
    Friend WithEvents colvPackageFile As System.Windows.Forms.ColumnHeader
    Friend WithEvents colvDateAndTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnlDetail As System.Windows.Forms.Panel
    Friend WithEvents rbAuditOutput As System.Windows.Forms.RadioButton
    Friend WithEvents rbSummaryOutput As System.Windows.Forms.RadioButton
    Friend WithEvents cbIncludeDTSFilesInSubdirectories As System.Windows.Forms.CheckBox
    Friend WithEvents btnLoadHistory As System.Windows.Forms.Button
    Friend WithEvents lvTaskSelect As System.Windows.Forms.ListView
    Friend WithEvents colvTaskPackageName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colvTaskName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colvTaskDuration As System.Windows.Forms.ColumnHeader
    Friend WithEvents colvTaskType As System.Windows.Forms.ColumnHeader
    Friend WithEvents cbLoadSaveSnapshotList As System.Windows.Forms.CheckBox
    Friend WithEvents lblStepOptionalStep4 As System.Windows.Forms.Label
    Friend WithEvents linkOpenSnapshot As System.Windows.Forms.LinkLabel
    Friend WithEvents linkImporySnapshot As System.Windows.Forms.LinkLabel
    Friend WithEvents grpCreateOrAnalyze As System.Windows.Forms.GroupBox
    Friend WithEvents rbCreateAndAnalyzeExecution As System.Windows.Forms.RadioButton
    Friend WithEvents rbAnalyzeExecution As System.Windows.Forms.RadioButton
    Friend WithEvents rbCreateOnly As System.Windows.Forms.RadioButton
    Friend WithEvents lblStep1CreateOrAnalyze As System.Windows.Forms.Label
    Friend WithEvents lblStep2CreateOrAnalyze As System.Windows.Forms.Label
    Friend WithEvents reportViewerInstances As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents lblStep2Effects As System.Windows.Forms.Label
    Friend WithEvents cboAuditFilter As System.Windows.Forms.ComboBox
    Friend WithEvents tabPropertyGridContainer As System.Windows.Forms.TabControl
    Friend WithEvents optAllConnections As System.Windows.Forms.RadioButton
    Friend WithEvents cboConnections As System.Windows.Forms.ComboBox
    Friend WithEvents bsPackages As System.Windows.Forms.BindingSource
    Friend WithEvents txtMaintenanceRate As System.Windows.Forms.TextBox
    Friend WithEvents txtLicenseCount As System.Windows.Forms.TextBox
    Friend WithEvents txtLicensePrice As System.Windows.Forms.TextBox
    Friend WithEvents chbTaskNameFilter As System.Windows.Forms.CheckBox
    Friend WithEvents txtTaskNameFilter As System.Windows.Forms.TextBox
    Friend WithEvents chbTaskDescriptionFilter As System.Windows.Forms.CheckBox
    Friend WithEvents txtTaskDescriptionFilter As System.Windows.Forms.TextBox
    Friend WithEvents chbTaskTypeFilter As System.Windows.Forms.CheckBox
    Friend WithEvents txtTaskTypeFilter As System.Windows.Forms.TextBox
    Friend WithEvents cmbServer As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFTPServer As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Inside this class the bare name DefaultMargin means this Integer constant. It hides the
    ''' inherited Control.DefaultMargin property, which is a Padding, so MyBase.DefaultMargin is
    ''' needed to reach the inherited value.
    ''' </summary>
    Private Const DefaultMargin As Integer = 10
    Private Const DefaultSpacing As Integer = 15

    ''' <summary>
    ''' Created with the field, so it is never Nothing once the form is constructed. Strings can be
    ''' added to it before any text box uses it as a custom auto-complete source.
    ''' </summary>
    Private _autoCompleteStrings As New System.Windows.Forms.AutoCompleteStringCollection
    Private _selectedFilePath As String
    Private _profileFolder As String
    Private _reportTitle As String
    Private _lastSearchText As String
    Private _currentPackageName As String

    Private _appAssembly As System.Reflection.Assembly
    ''' <summary>
    ''' Holds one value of the enumOverwriteOption enum. Until it is assigned, it has that enum's
    ''' zero value.
    ''' </summary>
    Private _overwriteOption As ZENMEFEN.Common.WrapperGlobalDef.enumOverwriteOption
    ''' <summary>
    ''' These DataTable fields (task estimates, estimates and tasks) have no initializer. Each is
    ''' Nothing until a method assigns a table, so code that reads one before then gets a
    ''' NullReferenceException.
    ''' </summary>
    Private _taskEstimateTable As System.Data.DataTable
    ''' <summary>
    ''' The flags _isLoading, _isDiscovering and _isProfiling all start False. Each one only means
    ''' something while the code that sets it keeps it in step with the work actually running.
    ''' </summary>
    Private _isLoading As Boolean
    Private _isDiscovering As Boolean
    Private _isProfiling As Boolean
    Private _estimateTable As System.Data.DataTable
    Private _taskTable As System.Data.DataTable
    ''' <summary>
    ''' Holds a reference to an item that belongs to a ListView, not a copy. After that item is
    ''' removed from its list, the reference still points to the detached item.
    ''' </summary>
    Private _selectedLocationItem As System.Windows.Forms.ListViewItem
    ''' <summary>
    ''' Starts at enumWizardMode's zero value until it is assigned.
    ''' </summary>
    Private _wizardMode As enumWizardMode

    ''' <summary>
    ''' Every Integer counter from here to _pendingCount starts at 0. Any method that divides by
    ''' _pageCount, _packageCount or a similar count must handle the zero case itself.
    ''' </summary>
    Private _currentStep As Integer
    Private _pageCount As Integer
    Private _packageCount As Integer
    Private _taskCount As Integer
    Private _selectedCount As Integer
    Private _totalRows As Integer
    Private _locationCount As Integer
    Private _serverCount As Integer
    Private _selectedIndex As Integer
    Private _retryCount As Integer
    ''' <summary>
    ''' Object reference that starts as Nothing. Code that reads it has to test for Nothing before
    ''' casting it to a control type.
    ''' </summary>
    Private _lastSender As Object
    Private _pendingCount As Integer
    Private _isCancelled As Boolean
    ''' <summary>
    ''' Declared without New, unlike _sharedItems below, so it is Nothing until assigned. Calling
    ''' Add before then throws.
    ''' </summary>
    Private _pendingItems As System.Collections.ArrayList
    ''' <summary>
    ''' The three SQL Server version flags start False. They only become True when some method
    ''' explicitly sets them.
    ''' </summary>
    Private _isSql2000Found As Boolean
    Private _isSql2008Found As Boolean
    Private _isSql2012Found As Boolean
    Private _isCurrencyListed As Boolean

    ''' <summary>
    ''' Shared, so one list is created the first time the type is used and every frmMain instance
    ''' sees it. Items added through one form stay visible to all the others for the life of the
    ''' application domain. ArrayList does no locking of its own.
    ''' </summary>
    Private Shared _sharedItems As System.Collections.ArrayList = New System.Collections.ArrayList()

#End Region

    ''' <summary>
    ''' The debugger steps over this method and treats it as non-user code. Breakpoints placed
    ''' inside it may not stop under Just My Code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True when Dispose() is called explicitly or the form is closed, and False
        ' when the finalizer calls in. Managed components are only disposed in the True case,
        ' because during finalization they may already have been collected. The Nothing test
        ' covers a form that never got a container.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' Runs in both the disposing and finalizer paths, and always after the container is
        ' released. It lets Form free its window handle and dispose its child controls. Leaving it
        ' out would leak those resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
