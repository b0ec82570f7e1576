' A Windows Forms user control that pairs a filter row (text box plus From/To position boxes) with
' a checkbox list view, a side list box of selections and bottom buttons for checking, job and
' migration detail, saving and copying. The set of checked items lives in _checkedItems.
' ClearCheckedItems empties it together with the side list, then refreshes the buttons, which are
' enabled only while that collection holds anything. AllItemsChecked runs the same handlers as the
' check buttons, search text changes are passed on to OnFilterChanged, and a second handler raises
' LoadingFinish.
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class ListItemSearch

    Inherits System.Windows.Forms.UserControl

#Region "Controls"
    ''' <summary>
    ''' The container passed to the ImageList and ToolTip constructors, so disposing it in Dispose
    ''' also disposes those two components.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer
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
    ''' <summary>
    ''' Hidden; holds the delimited GUID list of the checked packages.
    ''' </summary>
    Friend WithEvents txtSelectedPkgGUIDList As System.Windows.Forms.TextBox

#End Region

#Region "Class variables"
    Private _hostControl As Control
    Private _items As New ZENMEFEN.Common.ListItemCollection
    ''' <summary>
    ''' Its Count is all that ShowEnablleDisableButtonsForCheckedItems reads to decide the state of
    ''' the uncheck and remove buttons.
    ''' </summary>
    Private _checkedItems As New ZENMEFEN.Common.ListItemCollection
    Private _filteredItems As New ZENMEFEN.Common.ListItemCollection
    Private _supportMultiLocation As Boolean
    Private _isLoading As Boolean
    Private _selectedColor As Color = Color.LightGreen
    Private _unSelectedColor As Color = Color.White
    ''' <summary>
    ''' Starts at -1, meaning no column is sorted yet.
    ''' </summary>
    Private _sortColumnIndex As Integer = -1
    Private _jobTable As DataTable
    Private _migrationTable As DataTable
    Private _pendingItems As ArrayList
    Private _isBusy As Boolean

#End Region

#Region "Constructor"
    ''' <summary>
    ''' The field initializers (the empty collections, the two colors and the sort index of -1) run
    ''' right after MyBase.New, before InitializeComponent builds the child controls.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()

    End Sub

#End Region

