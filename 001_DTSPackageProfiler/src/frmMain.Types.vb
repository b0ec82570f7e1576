' Declares the wizard's page, mode and tools-page enumerations, plus a checklist control that sets
' items' check state either by matching their displayed text or all at once.
Partial Public Class frmMain
    Inherits Form

    Private Enum enumWizardPages
        WP_SELECT_SOURCE_TARGET
        WP_SELECT_SELECT_PKG
        WP_PROFILE_ESTIMATE
        WP_VIEW_PROFILE_REPORT
    End Enum

    Private Enum enumWizardMode
        MODE_MIGRATE
        MODE_PROFILE
        MODE_VIEW_LOG
        MODE_TOOLS
    End Enum

    Private Enum enumToolsPages
        TP_DTS_TRANSFER
        TP_SSIS_TRANSFER
        TP_SSIS_VALIDATE
    End Enum

    ''' <summary>
    ''' The task-type checklist on the estimate page. Items are checked by their text, and all at once.
    ''' </summary>
    Friend Class TaskCheckedListBox
        Inherits CheckedListBox

        Public Overloads Sub SetItemChecked(ByVal sText As String, ByVal bValue As Boolean)
            For iIndex As Integer = 0 To Me.Items.Count - 1
                ' Comparison is exact and case-sensitive on ToString, so every duplicate match
                ' changes. No match leaves the list untouched. The Integer argument picks the base
                ' overload, not this one.
                If Me.Items(iIndex).ToString() = sText Then Me.SetItemChecked(iIndex, bValue)
            Next
        End Sub

        Public Sub SetAllItemsChecked(ByVal bValue As Boolean)
            For iIndex As Integer = 0 To Me.Items.Count - 1
                ' An empty list does nothing.
                Me.SetItemChecked(iIndex, bValue)
            Next
        End Sub

    End Class

End Class
