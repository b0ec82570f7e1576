' Declares the delegate signatures this Windows Forms user control uses for its notifications,
' each carrying either nothing, a message string, a DataTable of details, or a sender with
' ItemCheckedEventArgs.
Partial Public Class ListItemSearch
    Inherits UserControl

#Region "Delegates"
    Public Delegate Sub InformationEventHandler(ByVal msg As String)

    Public Delegate Sub LoadingStartEventHandler()

    Public Delegate Sub LoadingFinishEventHandler()

    Public Delegate Sub RequestJobDetailEventHandler(ByVal m_dtJobDetail As DataTable)

    Public Delegate Sub RequestMigrationDetailEventHandler(ByVal m_dtMigrationDetail As DataTable)

    Public Delegate Sub ItemCheckEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs)

#End Region

End Class