#Region "InitializeComponent"
    ''' <summary>
    ''' Creates and lays out the child controls: the filter row at the top, the list with the
    ''' selected list beside it, and the check, detail and export controls at the bottom. The job,
    ''' migration and location columns are created here but added to the list only when shown.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.txtSearchFilter = New System.Windows.Forms.TextBox()
        Me.label1 = New System.Windows.Forms.Label()
        Me.cmdClearFilter = New System.Windows.Forms.Button()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.label4 = New System.Windows.Forms.Label()
        Me.lblSelected = New System.Windows.Forms.Label()
        Me.lvItemsSelected = New System.Windows.Forms.ListView()
        Me.cmdUnselectAll = New System.Windows.Forms.Button()
        Me.cmdSelectAll = New System.Windows.Forms.Button()
        Me.lvColChk = New System.Windows.Forms.ColumnHeader()
        Me.smallImageList = New System.Windows.Forms.ImageList(Me._components)
        Me.lvColPkgName = New System.Windows.Forms.ColumnHeader()
        Me.label2 = New System.Windows.Forms.Label()
        Me.cmdFilter = New System.Windows.Forms.Button()
        Me.toolTip1 = New System.Windows.Forms.ToolTip(Me._components)
        Me.lstSelected = New System.Windows.Forms.ListBox()
        Me.label5 = New System.Windows.Forms.Label()
        Me.cmdRemoveItemFromSelection = New System.Windows.Forms.Button()
        Me.lvColLastExecDate = New System.Windows.Forms.ColumnHeader()
        Me.lvColJobName = New System.Windows.Forms.ColumnHeader()
        Me.lvColJobCreateDate = New System.Windows.Forms.ColumnHeader()
        Me.lvColStatus = New System.Windows.Forms.ColumnHeader()
        Me.chkJobDetail = New System.Windows.Forms.CheckBox()
        Me.cmdSaveGrid = New System.Windows.Forms.Button()
        Me.saveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.lvColLastMigrated = New System.Windows.Forms.ColumnHeader()
        Me.lvColLastMigrationStatus = New System.Windows.Forms.ColumnHeader()
        Me.chkShowLastMigation = New System.Windows.Forms.CheckBox()
        Me.pnlJobDetail = New System.Windows.Forms.Panel()
        Me.cmdCopyToClipBoard = New System.Windows.Forms.Button()
        Me.lvColLocation = New System.Windows.Forms.ColumnHeader()
        Me.label3 = New System.Windows.Forms.Label()
        Me.updownFrom = New System.Windows.Forms.NumericUpDown()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.updownTo = New System.Windows.Forms.NumericUpDown()
        Me.cmdRemoveAll = New System.Windows.Forms.Button()
        Me.txtSelectedPkgGUIDList = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        Dim oTop As AnchorStyles = AnchorStyles.Top Or AnchorStyles.Left
        Dim oBottom As AnchorStyles = AnchorStyles.Bottom Or AnchorStyles.Left
        Dim oBottomRight As AnchorStyles = AnchorStyles.Bottom Or AnchorStyles.Right
        '
        'filter row
        '
        Me.label1.SetBounds(3, 6, 40, 16) : Me.label1.Text = "Filter:" : Me.label1.Anchor = oTop
        Me.txtSearchFilter.SetBounds(45, 3, 200, 20) : Me.txtSearchFilter.Anchor = oTop
        Me.cmdFilter.SetBounds(250, 2, 60, 22) : Me.cmdFilter.Text = "Filter" : Me.cmdFilter.Anchor = oTop
        Me.cmdClearFilter.SetBounds(313, 2, 60, 22) : Me.cmdClearFilter.Text = "Clear" : Me.cmdClearFilter.Anchor = oTop
        Me.lblFrom.SetBounds(380, 6, 35, 16) : Me.lblFrom.Text = "From" : Me.lblFrom.Anchor = oTop
        Me.updownFrom.SetBounds(415, 3, 55, 20) : Me.updownFrom.Maximum = 1000000 : Me.updownFrom.Anchor = oTop
        Me.lblTo.SetBounds(475, 6, 22, 16) : Me.lblTo.Text = "To" : Me.lblTo.Anchor = oTop
        Me.updownTo.SetBounds(497, 3, 55, 20) : Me.updownTo.Maximum = 1000000 : Me.updownTo.Anchor = oTop
        Me.label2.SetBounds(557, 6, 5, 16) : Me.label2.Anchor = oTop
        Me.toolTip1.SetToolTip(Me.updownFrom, "First item position (0 = all)")
        Me.toolTip1.SetToolTip(Me.updownTo, "Last item position (0 = all)")
        '
        'smallImageList: header images for ascending, descending and unsorted columns, under the
        'keys OnColumnClick and ResetSorting set
        '
        Me.smallImageList.ImageSize = New Size(16, 16)
        For iImage As Integer = 0 To 2
            Dim oBitmap As New Bitmap(16, 16)
            Using g As Graphics = Graphics.FromImage(oBitmap)
                If iImage = 0 Then g.FillPolygon(Brushes.Gray, New Point() {New Point(4, 11), New Point(12, 11), New Point(8, 5)})
                If iImage = 1 Then g.FillPolygon(Brushes.Gray, New Point() {New Point(4, 5), New Point(12, 5), New Point(8, 11)})
            End Using
            Me.smallImageList.Images.Add(LImportServices.GetMessageById(iImage), oBitmap)
        Next
        '
        'lvItemsSelected
        '
        Me.lvColChk.Text = "" : Me.lvColChk.Width = 24
        Me.lvColPkgName.Text = "Name" : Me.lvColPkgName.Width = 300
        Me.lvColLastExecDate.Text = "Next run date"
        Me.lvColJobName.Text = "Job name"
        Me.lvColJobCreateDate.Text = "Next run time"
        Me.lvColStatus.Text = "Job type"
        Me.lvColLastMigrated.Text = "Last migrated"
        Me.lvColLastMigrationStatus.Text = "Migration status"
        Me.lvColLocation.Text = "Location"
        Me.lvItemsSelected.Columns.AddRange(New ColumnHeader() {Me.lvColChk, Me.lvColPkgName})
        Me.lvItemsSelected.CheckBoxes = True
        Me.lvItemsSelected.FullRowSelect = True
        Me.lvItemsSelected.HideSelection = False
        Me.lvItemsSelected.View = View.Details
        Me.lvItemsSelected.SmallImageList = Me.smallImageList
        Me.lvItemsSelected.SetBounds(3, 28, 560, 200)
        Me.lvItemsSelected.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        '
        'selected list
        '
        Me.label5.SetBounds(568, 28, 200, 16) : Me.label5.Text = "Selected:" : Me.label5.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Me.lstSelected.SetBounds(568, 46, 210, 134)
        Me.lstSelected.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Right
        Me.cmdRemoveItemFromSelection.SetBounds(568, 184, 100, 22) : Me.cmdRemoveItemFromSelection.Text = "Remove"
        Me.cmdRemoveAll.SetBounds(672, 184, 100, 22) : Me.cmdRemoveAll.Text = "Remove all"
        Me.cmdRemoveItemFromSelection.Anchor = oBottomRight : Me.cmdRemoveAll.Anchor = oBottomRight
        Me.cmdRemoveItemFromSelection.Enabled = False : Me.cmdRemoveAll.Enabled = False
        '
        'bottom rows
        '
        Me.cmdSelectAll.SetBounds(3, 232, 80, 22) : Me.cmdSelectAll.Text = "Check all" : Me.cmdSelectAll.Anchor = oBottom
        Me.cmdUnselectAll.SetBounds(86, 232, 80, 22) : Me.cmdUnselectAll.Text = "Uncheck all" : Me.cmdUnselectAll.Anchor = oBottom
        Me.cmdUnselectAll.Enabled = False
        Me.pnlJobDetail.SetBounds(170, 230, 250, 26) : Me.pnlJobDetail.Anchor = oBottom
        Me.chkJobDetail.SetBounds(0, 4, 100, 20) : Me.chkJobDetail.Text = "Show jobs"
        Me.chkShowLastMigation.SetBounds(100, 4, 150, 20) : Me.chkShowLastMigation.Text = "Show last migration"
        Me.pnlJobDetail.Controls.AddRange(New Control() {Me.chkJobDetail, Me.chkShowLastMigation})
        Me.cmdSaveGrid.SetBounds(424, 232, 65, 22) : Me.cmdSaveGrid.Text = "Save..." : Me.cmdSaveGrid.Anchor = oBottom
        Me.cmdCopyToClipBoard.SetBounds(492, 232, 65, 22) : Me.cmdCopyToClipBoard.Text = "Copy" : Me.cmdCopyToClipBoard.Anchor = oBottom
        Me.label4.SetBounds(568, 212, 55, 16) : Me.label4.Text = "Items:" : Me.label4.Anchor = oBottomRight
        Me.lblTotal.SetBounds(625, 212, 150, 16) : Me.lblTotal.Anchor = oBottomRight
        Me.label3.SetBounds(568, 236, 55, 16) : Me.label3.Text = "Checked:" : Me.label3.Anchor = oBottomRight
        Me.lblSelected.SetBounds(625, 236, 150, 16) : Me.lblSelected.Anchor = oBottomRight
        Me.saveFileDialog1.Filter = "Text files|*.txt|All files|*.*"
        Me.txtSelectedPkgGUIDList.Visible = False
        '
        'ListItemSearch
        '
        Me.Controls.AddRange(New Control() {Me.label1, Me.txtSearchFilter, Me.cmdFilter, Me.cmdClearFilter, Me.lblFrom, Me.updownFrom, Me.lblTo, Me.updownTo, Me.label2, _
            Me.lvItemsSelected, Me.label5, Me.lstSelected, Me.cmdRemoveItemFromSelection, Me.cmdRemoveAll, Me.cmdSelectAll, Me.cmdUnselectAll, _
            Me.pnlJobDetail, Me.cmdSaveGrid, Me.cmdCopyToClipBoard, Me.label4, Me.lblTotal, Me.label3, Me.lblSelected, Me.txtSelectedPkgGUIDList})
        Me.Name = "ListItemSearch"
        Me.Size = New Size(783, 262)
        Me.ResumeLayout(False)

    End Sub

