Partial Public Class ListItemSearch
    Inherits System.Windows.Forms.UserControl

#Region " Event "

    Public Event ItemCheck As ItemCheckEventHandler
    Public Event LoadingStart As LoadingStartEventHandler
    Public Event LoadingFinish As LoadingFinishEventHandler
    Public Event Information As InformationEventHandler

    Public Event RequestJobDetail As RequestJobDetailEventHandler
    Public Event RequestMigrationDetail As RequestMigrationDetailEventHandler

    Public Property SupportMultiLocation As Boolean
        Get
            Return _supportMultiLocation
        End Get
        Set(ByVal value As Boolean)
            _supportMultiLocation = value
        End Set
    End Property
#End Region

#Region " Manage Job Detail seperate view"

    ''' <summary>
    ''' True adds the job columns and False removes them.
    ''' </summary>
    Public Sub ShowHideJobDetail(ByVal bVisible As Boolean, Optional ByVal ShowHideCheckBox As Boolean = True)
        ' Pass False for ShowHideCheckBox to switch the view without changing chkJobDetail.
        If ShowHideCheckBox Then Me.chkJobDetail.Checked = bVisible
        If bVisible = False Then
            Me.RemoveJobColumns()
        Else
            Me.AddJobColumns()
        End If
    End Sub

    Private Sub ShowLocationColumn(ByVal bShow As Boolean)
        If bShow = False Then
            ' Removes the column only when it is present, so a call with False on a view without
            ' it does nothing.
            If Me.lvItemsSelected.Columns.IndexOf(Me.lvColLocation) >= 0 Then
                Me.lvItemsSelected.Columns.Remove(Me.lvColLocation)
            End If
        Else
            ' Returns early when the location column is already in the list, so repeated calls
            ' with True never add it twice.
            If Me.lvItemsSelected.Columns.IndexOf(Me.lvColLocation) >= 0 Then Exit Sub
            Dim index As Integer = Me.lvItemsSelected.Columns.Add(Me.lvColLocation)
            ' Add appends at the end, so the returned index is the new column's position; its
            ' width is always reset to 100 on each re-add.
            Me.lvItemsSelected.Columns(index).Width = 100
        End If
    End Sub

#End Region

#Region " Manage Migration Detail seperate view"

    ''' <summary>
    ''' True adds the migration columns and False removes them. chkShowLastMigation
    ''' is kept in step unless ShowHideCheckBox is False.
    ''' </summary>
    Public Sub ShowHideMigrationDetail(ByVal bVisible As Boolean, Optional ByVal ShowHideCheckBox As Boolean = True)
        If ShowHideCheckBox Then Me.chkShowLastMigation.Checked = bVisible
        If bVisible = False Then
            Me.RemoveMigrationColumns()
        Else
            Me.AddMigrationColumns()
        End If
    End Sub

    Private Sub RemoveJobColumns()
        ' The four columns are removed together, and only the first one's presence is checked for
        ' all of them. After one removal, later calls do nothing.
        If Not (Me.lvItemsSelected.Columns.IndexOf(Me.lvColLastExecDate) < 0) Then
            Me.lvItemsSelected.Columns.Remove(Me.lvColLastExecDate)
            Me.lvItemsSelected.Columns.Remove(Me.lvColJobName)
            Me.lvItemsSelected.Columns.Remove(Me.lvColJobCreateDate)
            Me.lvItemsSelected.Columns.Remove(Me.lvColStatus)
        End If
    End Sub

#End Region 'Manage Migration Detail seperate view

End Class
