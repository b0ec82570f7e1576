Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Implicit values start at 0 in declaration order, so inserting or reordering members
    ''' renumbers them.
    ''' </summary>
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

End Class
