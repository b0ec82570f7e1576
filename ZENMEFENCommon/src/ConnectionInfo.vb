''' <summary>
''' A package location: a folder (IsFileConnection) or a SQL Server with its login.
''' </summary>
Public Class ConnectionInfo
    Private _dataSource As String = ""
    Private _userName As String = ""
    Private _password As String = ""
    Private _useWindowsAuthentication As Boolean
    Private _database As String = ""
    Private _isFileConnection As Boolean

    Public Sub New()
    End Sub

    ''' <summary>
    ''' A server location; sDatabase "" means msdb.
    ''' </summary>
    Public Sub New(ByVal sDataSource As String, ByVal sUserName As String, ByVal sPassword As String, ByVal bUseWindowsAuthentication As Boolean, ByVal sDatabase As String)
        _dataSource = sDataSource
        _userName = sUserName
        _password = sPassword
        _useWindowsAuthentication = bUseWindowsAuthentication
        _database = sDatabase
    End Sub

    Public Property DataSource() As String
        Get
            Return _dataSource
        End Get
        Set(ByVal value As String)
            _dataSource = value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return _userName
        End Get
        Set(ByVal value As String)
            _userName = value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return _password
        End Get
        Set(ByVal value As String)
            _password = value
        End Set
    End Property

    Public Property UseWindowsAuthentication() As Boolean
        Get
            Return _useWindowsAuthentication
        End Get
        Set(ByVal value As Boolean)
            _useWindowsAuthentication = value
        End Set
    End Property

    Public Property IsFileConnection() As Boolean
        Get
            Return _isFileConnection
        End Get
        Set(ByVal value As Boolean)
            _isFileConnection = value
        End Set
    End Property

    ''' <summary>
    ''' ADO.NET connection string of the server; the short version names no database.
    ''' </summary>
    Public Function SqlConnectionString(ByVal bShortVersion As Boolean) As String
        Dim sConn As String = "Server=" & _dataSource & ";"
        If Not bShortVersion Then sConn &= "Database=" & IIf(_database = "", "msdb", _database) & ";"
        If _useWindowsAuthentication Then
            sConn &= "Integrated Security=True;"
        Else
            sConn &= "User ID=" & _userName & ";Password=" & _password & ";"
        End If
        Return sConn
    End Function

    ''' <summary>
    ''' Opens and closes a connection; False with the error text when that fails.
    ''' </summary>
    Public Function TestConnection(ByRef sError As String) As Boolean
        Try
            Using oConn As IDbConnection = DatabaseHelper.GetDBConnection(SqlConnectionString(False))
                oConn.Open()
            End Using
            Return True
        Catch ex As Exception
            sError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The server's SQL Agent job steps with their next run, one row per step and schedule, with
    ''' the package name and id taken from the DTSRun command line (/N and /G).
    ''' </summary>
    Public Function LoadLastExecutedPackageList() As DataTable
        Dim sSql As String = "SELECT j.name AS job_name, s.step_name, s.command, s.subsystem AS type, " & _
            "sc.next_run_date, sc.next_run_time " & _
            "FROM msdb.dbo.sysjobs j INNER JOIN msdb.dbo.sysjobsteps s ON s.job_id = j.job_id " & _
            "LEFT JOIN msdb.dbo.sysjobschedules sc ON sc.job_id = j.job_id " & _
            "WHERE s.subsystem = @subsystem ORDER BY j.name, s.step_id"
        Dim oCmd As IDbCommand = DatabaseHelper.GetDBCommand(DatabaseHelper.GetDBConnection(SqlConnectionString(False)), sSql, CommandType.Text)
        DatabaseHelper.AddParameter(oCmd, "@subsystem", "CMDEXEC")
        Dim dt As DataTable = DatabaseHelper.GetDBTable(oCmd)
        oCmd.Connection.Dispose()
        dt.Columns.Add("package_name", GetType(String))
        dt.Columns.Add("package_id", GetType(String))
        For Each oRow As DataRow In dt.Rows
            oRow("package_name") = GetCommandSwitch(StringHelper.GetString(oRow("command")), "N")
            oRow("package_id") = GetCommandSwitch(StringHelper.GetString(oRow("command")), "G")
        Next
        Return dt
    End Function

    ' Value of /X "value" or /X value in a DTSRun command line.
    Private Shared Function GetCommandSwitch(ByVal sCommand As String, ByVal sSwitch As String) As String
        Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(sCommand, "/" & sSwitch & "\s*(""([^""]*)""|(\S+))", Text.RegularExpressions.RegexOptions.IgnoreCase)
        If Not m.Success Then Return ""
        Return IIf(m.Groups(2).Success, m.Groups(2).Value, m.Groups(3).Value)
    End Function

End Class
