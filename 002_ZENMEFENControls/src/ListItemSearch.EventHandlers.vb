' Drives the interactive side of a list-search user control: a checkbox list view of candidate
' items, a list box that mirrors the checked rows, filter and range controls, column sorting, and
' export or copy of the grid. A single check or uncheck passes through OnItemChecked, which
' updates the private _checkedItems collection and lstSelected together, then raises ItemCheck and
' refreshes button states. Check-all, uncheck-all and column sorting set _isLoading first, so the
' per-row handler stays quiet while they rebuild both collections themselves. Filter buttons and
' the two numeric bounds all end in ApplyFilter. Delimited name lists come in through
' SetListItemCheckedFromDelimitedList and go out through GetDelimitedListFromCheckedItems.
Imports System.IO

Imports ZENMEFEN.Common

Partial Public Class ListItemSearch
    Inherits System.Windows.Forms.UserControl

#Region "Fields"

#End Region

#Region "Events"

    ''' <summary>
    ''' Rows are identified by the text of their second column (SubItems(1)), compared
    ''' case-insensitively, so "A.TXT" and "a.txt" count as the same entry in _checkedItems.
    ''' </summary>
    Private Sub OnItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lvItemsSelected.ItemChecked

        Try
            ' Bulk operations (uncheck all, check all, column sort) set _isLoading so that this
            ' handler skips each per-item event. Those operations rebuild _checkedItems and
            ' lstSelected themselves.
            If Me._isLoading Then Exit Sub

            Dim bCheckAllSelected As Boolean = False
            Dim iRowIndex As Integer
            Dim oListItem, oListItemCopy As ListItem

            If e.Item.Checked Then
                'item check status changed in checked direction
                e.Item.BackColor = Me.SelectedColor

                'look for an existing entry (can occur after copy/remove of selected items)
                For iRowIndex = Me._checkedItems.Count - 1 To 0 Step -1
                    oListItem = Me._checkedItems.Item(iRowIndex)
                    ' If a matching entry is already present, Exit Sub leaves before RaiseEvent
                    ' ItemCheck and the button refresh, so a repeated check produces no event and
                    ' no second list box line.
                    If oListItem.Text.ToUpper() = e.Item.SubItems.Item(1).Text.ToUpper() Then
                        bCheckAllSelected = True
                        Exit Sub
                    End If
                Next
                ' The ListItem is built from the second column's Tag and Text, an empty string and
                ' the row itself; the row's own Tag is then copied on, matching how CheckAllItems
                ' builds its entries.
                oListItemCopy = New ListItem(e.Item.SubItems.Item(1).Tag, _
                                            e.Item.SubItems.Item(1).Text, _
                                            "", e.Item)
                oListItemCopy.Tag = e.Item.Tag
                Me._checkedItems.Add(oListItemCopy)
                Me.lstSelected.Items.Add(e.Item.SubItems.Item(1).Text)
            Else
                'item check status changed in unchecked direction
                e.Item.BackColor = Me.UnSelectedColor

                'remove any checked entries
                For iRowIndex = Me._checkedItems.Count - 1 To 0 Step -1
                    oListItem = Me._checkedItems.Item(iRowIndex)
                    If oListItem.Text.ToUpper() = e.Item.SubItems.Item(1).Text.ToUpper() Then
                        bCheckAllSelected = True
                        ' Exit For removes one matching entry per uncheck, taking the last match
                        ' found scanning from the end.
                        Me._checkedItems.RemoveAt(iRowIndex)
                        Exit For
                    End If
                Next
                ' The list box entry is removed by name with the same case-insensitive rule, so
                ' both collections lose one entry.
                Me.RemoveItemByName(e.Item.SubItems.Item(1).Text)
            End If

            ' Single-row changes pass the real event args; the bulk handlers raise ItemCheck with
            ' Nothing instead.
            RaiseEvent ItemCheck(sender, e)
            Me.ShowEnablleDisableButtonsForCheckedItems()

        Catch ex As Exception
            Throw ex
        Finally
            'keep Finally block - put any clean up code here
        End Try

    End Sub

    ''' <summary>
    ''' Scans from the last entry down and removes only the first case-insensitive match; if nothing
    ''' matches the list box is left unchanged. Entries are read as strings through CStr.
    ''' </summary>
    Private Sub RemoveItemByName(ByVal sFileName As String)

        For iIndex As Integer = Me.lstSelected.Items.Count - 1 To 0 Step -1
            If CStr(Me.lstSelected.Items.Item(iIndex)).ToUpper() = sFileName.ToUpper() Then
                Me.lstSelected.Items.RemoveAt(iIndex)
                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' Shared by both the unselect-all and remove-all buttons.
    ''' </summary>
    Private Sub UncheckAllItems(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUnselectAll.Click, cmdRemoveAll.Click

        Try
            ' Set before any row's Checked changes so OnItemChecked skips every row; the Finally
            ' block clears it again even when an error is shown.
            Me._isLoading = True
            Me._checkedItems.Clear()
            Me.lstSelected.Items.Clear()
            Dim my_lvItem As ListViewItem
            For Each my_lvItem In Me.lvItemsSelected.Items
                ' Colour is set here because the suppressed per-row handler would normally do it.
                my_lvItem.BackColor = Me.UnSelectedColor
                my_lvItem.Checked = False
            Next

            Me.ShowEnablleDisableButtonsForCheckedItems()

            'kill event raised from checkall button -1 item check is signal to clear other form data
            RaiseEvent ItemCheck(sender, Nothing)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, LImportServices.ProgramName)
        Finally
            Me._isLoading = False
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds _checkedItems and lstSelected from every row currently held in lvItemsSelected, in
    ''' list view order, rather than adding to what was already checked.
    ''' </summary>
    Private Sub CheckAllItems(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelectAll.Click

        Try
            Me._isLoading = True
            Me._checkedItems.Clear()
            Me.lstSelected.Items.Clear()
            Dim oListItem As ListItem
            Dim my_lvItem As ListViewItem
            For Each my_lvItem In Me.lvItemsSelected.Items
                my_lvItem.BackColor = Me.SelectedColor
                my_lvItem.Checked = True
                ' Built the same way as in OnItemChecked, so entries from either path compare and
                ' export alike.
                oListItem = New ListItem(my_lvItem.SubItems.Item(1).Tag, _
                                         my_lvItem.SubItems.Item(1).Text, _
                                         "", my_lvItem)
                oListItem.Tag = my_lvItem.Tag
                Me._checkedItems.Add(oListItem)
                Me.lstSelected.Items.Add(my_lvItem.SubItems.Item(1).Text)
            Next

            Me.ShowEnablleDisableButtonsForCheckedItems()

            'kill event raised from checkall button -1 item check is signal to kill other form data
            RaiseEvent ItemCheck(sender, Nothing)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, LImportServices.ProgramName)

        Finally
            Me._isLoading = False
        End Try

    End Sub

    ''' <summary>
    ''' Background applied to a row when it becomes checked; UnSelectedColor is applied when it
    ''' becomes unchecked.
    ''' </summary>
    Public Property SelectedColor() As Color
        Get
            Return Me._selectedColor
        End Get
        Set(ByVal Value As Color)
            Me._selectedColor = Value
        End Set
    End Property

    Public Property UnSelectedColor() As Color
        Get
            Return Me._unSelectedColor
        End Get
        Set(ByVal Value As Color)
            Me._unSelectedColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Each of these assignments can raise its own change handler (TextChanged raises the search
    ''' event, ValueChanged runs ApplyFilter when the value actually changes) before the explicit
    ''' ApplyFilter call; errors only reach debug output.
    ''' </summary>
    Private Sub ResetFilters(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClearFilter.Click

        Try
            Me.txtSearchFilter.Text = ""
            Me.updownFrom.Value = 0
            Me.updownTo.Value = 0
            Me.ApplyFilter()

        Catch ex As Exception
            Debug.WriteLine(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Designed to set listviewitems check status from a delimited list of items
    ''' Parses (@sDelimiter) delimited list sDelimitedList
    ''' Searches the item column for a matching file name and sets item check status
    ''' </summary>
    ''' <param name="sDelimitedList"></param>
    ''' <param name="bCheck"></param>
    ''' <param name="sDelimiter"></param>
    ''' <remarks></remarks>
    Public Sub SetListItemCheckedFromDelimitedList(ByVal sDelimitedList As String, ByVal bCheck As Boolean, Optional ByVal sDelimiter As String = ";")

        Dim iRollingIndex As Integer = 0
        Try
            ' Split keeps empty pieces: "a.txt;;b.txt;" yields "a.txt", "", "b.txt", "", and the
            ' empty ones are skipped below.
            Dim sFilenames() As String = Split(sDelimitedList, sDelimiter)
            Dim sFilename As String

            ' The upper bound is read once before the loops; the inner loop compares every row
            ' against each name.
            Dim iListItemsIndex As Integer = Me.lvItemsSelected.Items.Count - 1

            'the listbox content will be rebuilt from the listview
            Me.lstSelected.Items.Clear()
            ' Paired with EndUpdate in Finally, so painting resumes even after an error.
            Me.lvItemsSelected.BeginUpdate()

            For Each sFilename In sFilenames
                If Not String.IsNullOrEmpty(sFilename) Then
                    For iRollingIndex = 0 To iListItemsIndex
                        ' Both sides are reduced to the file name, so a row "C:\in\a.txt" matches
                        ' "a.txt" or "D:\x\a.txt"; unlike the other comparisons this one is
                        ' case-sensitive, and several rows with the same file name all change.
                        If Path.GetFileName(Me.lvItemsSelected.Items.Item(iRollingIndex).SubItems.Item(1).Text) = Path.GetFileName(sFilename) Then
                            ' _isLoading is not set here, so each row whose state actually changes
                            ' goes through OnItemChecked.
                            Me.lvItemsSelected.Items.Item(iRollingIndex).Checked = bCheck
                        End If
                    Next
                End If
            Next
            ' Rows that were checked already raise no check event, so the listbox is rebuilt here.
            Me.CheckItemsByPackage()

        Catch ex As Exception
            Debug.WriteLine(ex.Message)
            ' Exit Sub still runs the Finally block, so EndUpdate is always called.
            Exit Sub
        Finally
            Me.lvItemsSelected.EndUpdate()
        End Try

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Joins _checkedItems in insertion order. Example with defaults and entries "C:\x\a.txt" and
    ''' "D:\b.txt": the loop builds "a.txt;b.txt;" and the trim gives "a.txt;b.txt". No checked
    ''' items returns "".
    ''' </summary>
    Public Function GetDelimitedListFromCheckedItems(Optional ByVal sDelimiter As String = ";", Optional ByVal bFileNameOnly As Boolean = True) As String

        Dim sFilenames As String = ""
        Dim oListItem As ListItem

        For Each oListItem In Me._checkedItems
            If bFileNameOnly Then
                sFilenames = String.Concat(sFilenames, Path.GetFileName(oListItem.Text), sDelimiter)
            Else
                sFilenames = String.Concat(sFilenames, oListItem.Text, sDelimiter)
            End If
        Next

        ' Trimming by sDelimiter.Length removes a multi-character delimiter completely.
        If Not String.IsNullOrEmpty(sFilenames) Then sFilenames = sFilenames.Substring(0, sFilenames.Length - sDelimiter.Length)

        Return sFilenames

    End Function

#End Region

#Region "ListView Property"

    Public Sub ResetSorting()

        ' Only the header image and the sorter are reset; _sortColumnIndex keeps its value, so the
        ' next click on that column toggles direction.
        If Me._sortColumnIndex >= 0 Then
            ' Message id 2 is the same header key OnColumnClick gives a column that is no longer
            ' the sort column.
            Me.lvItemsSelected.Columns.Item(Me._sortColumnIndex).ImageKey = LImportServices.GetMessageById(2)
            Me.lvItemsSelected.ListViewItemSorter = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Clicking a new column sorts it ascending; clicking the current column toggles between
    ''' ascending and descending. Header image keys come from message ids 0 (ascending), 1
    ''' (descending) and 2 (previous column).
    ''' </summary>
    Private Sub OnColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvItemsSelected.ColumnClick

        Dim lv As ListView = DirectCast(sender, ListView)

        Try
            Me._isLoading = True
            If Me._sortColumnIndex >= 0 Then lv.Columns.Item(Me._sortColumnIndex).ImageKey = LImportServices.GetMessageById(2)

            lv.SuspendLayout()

            If e.Column <> Me._sortColumnIndex Then
                Me._sortColumnIndex = e.Column
                lv.Sorting = SortOrder.Ascending
                lv.Columns.Item(e.Column).ImageKey = LImportServices.GetMessageById(0)
            Else
                If lv.Sorting = SortOrder.Ascending Then
                    lv.Sorting = SortOrder.Descending
                    lv.Columns.Item(e.Column).ImageKey = LImportServices.GetMessageById(1)
                Else
                    lv.Sorting = SortOrder.Ascending
                    lv.Columns.Item(e.Column).ImageKey = LImportServices.GetMessageById(0)
                End If
            End If
            ' This sort runs with whatever sorter is still assigned from the previous click, or
            ' none after ResetSorting; the comparer for the new column and order is attached only
            ' afterwards.
            lv.Sort()

            ' The comparer's third argument is True only when column 0 is the sort column.
            If Me._sortColumnIndex = 0 Then
                lv.ListViewItemSorter = New ListViewItemComparer(e.Column, lv.Sorting, True)
            Else
                lv.ListViewItemSorter = New ListViewItemComparer(e.Column, lv.Sorting, False)
            End If

            lv.ResumeLayout()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, LImportServices.ProgramName)

        Finally
            Me._isLoading = False
        End Try

    End Sub

#End Region

#Region "ListView Filter Controls"

    Private Sub OnFilterClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFilter.Click

        Try
            Me.ApplyFilter()

        Catch ex As Exception
            Debug.WriteLine(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Unchecks every row whose second column matches the selected list box text,
    ''' case-insensitively; each uncheck goes through OnItemChecked, which removes the matching
    ''' entries. With nothing selected it returns at once.
    ''' </summary>
    Private Sub UncheckMatchingItems(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemoveItemFromSelection.Click

        Dim lvItem As ListViewItem
        Dim sSelectedItem As String

        Try
            If Me.lstSelected.SelectedItem Is Nothing Then Exit Sub

            sSelectedItem = CStr(Me.lstSelected.SelectedItem)
            For Each lvItem In Me.lvItemsSelected.Items
                If lvItem.SubItems.Item(1).Text.ToUpper() = sSelectedItem.ToUpper() Then lvItem.Checked = False
            Next

        Catch ex As Exception
            Debug.WriteLine(ex.Message)
        End Try

    End Sub

    Private Sub RefreshView(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearchFilter.TextChanged

        ' Every text change raises the search event, whereas the filter button calls ApplyFilter
        ' directly.
        Me.RaiseSearchEvent(Me, Nothing)

    End Sub

    Private Sub OnRequestJobDetail(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkJobDetail.CheckedChanged

        Try
            Me.ShowHideJobDetail(Me.chkJobDetail.Checked, False)
            ' Turning detail off only hides it. Turning it on reuses _jobTable when already
            ' loaded; otherwise RequestJobDetail is raised, still carrying Nothing, so a handler
            ' can supply the data.
            If Me.chkJobDetail.Checked Then
                If Me._jobTable IsNot Nothing Then
                    Me.RefreshListItems(False, Me._jobTable, Me._pendingItems, Nothing, True)
                Else
                    RaiseEvent RequestJobDetail(Me._jobTable)
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, LImportServices.ProgramName)

        End Try

    End Sub

    Private Sub OnCheckBoxToggled(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowLastMigation.CheckedChanged

        Try
            ' Mirrors the job-detail toggle; the same False second argument is passed.
            Me.ShowHideMigrationDetail(Me.chkShowLastMigation.Checked, False)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, LImportServices.ProgramName)

        End Try

    End Sub

#End Region

#Region "Export"

    Private Sub OnExportClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSaveGrid.Click

        Dim sFileName As String

        Try
            If Me.saveFileDialog1.ShowDialog() = DialogResult.OK Then
                sFileName = Me.saveFileDialog1.FileName
                ' The success message depends on ExportListView returning True; write errors
                ' arrive as exceptions and are shown by the Catch block.
                If Me.ExportListView(sFileName, Me.lvItemsSelected, ResourceLookup.StringTable.ReadEntry75()) Then
                    MsgBox(ResourceLookup.StringTable.ReadEntry296() & sFileName & ResourceLookup.StringTable.ReadEntry297(), MsgBoxStyle.Information, ResourceLookup.StringTable.ReadEntry295())
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, LImportServices.ProgramName)
        End Try

    End Sub

    Private Sub OnCopyClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCopyToClipBoard.Click

        Try
            ' Uses the same delimiter string entry as the file export, so clipboard and file text
            ' share one layout.
            Dim sText As String = Common.SystemUtilities.GetDelimitedDataFromListView(Me.lvItemsSelected, ResourceLookup.StringTable.ReadEntry75())
            My.Computer.Clipboard.SetText(sText)
            MsgBox(ResourceLookup.StringTable.ReadEntry294(), MsgBoxStyle.Information, ResourceLookup.StringTable.ReadEntry295())
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, LImportServices.ProgramName)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True whenever the write completes; a failure surfaces as an exception to the caller.
    ''' Fields default to tab-separated.
    ''' </summary>
    Public Function ExportListView(ByVal sFile As String, ByVal lv As ListView, Optional ByVal fieldSap As String = vbTab) As Boolean

        Common.SystemUtilities.WriteToDelimitedFile(Common.SystemUtilities.GetDelimitedDataFromListView(lv, fieldSap), sFile, "", False, Nothing)

        Return True

    End Function

#End Region

#Region "NumericUpDown Events"

    ''' <summary>
    ''' Shared by both bounds. A value above SearchItems.Count is clamped before the filter runs.
    ''' </summary>
    Private Sub OnNumericValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles updownFrom.ValueChanged, updownTo.ValueChanged

        Try
            If Me._isBusy Then Exit Sub

            ' Example: with 80 items, a value of 120 is set back to 80. Setting Value raises this
            ' handler again, and _isBusy makes that nested call return at once, so ApplyFilter
            ' runs only once per change.
            If CType(sender, NumericUpDown).Value > Me.SearchItems.Count Then
                Me._isBusy = True
                Try
                    CType(sender, NumericUpDown).Value = Me.SearchItems.Count
                Catch ex As Exception
                Finally
                    Me._isBusy = False
                End Try
            End If

            ' Runs for every accepted change, whether or not the value was clamped.
            Me.ApplyFilter()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, LImportServices.ProgramName)

        End Try

    End Sub

    ''' <summary>
    ''' Double-clicking the list forwards to RaiseFinishEvent; any exception from it is discarded
    ''' without a message.
    ''' </summary>
    Private Sub OnForwardedClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvItemsSelected.DoubleClick

        Try
            Me.RaiseFinishEvent(sender, e)

        Catch ex As Exception
        End Try

    End Sub

#End Region

End Class
