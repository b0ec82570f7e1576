' Rebuilds the item list view from SearchItems, keeping only items whose display name contains the
' search text and whose position lies in the from/to range. When the job detail box is checked,
' each item also gets four job subitems filled from a scheduled-package DataTable, with rows
' matched by name or GUID. ApplyFilter and ClearFilter rerun that rebuild without a job table.
' They then re-check rows that match the checked list by display name and refresh the count labels
' and filter buttons. _isLoading is held True during the rebuild and the re-check pass, and
' LoadingStart and LoadingFinish bracket each rebuild.
Imports ZENMEFEN.Common

Partial Public Class ListItemSearch
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Adds the four job columns with fixed widths, only when lvColLastExecDate is absent, so its
    ''' presence stands for the whole group and repeated calls add nothing.
    ''' </summary>
    Private Sub AddJobColumns()
        If Me.lvItemsSelected.Columns.IndexOf(Me.lvColLastExecDate) < 0 Then
            Dim iIndex As Integer = Me.lvItemsSelected.Columns.Add(Me.lvColLastExecDate)
            Me.lvItemsSelected.Columns(iIndex).Width = 100
            iIndex = Me.lvItemsSelected.Columns.Add(Me.lvColJobName)
            Me.lvItemsSelected.Columns(iIndex).Width = 350
            iIndex = Me.lvItemsSelected.Columns.Add(Me.lvColJobCreateDate)
            Me.lvItemsSelected.Columns(iIndex).Width = 100
            iIndex = Me.lvItemsSelected.Columns.Add(Me.lvColStatus)
            Me.lvItemsSelected.Columns(iIndex).Width = 60
        End If
    End Sub

    ''' <summary>
    ''' Removes both migration columns together; the presence of lvColLastMigrated stands for the
    ''' pair.
    ''' </summary>
    Private Sub RemoveMigrationColumns()
        If Me.lvItemsSelected.Columns.IndexOf(Me.lvColLastMigrated) >= 0 Then
            Me.lvItemsSelected.Columns.Remove(Me.lvColLastMigrated)
            Me.lvItemsSelected.Columns.Remove(Me.lvColLastMigrationStatus)
        End If
    End Sub

    ''' <summary>
    ''' Adds the migration columns only once, guarded by lvColLastMigrated being absent.
    ''' </summary>
    Private Sub AddMigrationColumns()
        If Me.lvItemsSelected.Columns.IndexOf(Me.lvColLastMigrated) < 0 Then
            Dim iIndex As Integer = Me.lvItemsSelected.Columns.Add(Me.lvColLastMigrated)
            Me.lvItemsSelected.Columns(iIndex).Width = 100
            iIndex = Me.lvItemsSelected.Columns.Add(Me.lvColLastMigrationStatus)
            Me.lvItemsSelected.Columns(iIndex).Width = 60
        End If
    End Sub

    ''' <summary>
    ''' RefreshListItems reads this to decide which column set to show before it rebuilds the rows.
    ''' </summary>
    Public ReadOnly Property IsJobDetailVisible() As Boolean
        Get
            Return Me.chkJobDetail.Checked
        End Get
    End Property
    Public ReadOnly Property IsMigrationDetailVisible() As Boolean
        Get
            Return Me.chkShowLastMigation.Checked
        End Get
    End Property


    ''' <summary>
    ''' Setting the host also adds the job columns; the guard in AddJobColumns makes repeated sets
    ''' harmless.
    ''' </summary>
    Public Property Control() As System.Windows.Forms.Control
        Get
            Return Me._hostControl
        End Get
        Set(ByVal oValue As System.Windows.Forms.Control)
            Me._hostControl = oValue
            Me.AddJobColumns()
        End Set
    End Property

    ''' <summary>
    ''' oPkgGUIDList is read by position, in parallel with SearchItems: entry i is the GUID for item
    ''' i. oDTScheduledPkgList supplies job rows, and Nothing leaves the job subitems empty.
    ''' bLoadCheckedItems re-applies check marks after the rows are rebuilt.
    ''' </summary>
    Public Sub RefreshListItems(Optional ByVal bClearCheckedItemList As Boolean = False, Optional ByVal oDTScheduledPkgList As DataTable = Nothing, Optional ByVal oPkgGUIDList As ArrayList = Nothing, Optional ByVal oMigratedPkgList As DataTable = Nothing, Optional ByVal bLoadCheckedItems As Boolean = False)

        Dim oListViewItem As ListViewItem = Nothing
        Dim oNameSubItem As ListViewItem.ListViewSubItem = Nothing
        Dim oLocationSubItem As ListViewItem.ListViewSubItem = Nothing
        Dim oNextRunDateSubItem As ListViewItem.ListViewSubItem = Nothing
        Dim oJobNameSubItem As ListViewItem.ListViewSubItem = Nothing
        Dim oNextRunTimeSubItem As ListViewItem.ListViewSubItem = Nothing
        Dim oJobTypeSubItem As ListViewItem.ListViewSubItem = Nothing

        Try
            If Me.IsJobDetailVisible Then
                Me.ShowHideJobDetail(Me.chkJobDetail.Checked, False)
            Else
                Me.ShowHideJobDetail(False, False)
            End If

            If Me.IsMigrationDetailVisible Then
                Me.ShowHideMigrationDetail(Me.chkShowLastMigation.Checked, False)
            Else
                Me.ShowHideMigrationDetail(False, False)
            End If

            Me.ShowLocationColumn(Me.SupportMultiLocation)

            ' The flag and the stored table and GUID list are set before any rows change. The
            ' Finally block clears the flag and raises LoadingFinish even when the rebuild fails.
            Me._isLoading = True
            Me._jobTable = oDTScheduledPkgList
            Me._pendingItems = oPkgGUIDList

            RaiseEvent LoadingStart()

            ' Paired with EndUpdate in the Finally block, so the list view always resumes
            ' painting.
            Me.lvItemsSelected.BeginUpdate()
            Me.FilteredItems.Clear()

            ' Dropping the checked list here means the later CheckItemsByPackage pass finds
            ' nothing to re-check.
            If bClearCheckedItemList = True Then
                Me.ClearCheckedItems()
                Me.txtSelectedPkgGUIDList.Text = ""
                Me.CheckedItems.Clear()
            End If

            Me.lvItemsSelected.Items.Clear()

            Dim iItemCount As Integer = Me.SearchItems.Count
            Dim sPkgGUID As String = ""
            Dim iStartIndex As Integer
            Dim iEndIndex As Integer

            ' Both range values at 0 mean the whole list. Otherwise the values are 1-based
            ' positions, so start 3 and end 5 give indexes 2 to 4. An end of 0, or one beyond the
            ' last item, stops at the last item.
            If Me.updownFrom.Value = 0 And Me.updownTo.Value = 0 Then
                iStartIndex = 0
                iEndIndex = iItemCount - 1
            Else
                ' With 10 items, From 0 and To 3 give start 0 and end 2; From 8 and To 0 give
                ' start 7 and end 9. With no items the end is -1 and the loop does not run.
                iStartIndex = CInt(IIf(Me.updownFrom.Value > 0, Me.updownFrom.Value - 1, 0))
                iEndIndex = CInt(IIf(Me.updownTo.Value > 0, Math.Min(Me.updownTo.Value, iItemCount) - 1, iItemCount - 1))
            End If


            For i As Integer = iStartIndex To iEndIndex
                Dim oInfo As ListItem = Me.SearchItems(i)
                oListViewItem = Nothing

                Try
                    ' An index outside the GUID list raises an exception that is caught and
                    ' logged, so the item is still listed.
                    If Me._pendingItems IsNot Nothing AndAlso Me._pendingItems.Count > 0 Then
                        sPkgGUID = CStr(Me._pendingItems(i))
                    End If
                Catch oEx As Exception
                    Debug.Print(ResourceLookup.StringTable.ReadEntry301() & iItemCount & ResourceLookup.StringTable.ReadEntry302() & oEx.Message)
                End Try

                Dim bInFilteredPackages As Boolean = False
                Dim bInScheduledPackages As Boolean = False
                ' The match is a case-insensitive substring test on DisplayName. Only matched
                ' items go into FilteredItems, so FilteredItems stays empty when the search text
                ' is empty even though every item in range is shown. Items that do not match leave
                ' oListViewItem as Nothing and are skipped.
                If Not String.IsNullOrEmpty(Me.SearchColumnValue) AndAlso oInfo.DisplayName.ToUpper().IndexOf(Me.SearchColumnValue.ToUpper()) >= 0 Then
                    Me.FilteredItems.Add(oInfo)
                    oListViewItem = New ListViewItem
                    ' A new ListViewItem already has one empty subitem, so the display name lands
                    ' at SubItems(1); the job matching and CheckItemsByPackage both read it from
                    ' there.
                    oNameSubItem = oListViewItem.SubItems.Add(oInfo.DisplayName)
                    If Me.SupportMultiLocation Then
                        oLocationSubItem = oListViewItem.SubItems.Add(oInfo.ConnectionInfo.DataSource)
                    End If
                    ' The Tag carries the item's ConnectionInfo for code that works with the list
                    ' view rows.
                    oListViewItem.Tag = oInfo.ConnectionInfo
                    bInFilteredPackages = True
                ElseIf String.IsNullOrEmpty(Me.SearchColumnValue) Then
                    oListViewItem = New ListViewItem
                    oNameSubItem = oListViewItem.SubItems.Add(oInfo.DisplayName)
                    If Me.SupportMultiLocation Then
                        oLocationSubItem = oListViewItem.SubItems.Add(oInfo.ConnectionInfo.DataSource)
                    End If
                    oListViewItem.Tag = oInfo.ConnectionInfo
                    bInFilteredPackages = True
                End If


                ' Four empty placeholders are added in a fixed order (next run date, job name,
                ' next run time, job type) so the text set later lines up with the job columns.
                If Me.chkJobDetail.Checked AndAlso oListViewItem IsNot Nothing Then
                    bInScheduledPackages = True
                    oNextRunDateSubItem = oListViewItem.SubItems.Add("")
                    oJobNameSubItem = oListViewItem.SubItems.Add("")
                    oNextRunTimeSubItem = oListViewItem.SubItems.Add("")
                    oJobTypeSubItem = oListViewItem.SubItems.Add("")
                End If

                ' This flag is True exactly when a ListViewItem was built above, so filtered-out
                ' items never reach the list view.
                If bInFilteredPackages = True Then
                    Me.lvItemsSelected.Items.Add(oListViewItem)
                End If

                If bInScheduledPackages = True Then
                    Dim sSeparator As String = ResourceLookup.StringTable.ReadEntry303()
                    If oDTScheduledPkgList IsNot Nothing Then
                        ' The job name string starts with a separator so every name is enclosed by
                        ' separators. With separator S, after job A the string is SAS, so a later
                        ' row for A matches SAS and is skipped. The four strings grow together, so
                        ' their entries stay aligned.
                        Dim sJobNames As String = sSeparator
                        Dim sNextRunTimes As String = ""
                        Dim sNextRunDates As String = ""
                        Dim sNextRunTypes As String = ""
                        For Each oDataRow As DataRow In oDTScheduledPkgList.Rows
                            Try
                                Dim sItemText As String = oListViewItem.SubItems(1).Text.ToUpper()
                                Dim sRowPackageName As String = oDataRow.Item(ResourceLookup.StringTable.ReadEntry304()).ToString().ToUpper()
                                Dim sItemGUID As String = sPkgGUID.ToUpper().Replace(ResourceLookup.StringTable.ReadEntry68(), "").Replace(ResourceLookup.StringTable.ReadEntry305(), "").Replace(ResourceLookup.StringTable.ReadEntry306(), "")
                                Dim sRowPackageGUID As String = oDataRow.Item(ResourceLookup.StringTable.ReadEntry307()).ToString().ToUpper().Replace(ResourceLookup.StringTable.ReadEntry68(), "").Replace(ResourceLookup.StringTable.ReadEntry305(), "").Replace(ResourceLookup.StringTable.ReadEntry306(), "")

                                ' A row matches on the trimmed, upper-cased package name, or on
                                ' the GUID when the row's GUID is not empty once the listed
                                ' characters are stripped.
                                If oListViewItem IsNot Nothing AndAlso (sItemText.ToUpper().Trim() = sRowPackageName.ToUpper().Trim() Or (sRowPackageGUID <> "" AndAlso sItemGUID.ToUpper().Trim() = sRowPackageGUID.ToUpper().Trim())) Then
                                    If sJobNames.IndexOf(sSeparator & Convert.ToString(oDataRow.Item(ResourceLookup.StringTable.ReadEntry308())) & sSeparator) < 0 Then
                                        ' An empty time is passed, so the date is formatted on its
                                        ' own.
                                        sNextRunDates = sNextRunDates & Me.FormatDisplayDate(Convert.ToString(oDataRow.Item(ResourceLookup.StringTable.ReadEntry309())), "") & sSeparator
                                        sJobNames = sJobNames & Convert.ToString(oDataRow.Item(ResourceLookup.StringTable.ReadEntry308())) & sSeparator
                                        sNextRunTimes = sNextRunTimes & Convert.ToString(oDataRow.Item(ResourceLookup.StringTable.ReadEntry310())) & sSeparator
                                        sNextRunTypes = sNextRunTypes & Convert.ToString(oDataRow.Item(ResourceLookup.StringTable.ReadEntry311())) & sSeparator
                                    End If
                                End If
                            Catch oEx As Exception
                                ' A bad row is logged and skipped, and the remaining rows are
                                ' still checked for this item.
                                Debug.Print(ResourceLookup.StringTable.ReadEntry312() & iItemCount & ResourceLookup.StringTable.ReadEntry302() & oEx.Message)
                            End Try
                        Next
                        ' The trailing separator is trimmed off and each remaining separator is
                        ' padded on both sides. The job name string is trimmed at both ends
                        ' because it also starts with a separator. The subitems set here always
                        ' exist, because this block runs only when they were created.
                        oNextRunDateSubItem.Text = sNextRunDates.TrimEnd(sSeparator.ToCharArray()).Replace(sSeparator, ResourceLookup.StringTable.ReadEntry66() & sSeparator & ResourceLookup.StringTable.ReadEntry66())
                        oJobNameSubItem.Text = sJobNames.Trim(sSeparator.ToCharArray()).Replace(sSeparator, ResourceLookup.StringTable.ReadEntry66() & sSeparator & ResourceLookup.StringTable.ReadEntry66())
                        oNextRunTimeSubItem.Text = sNextRunTimes.TrimEnd(sSeparator.ToCharArray()).Replace(sSeparator, ResourceLookup.StringTable.ReadEntry66() & sSeparator & ResourceLookup.StringTable.ReadEntry66())
                        oJobTypeSubItem.Text = sNextRunTypes.TrimEnd(sSeparator.ToCharArray()).Replace(sSeparator, ResourceLookup.StringTable.ReadEntry66() & sSeparator & ResourceLookup.StringTable.ReadEntry66())
                    End If
                End If

                ' Progress is reported by list index, so it also fires at index 0 when the range
                ' starts there.
                If i Mod 50 = 0 Then
                    RaiseEvent Information(ResourceLookup.StringTable.ReadEntry313() & i & ResourceLookup.StringTable.ReadEntry314() & iItemCount & ResourceLookup.StringTable.ReadEntry315())
                End If
            Next


            ' RefreshListItems updates the counts itself; ApplyFilter calls CheckItemsByPackage
            ' and UpdateItemCount again afterwards.
            If bLoadCheckedItems Then
                Me.CheckItemsByPackage()
            End If
            Me.UpdateItemCount()

        Catch ex As Exception
            Debug.WriteLine(ex.Message)
        Finally
            Me.lvItemsSelected.EndUpdate()
            Me._isLoading = False

            RaiseEvent LoadingFinish()
        End Try
    End Sub

    ''' <summary>
    ''' Expects the date as digits with the year in characters 0-3, month in 4-5 and day in 6-7
    ''' (YYYYMMDD), and returns month, day and year joined by a separator from the string table. A
    ''' value shorter than eight characters makes Substring throw, which the caller's per-row Catch
    ''' absorbs.
    ''' </summary>
    Private Function FormatDisplayDate(ByVal sDateValue As String, ByVal sTimeValue As String) As String

        ' The empty string and the string-table sentinel both produce an empty display date.
        If Not String.IsNullOrEmpty(sDateValue) AndAlso sDateValue <> ResourceLookup.StringTable.ReadEntry274() Then
            Dim sYear As String = sDateValue.Substring(0, 4)
            Dim sMonth As String = sDateValue.Substring(4, 2)
            Dim sDay As String = sDateValue.Substring(6, 2)

            Dim sTime As String
            Dim sHour As String
            Dim sMinute As String
            Dim sSecond As String
            If sTimeValue = "" Or sTimeValue = ResourceLookup.StringTable.ReadEntry274() Then
                sTime = ResourceLookup.StringTable.ReadEntry299()
            Else
                sHour = sTimeValue.Substring(0, 2)
                sMinute = sTimeValue.Substring(2, 2)
                sSecond = sTimeValue.Substring(4, 2)
            End If

            Return sMonth & ResourceLookup.StringTable.ReadEntry300() & sDay & ResourceLookup.StringTable.ReadEntry300() & sYear
        Else
            Return ""
        End If
    End Function
    Public ReadOnly Property SearchItems() As ListItemCollection
        Get
            Return Me._items
        End Get
    End Property

    ''' <summary>
    ''' A new ArrayList of GUIDs is built from the checked items on each read, so changing it does
    ''' not change the control's checked list.
    ''' </summary>
    Public ReadOnly Property SelectedPackages() As ArrayList
        Get
            Dim oListItemCollection As New ArrayList
            For Each oSelectedItem As ListItem In Me._checkedItems
                oListItemCollection.Add(oSelectedItem.GUID)
            Next
            Return oListItemCollection
        End Get
    End Property
    Public ReadOnly Property CheckedItems() As ListItemCollection
        Get
            Return Me._checkedItems
        End Get
    End Property

    Public ReadOnly Property FilteredItems() As ListItemCollection
        Get
            Return Me._filteredItems
        End Get
    End Property
    ''' <summary>
    ''' No separate field backs this property; it reads and writes the search text box directly.
    ''' </summary>
    Public Property SearchColumnValue() As String
        Get
            Return Me.txtSearchFilter.Text
        End Get
        Set(ByVal Value As String)
            Me.txtSearchFilter.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Passes no job table, so any job subitems are created empty, and _jobTable and _pendingItems
    ''' are reset to Nothing.
    ''' </summary>
    Public Sub ApplyFilter()
        Me.RefreshListItems(False, Nothing, Nothing, Nothing, False)
        Me.CheckItemsByPackage()
        Me.UpdateItemCount()
    End Sub

    ''' <summary>
    ''' Resetting the text and both range values to 0 makes the refresh show every item, and
    ''' OnFilterChanged then disables both filter buttons.
    ''' </summary>
    Public Sub ClearFilter()
        Me.txtSearchFilter.Text = ""
        Me.updownFrom.Value = 0
        Me.updownTo.Value = 0
        Me.ApplyFilter()
    End Sub

    ''' <summary>
    ''' lblTotal shows the visible row count against the count of all items. With search text,
    ''' lblSelected counts the checked rows currently shown; without it, both of its numbers are the
    ''' size of the checked list.
    ''' </summary>
    Private Sub UpdateItemCount()
        Dim iCount As Integer
        Me.lblTotal.Text = Me.lvItemsSelected.Items.Count & ResourceLookup.StringTable.ReadEntry298() & Me._items.Count
        Me.OnFilterChanged()

        If Not String.IsNullOrEmpty(Me.txtSearchFilter.Text) Then
            For Each oItem As ListViewItem In Me.lvItemsSelected.CheckedItems
                iCount += 1
            Next
        Else
            iCount = Me._checkedItems.Count
        End If
        Me.lblSelected.Text = iCount & ResourceLookup.StringTable.ReadEntry298() & Me._checkedItems.Count
    End Sub

    ''' <summary>
    ''' Pressing Enter in the search box applies the filter; errors are only written to the debug
    ''' output.
    ''' </summary>
    Private Sub HandleSearchKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtSearchFilter.KeyDown
        Try
            If e.KeyCode = Keys.Return Then Me.ApplyFilter()
        Catch ex As Exception
            Debug.WriteLine(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Both buttons are disabled only when the search text is empty and both range values are 0;
    ''' any other filter input enables them.
    ''' </summary>
    Public Sub OnFilterChanged()
        If String.IsNullOrEmpty(Me.txtSearchFilter.Text) AndAlso Me.updownFrom.Value = 0 AndAlso Me.updownTo.Value = 0 Then
            Me.cmdClearFilter.Enabled = False
            Me.cmdFilter.Enabled = False
        Else
            Me.cmdClearFilter.Enabled = True
            Me.cmdFilter.Enabled = True
        End If
    End Sub

    Private Sub HandleFilterLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Me.OnFilterChanged()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, ResourceLookup.StringTable.ReadEntry198())
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds lstSelected and checks and colours every visible row whose display name equals a
    ''' checked item's name, ignoring case. Every visible row with a matching name is checked, and
    ''' its name is added to lstSelected once for each checked item that matches it. Rows are never
    ''' unchecked here, so this pass only adds check marks.
    ''' </summary>
    Private Sub CheckItemsByPackage()
        Try
            Me._isLoading = True
            Me.lvItemsSelected.BeginUpdate()
            Me.lstSelected.Items.Clear()

            For Each oProj As ListItem In Me._checkedItems
                For Each oView As ListViewItem In Me.lvItemsSelected.Items
                    If oView.SubItems(1).Text.ToUpper() = oProj.DisplayName.ToUpper() Then
                        oView.Checked = True
                        oView.BackColor = Me.SelectedColor
                        Me.lstSelected.Items.Add(oView.SubItems(1).Text)
                    End If
                Next
            Next
        Catch ex As Exception
            Throw ex
        Finally
            Me.lvItemsSelected.EndUpdate()
            Me._isLoading = False
        End Try
    End Sub
End Class
