' Stand-in for the SQL Server 2000 DTS object model (dtspkg.dll, COM): what it tells about stored
' packages (SavedPackageInfo of a storage file; Application, PackageSQLServer and PackageInfo for
' msdb.dbo.sysdtspackages). Own code written from its callers. SQL Server is reached through the
' ADO.NET provider named by the appSetting SqlProvider (default System.Data.SqlClient).

Public Class SavedPackageInfo
    Public ReadOnly PackageName As String
    Public ReadOnly PackageID As String
    Public ReadOnly VersionID As String
    Public ReadOnly Description As String
    Public ReadOnly VersionSaveDate As Date
    Public ReadOnly IsVersionEncrypted As Boolean

    Friend Sub New(ByVal sName As String, ByVal sPackageID As String, ByVal sVersionID As String, ByVal sDescription As String, ByVal dtSaved As Date, ByVal bEncrypted As Boolean)
        PackageName = sName
        PackageID = sPackageID
        VersionID = sVersionID
        Description = sDescription
        VersionSaveDate = dtSaved
        IsVersionEncrypted = bEncrypted
    End Sub
End Class

Public Class SavedPackageInfos
    Inherits DTSCollection(Of SavedPackageInfo)
End Class

Public Class PackageInfo
    Public Name As String
    Public PackageID As String
    Public VersionID As String
    Public Description As String
    Public Owner As String
    Public CreationDate As Date
End Class

' Read with Next until EOF: EOF turns True once Next has gone past the last package.
Public Class PackageInfos
    Private ReadOnly mInfos As List(Of PackageInfo)
    Private miNext As Integer

    Friend Sub New(ByVal oInfos As List(Of PackageInfo))
        mInfos = oInfos
    End Sub

    Public ReadOnly Property EOF As Boolean
        Get
            Return miNext > mInfos.Count OrElse mInfos.Count = 0
        End Get
    End Property

    Public Function [Next]() As PackageInfo
        miNext += 1
        If miNext > mInfos.Count Then Return Nothing
        Return mInfos(miNext - 1)
    End Function
End Class

Public Class Application
    Public Function GetPackageSQLServer(ByVal ServerName As String, ByVal ServerUserName As String, ByVal ServerPassword As String, ByVal Flags As DTSSQLServerStorageFlags) As PackageSQLServer
        Return New PackageSQLServer(ServerName, ServerUserName, ServerPassword, Flags)
    End Function
End Class

Public Class PackageSQLServer
    Private ReadOnly msServer, msUser, msPassword As String
    Private ReadOnly mFlags As DTSSQLServerStorageFlags

    Friend Sub New(ByVal sServer As String, ByVal sUser As String, ByVal sPassword As String, ByVal oFlags As DTSSQLServerStorageFlags)
        msServer = sServer
        msUser = sUser
        msPassword = sPassword
        mFlags = oFlags
    End Sub

    ' Blank name or id match any package; ReturnLatest gives only the newest version of each.
    Public Function EnumPackageInfos(ByVal PackageName As String, ByVal ReturnLatest As Boolean, ByVal PackageID As String) As PackageInfos
        Dim oInfos As New List(Of PackageInfo)
        Using oConn As DbConnection = MsdbStore.Open(msServer, msUser, msPassword, mFlags)
            Using oCmd As DbCommand = oConn.CreateCommand()
                oCmd.CommandText = "SELECT name, id, versionid, description, owner, createdate FROM msdb.dbo.sysdtspackages" & _
                    MsdbStore.Where(oCmd, PackageID, "", PackageName) & " ORDER BY name, createdate DESC"
                Using oReader As DbDataReader = oCmd.ExecuteReader()
                    While oReader.Read()
                        Dim oInfo As New PackageInfo With {.Name = CStr(oReader("name")), .PackageID = MsdbStore.FromGuid(oReader("id")), _
                            .VersionID = MsdbStore.FromGuid(oReader("versionid")), .Description = If(TryCast(oReader("description"), String), ""), _
                            .Owner = If(TryCast(oReader("owner"), String), ""), .CreationDate = CDate(oReader("createdate"))}
                        If Not (ReturnLatest AndAlso oInfos.Exists(Function(i) i.PackageID = oInfo.PackageID)) Then oInfos.Add(oInfo)
                    End While
                End Using
            End Using
        End Using
        Return New PackageInfos(oInfos)
    End Function
End Class

Friend Module MsdbStore

    Friend Function Open(ByVal sServer As String, ByVal sUser As String, ByVal sPassword As String, ByVal oFlags As DTSSQLServerStorageFlags) As DbConnection
        Dim oFactory As DbProviderFactory = DbProviderFactories.GetFactory(If(Configuration.ConfigurationManager.AppSettings("SqlProvider"), "System.Data.SqlClient"))
        Dim oConn As DbConnection = oFactory.CreateConnection()
        If oFlags = DTSSQLServerStorageFlags.DTSSQLStgFlag_UseTrustedConnection Then
            oConn.ConnectionString = "Server=" & sServer & ";Database=msdb;Integrated Security=true"
        Else
            oConn.ConnectionString = "Server=" & sServer & ";Database=msdb;User ID=" & sUser & ";Password=" & sPassword
        End If
        oConn.Open()
        Return oConn
    End Function

    ' " WHERE …" for the given (non-blank) package id, version id and name, or "" when none is given.
    Friend Function Where(ByVal oCmd As DbCommand, ByVal sPackageID As String, ByVal sVersionID As String, ByVal sName As String) As String
        Dim oParts As New List(Of String)
        If Not String.IsNullOrEmpty(sPackageID) Then
            oParts.Add("id = @id")
            AddParameter(oCmd, "@id", ToGuid(sPackageID))
        End If
        If Not String.IsNullOrEmpty(sVersionID) Then
            oParts.Add("versionid = @versionid")
            AddParameter(oCmd, "@versionid", ToGuid(sVersionID))
        End If
        If Not String.IsNullOrEmpty(sName) Then
            oParts.Add("UPPER(name) = UPPER(@name)")
            AddParameter(oCmd, "@name", sName)
        End If
        If oParts.Count = 0 Then Return ""
        Return " WHERE " & String.Join(" AND ", oParts)
    End Function

    Friend Sub AddParameter(ByVal oCmd As DbCommand, ByVal sName As String, ByVal oValue As Object)
        Dim oParam As DbParameter = oCmd.CreateParameter()
        oParam.ParameterName = sName
        oParam.Value = oValue
        oCmd.Parameters.Add(oParam)
    End Sub

    ' Ids may come as GUID or {GUID}.
    Friend Function ToGuid(ByVal sId As String) As Guid
        Return Guid.Parse(sId.Trim().Trim("{"c, "}"c))
    End Function

    Friend Function FromGuid(ByVal oValue As Object) As String
        Return "{" & oValue.ToString().ToUpperInvariant() & "}"
    End Function

End Module