#End Region

#Region "Members the code and the host call"
    ''' <summary>
    ''' Setting True checks every row in the list and False unchecks all, as the two buttons do.
    ''' </summary>
    Public WriteOnly Property AllItemsChecked() As Boolean
        Set(ByVal value As Boolean)
            ' Passing Me and EventArgs.Empty runs the handlers exactly as a button click would, so
            ' any checked-state bookkeeping they do applies here too.
            If value Then Me.CheckAllItems(Me, EventArgs.Empty) Else Me.UncheckAllItems(Me, EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' The search box. A TextBox given here takes over from the built-in one (the WithEvents field
    ''' moves its handlers to it); Nothing keeps the current box.
    ''' </summary>
    Public Property SearchTextBox() As TextBox
        Get
            Return Me.txtSearchFilter
        End Get
        Set(ByVal value As TextBox)
            ' Only the field is reassigned: the new box is neither added to Controls nor
            ' positioned, and the built-in box stays on the control.
            If value IsNot Nothing Then Me.txtSearchFilter = value
        End Set
    End Property

    Private Sub ClearCheckedItems()
        ' The collection and the visible list are cleared together so lstSelected never shows
        ' entries the collection no longer holds.
        Me._checkedItems.Clear()
        Me.lstSelected.Items.Clear()
        ' This must run after the clear because it reads the collection's Count. For example, with
        ' three items checked, Count becomes 0 here and all three buttons turn disabled.
        Me.ShowEnablleDisableButtonsForCheckedItems()
    End Sub

    ''' <summary>
    ''' The uncheck and remove buttons work only while something is checked.
    ''' </summary>
    Private Sub ShowEnablleDisableButtonsForCheckedItems()
        ' With Count 2 this is True and the three buttons enable. With Count 0 they return to the
        ' disabled state that InitializeComponent gives them.
        Dim bAnyChecked As Boolean = Me._checkedItems.Count > 0
        Me.cmdUnselectAll.Enabled = bAnyChecked
        Me.cmdRemoveItemFromSelection.Enabled = bAnyChecked
        Me.cmdRemoveAll.Enabled = bAnyChecked
    End Sub

    ''' <summary>
    ''' The search text changed: the filter buttons follow it.
    ''' </summary>
    Private Sub RaiseSearchEvent(ByVal sender As Object, ByVal e As EventArgs)
        ' The sender and arguments are ignored, so any text box bound to this handler triggers the
        ' same refresh.
        Me.OnFilterChanged()
    End Sub

    Private Sub RaiseFinishEvent(ByVal sender As Object, ByVal e As EventArgs)
        ' LoadingFinish takes no arguments, so listeners learn only that loading ended, not which
        ' object raised it.
        RaiseEvent LoadingFinish()
    End Sub

#End Region

#Region "Dispose"
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose (disposing True), not from a
        ' finalizer; the base call below runs in both cases and disposes the child controls.
        If disposing AndAlso Not (_components Is Nothing) Then
            _components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region
End Class
