''' <summary>
''' Database access through the ADO.NET provider named by the appSetting SqlProvider
''' (default System.Data.SqlClient), and SQL Server discovery.
''' </summary>
Public Class DatabaseHelper

    Private Shared Function GetFactory() As DbProviderFactory
        Dim sProvider As String = System.Configuration.ConfigurationManager.AppSettings("SqlProvider")
        If String.IsNullOrEmpty(sProvider) Then sProvider = "System.Data.SqlClient"
        Return DbProviderFactories.GetFactory(sProvider)
    End Function

    ''' <summary>
    ''' A connection (not yet open) for the connection string.
    ''' </summary>
    Public Shared Function GetDBConnection(ByVal sConnectionString As String) As IDbConnection
        Dim oConn As IDbConnection = GetFactory().CreateConnection()
        oConn.ConnectionString = sConnectionString
        Return oConn
    End Function

    Public Shared Function GetDBCommand(ByVal oConn As IDbConnection, ByVal sSql As String, ByVal eType As CommandType) As IDbCommand
        Dim oCmd As IDbCommand = oConn.CreateCommand()
        oCmd.CommandText = sSql
        oCmd.CommandType = eType
        Return oCmd
    End Function

    Public Shared Sub AddParameter(ByVal oCmd As IDbCommand, ByVal sName As String, ByVal oValue As Object)
        Dim oParam As IDbDataParameter = oCmd.CreateParameter()
        oParam.ParameterName = sName
        oParam.Value = oValue
        oCmd.Parameters.Add(oParam)
    End Sub

    ''' <summary>
    ''' Runs the command and returns its rows; the connection is opened and closed as needed.
    ''' </summary>
    Public Shared Function GetDBTable(ByVal oCmd As IDbCommand) As DataTable
        Dim dt As New DataTable
        Dim oAdapter As DbDataAdapter = GetFactory().CreateDataAdapter()
        oAdapter.SelectCommand = CType(oCmd, DbCommand)
        oAdapter.Fill(dt)
        Return dt
    End Function

    ''' <summary>
    ''' The stored versions of a server package, latest first.
    ''' </summary>
    Public Shared Function GetLatestPackages(ByVal oConnInfo As ConnectionInfo, ByVal sPackageName As String) As DataTable
        Using oConn As IDbConnection = GetDBConnection(oConnInfo.SqlConnectionString(False))
            Dim oCmd As IDbCommand = GetDBCommand(oConn, "SELECT name, id, versionid, description, createdate FROM msdb.dbo.sysdtspackages WHERE name = @name ORDER BY createdate DESC", CommandType.Text)
            AddParameter(oCmd, "@name", sPackageName)
            Return GetDBTable(oCmd)
        End Using
    End Function

    ''' <summary>
    ''' Number of DTS packages stored in the server's msdb, or the error text when it cannot be read.
    ''' </summary>
    Public Shared Function GetDtsPackageCount(ByVal oServer As SqlServerInfo, ByVal oConnInfo As ConnectionInfo) As String
        Try
            Using oConn As IDbConnection = GetDBConnection(oConnInfo.SqlConnectionString(False))
                Dim oCmd As IDbCommand = GetDBCommand(oConn, "SELECT COUNT(DISTINCT id) FROM msdb.dbo.sysdtspackages", CommandType.Text)
                oConn.Open()
                Return CStr(oCmd.ExecuteScalar())
            End Using
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Asks the SQL Server Browser service (UDP 1434) at the appSetting SqlBrowserAddress (default
    ''' broadcast) for its instances and collects the answers that arrive within a short time.
    ''' </summary>
    Public Shared Function GetSQLInstanceOnNetwork() As Collection(Of SqlServerInfo)
        Dim colServers As New Collection(Of SqlServerInfo)
        Dim sAddress As String = System.Configuration.ConfigurationManager.AppSettings("SqlBrowserAddress")
        If String.IsNullOrEmpty(sAddress) Then sAddress = "255.255.255.255"
        Using oClient As New Net.Sockets.UdpClient()
            oClient.EnableBroadcast = True
            oClient.Client.ReceiveTimeout = 500
            oClient.Send(New Byte() {2}, 1, New Net.IPEndPoint(Net.IPAddress.Parse(sAddress), 1434))
            Dim dtEnd As DateTime = DateTime.Now.AddSeconds(2)
            While DateTime.Now < dtEnd
                Dim oFrom As Net.IPEndPoint = Nothing
                Dim abAnswer As Byte()
                Try
                    abAnswer = oClient.Receive(oFrom)
                Catch ex As Net.Sockets.SocketException
                    Exit While
                End Try
                If abAnswer.Length > 3 AndAlso abAnswer(0) = 5 Then
                    For Each oServer As SqlServerInfo In ParseServerResponse(Text.Encoding.ASCII.GetString(abAnswer, 3, abAnswer.Length - 3))
                        colServers.Add(oServer)
                    Next
                End If
            End While
        End Using
        Return colServers
    End Function

    ' Instances of an SSRP answer: "key;value;...;;" per instance.
    Private Shared Function ParseServerResponse(ByVal sAnswer As String) As Collection(Of SqlServerInfo)
        Dim colServers As New Collection(Of SqlServerInfo)
        For Each sInstance As String In sAnswer.Split(New String() {";;"}, StringSplitOptions.RemoveEmptyEntries)
            Dim asParts As String() = sInstance.Split(";"c)
            Dim oServer As New SqlServerInfo
            For i As Integer = 0 To asParts.Length - 2 Step 2
                Select Case asParts(i).ToUpper()
                    Case "SERVERNAME" : oServer.ServerName = asParts(i + 1)
                    Case "INSTANCENAME" : oServer.InstanceName = asParts(i + 1)
                    Case "ISCLUSTERED" : oServer.IsClustered = (asParts(i + 1).ToUpper() = "YES")
                    Case "VERSION" : oServer.Version = asParts(i + 1)
                End Select
            Next
            If oServer.ServerName <> "" Then colServers.Add(oServer)
        Next
        Return colServers
    End Function

End Class
