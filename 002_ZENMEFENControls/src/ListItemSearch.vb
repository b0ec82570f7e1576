Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class ListItemSearch

    Inherits System.Windows.Forms.UserControl

#Region "Controls"
    Private _components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these fields, and assigning a new instance to a
    ''' field moves its handlers to that instance.
    ''' </summary>
    Friend WithEvents txtSearchFilter As System.Windows.Forms.TextBox
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents cmdClearFilter As System.Windows.Forms.Button
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents lblSelected As System.Windows.Forms.Label
    Friend WithEvents lvItemsSelected As System.Windows.Forms.ListView
    Friend WithEvents cmdUnselectAll As System.Windows.Forms.Button
    Friend WithEvents cmdSelectAll As System.Windows.Forms.Button
    Friend WithEvents lvColChk As System.Windows.Forms.ColumnHeader
    Friend WithEvents smallImageList As System.Windows.Forms.ImageList
    Friend WithEvents lvColPkgName As System.Windows.Forms.ColumnHeader
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents cmdFilter As System.Windows.Forms.Button
    Friend WithEvents toolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lstSelected As System.Windows.Forms.ListBox
    Friend WithEvents label5 As System.Windows.Forms.Label
    Friend WithEvents cmdRemoveItemFromSelection As System.Windows.Forms.Button
    Friend WithEvents lvColLastExecDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvColJobName As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvColJobCreateDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvColStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkJobDetail As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSaveGrid As System.Windows.Forms.Button
    Friend WithEvents saveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lvColLastMigrated As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvColLastMigrationStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkShowLastMigation As System.Windows.Forms.CheckBox
    Friend WithEvents pnlJobDetail As System.Windows.Forms.Panel
    Friend WithEvents cmdCopyToClipBoard As System.Windows.Forms.Button
    Friend WithEvents lvColLocation As System.Windows.Forms.ColumnHeader
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents updownFrom As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents updownTo As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdRemoveAll As System.Windows.Forms.Button

#End Region

#Region "Class variables"
    Private _hostControl As Control
    ''' <summary>
    ''' These start as empty instances, not Nothing, so they can be used before any load.
    ''' </summary>
    Private _allItems As New ZENMEFEN.Common.ListItemCollection
    Private _selectedItems As New ZENMEFEN.Common.ListItemCollection
    Private _filteredItems As New ZENMEFEN.Common.ListItemCollection
    Private _isFiltering As Boolean
    Private _isLoading As Boolean
    Private _highlightColor As Color = Color.LightGreen
    Private _backColor As Color = Color.White
    ''' <summary>
    ''' Starts at -1, meaning no item is selected yet.
    ''' </summary>
    Private _selectedIndex As Integer = -1
    Private _jobTable As DataTable
    Private _migrationTable As DataTable
    Private _pendingItems As ArrayList
    Private _isBusy As Boolean

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Child controls exist only after InitializeComponent has run, so constructor code that uses
    ''' them must come after that call.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()

    End Sub

#End Region

#Region "Dispose"
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Runs cleanup only on an explicit Dispose call. A finalizer pass must not touch other
        ' managed objects, so the container is skipped then. The Nothing check covers a control
        ' that never created a container.
        If disposing AndAlso Not (_components Is Nothing) Then
            _components.Dispose()
        End If
        ' Always reached, so the base control still frees its child controls and window handle
        ' when the container is absent.
        MyBase.Dispose(disposing)
    End Sub

#End Region
End Class
