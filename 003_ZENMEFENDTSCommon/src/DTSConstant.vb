''' <summary>
''' Constants the program shares with this library.
''' </summary>
Public Class DTSConstant
    ' Put in place of the name token of a file package in the profile report.
    Public Const STR_SLASH As String = "/"
    ' Text of the process panel while the report is built.
    Public Const IMAGE_FILE_ENABLE_REPORT_CONTROL As String = "Building the report..."
    ' Backup of the task estimates, in the program folder.
    Public Const FILE_TASK_ESTIMATE_BACKUP As String = "TaskEstimateBackup.xml"
End Class
