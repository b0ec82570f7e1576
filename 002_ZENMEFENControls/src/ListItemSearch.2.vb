Partial Public Class ListItemSearch
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents SearchTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents RefreshButton As System.Windows.Forms.Button
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents ItemListView As System.Windows.Forms.ListView
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents ItemColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents IconImageList As System.Windows.Forms.ImageList
    Friend WithEvents StatusColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ResultListBox As System.Windows.Forms.ListBox
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents DetailButton As System.Windows.Forms.Button
    Friend WithEvents FirstColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents SecondColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ThirdColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents FourthColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents SelectAllCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ExportButton As System.Windows.Forms.Button
    Friend WithEvents ExportFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents TimeColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents DurationColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ShowDetailCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents ProgressColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ProgressLabel As System.Windows.Forms.Label
    Friend WithEvents PageNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents ElapsedLabel As System.Windows.Forms.Label
    Friend WithEvents StepLabel As System.Windows.Forms.Label
    Friend WithEvents ThresholdUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents StopButton As System.Windows.Forms.Button

#Region " Event "

    Public Event ItemCheck As ItemCheckEventHandler
    Public Event LoadingStart As LoadingStartEventHandler
    Public Event LoadingFinish As LoadingFinishEventHandler
    Public Event Information As InformationEventHandler

    Public Event RequestJobDetail As RequestJobDetailEventHandler
    Public Event RequestMigrationDetail As RequestMigrationDetailEventHandler

    Public Property SupportMultiLocation As Boolean
        Get
            Return _isFiltering
        End Get
        Set(ByVal value As Boolean)
            _isFiltering = value
        End Set
    End Property
#End Region

#Region " Manage Job Detail seperate view"

    ''' <summary>
    ''' True opens the job detail view and False opens the migration detail view.
    ''' </summary>
    Public Sub ShowHideJobDetail(ByVal bVisible As Boolean, Optional ByVal ShowHideCheckBox As Boolean = True)
        ' Pass False for ShowHideCheckBox to switch the view without changing SelectAllCheckBox.
        If ShowHideCheckBox Then Me.SelectAllCheckBox.Checked = bVisible
        If bVisible = False Then
            Me.OpenMigrationDetail()
        Else
            Me.OpenJobDetail()
        End If
    End Sub

    Private Sub UpdateDetailScroll(ByVal bShow As Boolean)
        If bShow = False Then
            ' Removes the column only when it is present, so a call with False on a view without
            ' it does nothing.
            If Me.ItemListView.Columns.IndexOf(Me.ProgressColumnHeader) >= 0 Then
                Me.ItemListView.Columns.Remove(Me.ProgressColumnHeader)
            End If
        Else
            ' Returns early when the progress column is already in the list, so repeated calls
            ' with True never add it twice.
            If Me.ItemListView.Columns.IndexOf(Me.ProgressColumnHeader) >= 0 Then Exit Sub
            Dim index As Integer = Me.ItemListView.Columns.Add(Me.ProgressColumnHeader)
            ' Add appends at the end, so the returned index is the new column's position; its
            ' width is always reset to 100 on each re-add.
            Me.ItemListView.Columns(index).Width = 100
        End If
    End Sub

#End Region

#Region " Manage Migration Detail seperate view"

    ''' <summary>
    ''' True opens the job detail view and False opens the migration detail view. ShowDetailCheckBox
    ''' is kept in step unless ShowHideCheckBox is False.
    ''' </summary>
    Public Sub ShowHideMigrationDetail(ByVal bVisible As Boolean, Optional ByVal ShowHideCheckBox As Boolean = True)
        If ShowHideCheckBox Then Me.ShowDetailCheckBox.Checked = bVisible
        If bVisible = False Then
            Me.OpenMigrationDetail()
        Else
            Me.OpenJobDetail()
        End If
    End Sub

    Private Sub ArrangeDetailControls()
        ' The four columns are removed together, and only the first one's presence is checked for
        ' all of them. After one removal, later calls do nothing.
        If Not (Me.ItemListView.Columns.IndexOf(Me.FirstColumnHeader) < 0) Then
            Me.ItemListView.Columns.Remove(Me.FirstColumnHeader)
            Me.ItemListView.Columns.Remove(Me.SecondColumnHeader)
            Me.ItemListView.Columns.Remove(Me.ThirdColumnHeader)
            Me.ItemListView.Columns.Remove(Me.FourthColumnHeader)
        End If
    End Sub

#End Region 'Manage Migration Detail seperate view

End Class
