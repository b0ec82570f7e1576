<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables"

    ''' <summary>
    ''' Only components added to this container are disposed in Dispose below. A component
    ''' created without it has to be disposed some other way.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These controls are Friend so other code in the same assembly can reach them. They are
    ''' WithEvents so event handlers in this class can bind to them with Handles clauses.
    ''' Renaming a field breaks every Handles clause that names it.
    ''' </summary>
    Friend WithEvents wizMigration As ZENMEFEN.Controls.Wizard
    Friend WithEvents wpStorageType As ZENMEFEN.Controls.WizardPanel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents lblSubHeader As System.Windows.Forms.Label
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents lineHeader As ZENMEFEN.Controls.Line
    Friend WithEvents pnlSource As System.Windows.Forms.Panel
    Friend WithEvents cmdBrowseDTSPath As System.Windows.Forms.Button
    Friend WithEvents txtDTSPath As System.Windows.Forms.TextBox
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents chkDTSWindowsAuth As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtDTSPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDTSUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDTSServer As System.Windows.Forms.TextBox
    Friend WithEvents rbFromSQL As System.Windows.Forms.RadioButton
    Friend WithEvents rbFromFile As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents wpSelectPackages As ZENMEFEN.Controls.WizardPanel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents smallImageList As System.Windows.Forms.ImageList
    Friend WithEvents tooltipBalloon As System.Windows.Forms.ToolTip
    Friend WithEvents wpProfileReport As ZENMEFEN.Controls.WizardPanel
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

    Friend WithEvents rvProfiler1 As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents ProfilerObjectsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents timerCounterRefresh As System.Windows.Forms.Timer
    Friend WithEvents rvProfiler2 As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents linkHomePage As System.Windows.Forms.LinkLabel
    Friend WithEvents linkRegistration2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents wpProfileEstimate As ZENMEFEN.Controls.WizardPanel
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents cmdSaveEstimate As System.Windows.Forms.Button
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtOtherTime As System.Windows.Forms.TextBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents lblDevCostUnit As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents txtDevCost As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents txtOtherTimeDTSxChange As System.Windows.Forms.TextBox
    Friend WithEvents cmdLoadDefaultEstimate As System.Windows.Forms.Button
    Friend WithEvents cmdLoadEstimate As System.Windows.Forms.Button
    Friend WithEvents cmdSaveAsEstimate As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAdditionalTimeConsolidateConn As System.Windows.Forms.CheckBox
    Friend WithEvents chkAdditionalTimeSharedConfigFile As System.Windows.Forms.CheckBox
    Friend WithEvents chkAdditionalTimeEventHangleLogging As System.Windows.Forms.CheckBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents txtAdditionalTimeConsolidateConn As System.Windows.Forms.TextBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents txtAdditionalTimeSharedConfigFile As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtAdditionalTimeEventHangleLogging As System.Windows.Forms.TextBox
    Friend WithEvents cmdTaskFilterUnSelectAll As System.Windows.Forms.Button
    Friend WithEvents cmdTaskFilterSelectAll As System.Windows.Forms.Button
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents lstTaskFilter As System.Windows.Forms.CheckedListBox
    Friend WithEvents dgvEstimateByTask As System.Windows.Forms.DataGridView
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblSupport As System.Windows.Forms.LinkLabel
    Friend WithEvents linkCheckUpdate As System.Windows.Forms.LinkLabel
    Friend WithEvents lstDTSPackages As ZENMEFEN.Controls.ListItemSearch
    Friend WithEvents cmdManualTasks As System.Windows.Forms.Button
    Friend WithEvents cmdInvertSelection As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lvLocationList As System.Windows.Forms.ListView
    Friend WithEvents cmdAddToList As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmdRemoveFromList As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents colSource As System.Windows.Forms.ColumnHeader
    Friend WithEvents colUserName As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rbInclude As System.Windows.Forms.RadioButton
    Friend WithEvents rbExclude As System.Windows.Forms.RadioButton
    Friend WithEvents chkExpandPackageDetail As System.Windows.Forms.CheckBox
    Friend WithEvents cmdDiscover As System.Windows.Forms.Button
    Friend WithEvents lvSqlServers As System.Windows.Forms.ListView
    Friend WithEvents colServer As System.Windows.Forms.ColumnHeader
    Friend WithEvents colVersion As System.Windows.Forms.ColumnHeader
    Friend WithEvents colIsClustered As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDTSCount As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkCountDTS As System.Windows.Forms.CheckBox
    Friend WithEvents lblAutoDiscovery As System.Windows.Forms.Label
    Friend WithEvents linkProfilerVideo As System.Windows.Forms.LinkLabel
    Friend WithEvents lblCancelNote As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbPkgTaskSummary As System.Windows.Forms.RadioButton
    Friend WithEvents rbPkgTaskDetail As System.Windows.Forms.RadioButton
    Friend WithEvents rbLocationSummary As System.Windows.Forms.RadioButton
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents rvProfiler3 As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmbCurrancy As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' This Integer constant shares its name with the inherited Control.DefaultMargin property,
    ''' which is a Padding, and shadows it. Inside this class the name always means the
    ''' constant, so code that needs the base margin has to go through MyBase.
    ''' </summary>
    Private Const DefaultMargin As Integer = 10
    Private Const DefaultSpacing As Integer = 15

    Private _autoCompleteStrings As System.Windows.Forms.AutoCompleteStringCollection
    Private _selectedFilePath As String
    Private _profileFolder As String
    Private _reportTitle As String
    Private _lastSearchText As String
    Private _currentPackageName As String

    Private _appAssembly As System.Reflection.Assembly
    Private _overwriteOption As PW.Common.WrapperGlobalDef.enumOverwriteOption
    Private _locationTable As System.Data.DataTable
    ''' <summary>
    ''' Each of these flags is a single Boolean per form instance, so it cannot track
    ''' overlapping runs of the same operation.
    ''' </summary>
    Private _isLoading As Boolean
    Private _isDiscovering As Boolean
    Private _isProfiling As Boolean
    Private _estimateTable As System.Data.DataTable
    Private _taskTable As System.Data.DataTable
    Private _selectedLocationItem As System.Windows.Forms.ListViewItem
    Private _wizardMode As enumWizardMode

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
    Private _lastSender As Object
    Private _pendingCount As Integer
    Private _isCancelled As Boolean
    Private _pendingItems As System.Collections.ArrayList
    Private _isDirty As Boolean
    Private _isEstimateSaved As Boolean
    Private _isUpdateChecked As Boolean
    Private _isCurrencyListed As Boolean

    ''' <summary>
    ''' Because this is Shared, one list serves every frmMain instance and lives as long as the
    ''' application domain, not as long as any single form.
    ''' </summary>
    Private Shared _sharedItems As System.Collections.ArrayList = New System.Collections.ArrayList()

#End Region

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method by default when only user
    ''' code is being debugged.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, where disposing is
        ' True. On the finalizer path they may already have been finalized, so they are left
        ' alone. AndAlso short-circuits, so Dispose is never called on a container that was
        ' never created.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' This runs outside the If so the base Form always releases its own resources,
        ' including when there is no container or the call comes from the finalizer. It comes
        ' after the container so the components are gone before the form itself.
        MyBase.Dispose(disposing)
    End Sub

End Class
