' Stand-in for the SQL Server 2000 DTS object model (dtspkg.dll, COM): the package object.
' Own code written from its callers (ZENMEFEN.DTSCommon and the profiler); a package is kept as XML,
' in a storage file (several saved versions per file) or in msdb.dbo.sysdtspackages.

Public Enum DTSSQLServerStorageFlags
    DTSSQLStgFlag_Default = 0
    DTSSQLStgFlag_UseTrustedConnection = 256
End Enum

Public Interface Package2
    Property Name As String
    Property Description As String
    ReadOnly Property PackageID As String
    ReadOnly Property VersionID As String
    ReadOnly Property CreationDate As Date
    ReadOnly Property Tasks As Tasks
    ReadOnly Property Connections As Connections
    ReadOnly Property Steps As Steps
    ReadOnly Property GlobalVariables As GlobalVariables
    Sub SaveToStorageFile(ByVal UNCFile As String, ByVal OwnerPassword As String, ByVal OperatorPassword As String, Optional ByRef pVarPersistStgOfHost As Object = Nothing, Optional ByVal bReusePasswords As Boolean = True)
    Sub LoadFromStorageFile(ByVal UncFile As String, ByVal Password As String, ByVal PackageID As String, ByVal VersionID As String, ByVal Name As String, Optional ByRef pVarPersistStgOfHost As Object = Nothing)
    Function GetSavedPackageInfos(ByVal UncFileName As String) As SavedPackageInfos
    Sub SaveToSQLServerAs(ByVal NewName As String, ByVal ServerName As String, ByVal ServerUserName As String, ByVal ServerPassword As String, ByVal Flags As DTSSQLServerStorageFlags, ByVal PackageOwnerPassword As String, ByVal PackageOperatorPassword As String, ByVal PackageCategoryID As String, Optional ByRef pVarPersistStgOfHost As Object = Nothing, Optional ByVal bReusePasswords As Boolean = True)
    Sub LoadFromSQLServer(ByVal ServerName As String, ByVal ServerUserName As String, ByVal ServerPassword As String, ByVal Flags As DTSSQLServerStorageFlags, ByVal PackagePassword As String, ByVal PackageGuid As String, ByVal PackageVersionGuid As String, ByVal PackageName As String, Optional ByRef pVarPersistStgOfHost As Object = Nothing)
    Sub RemoveFromSQLServer(ByVal ServerName As String, ByVal ServerUserName As String, ByVal ServerPassword As String, ByVal Flags As DTSSQLServerStorageFlags, ByVal PackageID As String, ByVal VersionID As String, ByVal PackageName As String)
End Interface

Public Class Package2Class
    Implements Package2

    Friend Const ERROR_PASSWORD As String = "Package password is missing or incorrect"

    Private msName As String = ""
    Private msDescription As String = ""
    Private msPackageID As String = NewId()
    Private msVersionID As String = NewId()
    Private mdtCreationDate As Date = Now
    Private ReadOnly moTasks As New Tasks
    Private ReadOnly moConnections As New Connections
    Private ReadOnly moSteps As New Steps
    Private ReadOnly moGlobalVariables As New GlobalVariables

    Public Property Name As String Implements Package2.Name
        Get
            Return msName
        End Get
        Set(ByVal value As String)
            msName = value
        End Set
    End Property

    Public Property Description As String Implements Package2.Description
        Get
            Return msDescription
        End Get
        Set(ByVal value As String)
            msDescription = value
        End Set
    End Property

    Public ReadOnly Property PackageID As String Implements Package2.PackageID
        Get
            Return msPackageID
        End Get
    End Property

    Public ReadOnly Property VersionID As String Implements Package2.VersionID
        Get
            Return msVersionID
        End Get
    End Property

    Public ReadOnly Property CreationDate As Date Implements Package2.CreationDate
        Get
            Return mdtCreationDate
        End Get
    End Property

    Public ReadOnly Property Tasks As Tasks Implements Package2.Tasks
        Get
            Return moTasks
        End Get
    End Property

    Public ReadOnly Property Connections As Connections Implements Package2.Connections
        Get
            Return moConnections
        End Get
    End Property

    Public ReadOnly Property Steps As Steps Implements Package2.Steps
        Get
            Return moSteps
        End Get
    End Property

    Public ReadOnly Property GlobalVariables As GlobalVariables Implements Package2.GlobalVariables
        Get
            Return moGlobalVariables
        End Get
    End Property

    ' Every save is a new version of the package, appended to the file.
    Public Sub SaveToStorageFile(ByVal UNCFile As String, ByVal OwnerPassword As String, ByVal OperatorPassword As String, Optional ByRef pVarPersistStgOfHost As Object = Nothing, Optional ByVal bReusePasswords As Boolean = True) Implements Package2.SaveToStorageFile
        ' Here the file is an XML document, not the COM structured-storage file that DTS writes,
        ' so neither can open the other's files. OperatorPassword, bReusePasswords and
        ' pVarPersistStgOfHost are ignored here, whereas DTS uses the operator password to let a
        ' package be run without being opened for editing.
        Dim oDoc As XDocument
        If IO.File.Exists(UNCFile) Then
            oDoc = XDocument.Load(UNCFile)
        Else
            oDoc = <?xml version="1.0" encoding="utf-8"?><DTSStorage/>
        End If
        msVersionID = NewId()
        ' The owner password is kept only as a hash, which FromXml checks on load. DTS instead
        ' encrypts the saved package with that password.
        oDoc.Root.Add(ToXml(OwnerPassword, Now))
        oDoc.Save(UNCFile)
    End Sub

    ' Blank id, version id or name match any; of the matching versions the last saved is loaded.
    Public Sub LoadFromStorageFile(ByVal UncFile As String, ByVal Password As String, ByVal PackageID As String, ByVal VersionID As String, ByVal Name As String, Optional ByRef pVarPersistStgOfHost As Object = Nothing) Implements Package2.LoadFromStorageFile
        Dim oMatch As XElement = XDocument.Load(UncFile).Root.<Package>.LastOrDefault( _
            Function(p) SameId(PackageID, p.@PackageID) AndAlso SameId(VersionID, p.@VersionID) AndAlso _
                (String.IsNullOrEmpty(Name) OrElse String.Equals(Name, p.@Name, StringComparison.OrdinalIgnoreCase)))
        If oMatch Is Nothing Then Throw New Exception("Package not found in " & UncFile)
        FromXml(oMatch, Password)
    End Sub

    Public Function GetSavedPackageInfos(ByVal UncFileName As String) As SavedPackageInfos Implements Package2.GetSavedPackageInfos
        Dim oInfos As New SavedPackageInfos
        For Each p As XElement In XDocument.Load(UncFileName).Root.<Package>
            oInfos.Add(New SavedPackageInfo(p.@Name, p.@PackageID, p.@VersionID, p.@Description, _
                CDate(p.Attribute("VersionSaveDate")), p.@Password IsNot Nothing))
        Next
        Return oInfos
    End Function

    ' Saving under another name makes it another package (new package id).
    Public Sub SaveToSQLServerAs(ByVal NewName As String, ByVal ServerName As String, ByVal ServerUserName As String, ByVal ServerPassword As String, ByVal Flags As DTSSQLServerStorageFlags, ByVal PackageOwnerPassword As String, ByVal PackageOperatorPassword As String, ByVal PackageCategoryID As String, Optional ByRef pVarPersistStgOfHost As Object = Nothing, Optional ByVal bReusePasswords As Boolean = True) Implements Package2.SaveToSQLServerAs
        If Not String.Equals(NewName, msName, StringComparison.OrdinalIgnoreCase) Then msPackageID = NewId()
        msName = NewName
        msVersionID = NewId()
        Dim dtSaved As Date = Now
        ' Here packagedata holds the package as UTF-8 XML text rather than the binary image DTS
        ' stores. So rows saved by DTS can't be loaded by this stub, and rows saved here can't be
        ' loaded by DTS.
        Dim oData As Byte() = Text.Encoding.UTF8.GetBytes(ToXml(PackageOwnerPassword, dtSaved).ToString())
        Using oConn As DbConnection = MsdbStore.Open(ServerName, ServerUserName, ServerPassword, Flags)
            Using oCmd As DbCommand = oConn.CreateCommand()
                oCmd.CommandText = "INSERT INTO msdb.dbo.sysdtspackages (name, id, versionid, description, categoryid, createdate, owner, packagedata, packagetype) " & _
                    "VALUES (@name, @id, @versionid, @description, @categoryid, @createdate, @owner, @packagedata, 0)"
                MsdbStore.AddParameter(oCmd, "@name", msName)
                MsdbStore.AddParameter(oCmd, "@id", MsdbStore.ToGuid(msPackageID))
                MsdbStore.AddParameter(oCmd, "@versionid", MsdbStore.ToGuid(msVersionID))
                MsdbStore.AddParameter(oCmd, "@description", If(msDescription, ""))
                MsdbStore.AddParameter(oCmd, "@categoryid", If(String.IsNullOrEmpty(PackageCategoryID), Guid.Empty, MsdbStore.ToGuid(PackageCategoryID)))
                MsdbStore.AddParameter(oCmd, "@createdate", dtSaved)
                MsdbStore.AddParameter(oCmd, "@owner", If(String.IsNullOrEmpty(ServerUserName), Environment.UserName, ServerUserName))
                MsdbStore.AddParameter(oCmd, "@packagedata", oData)
                oCmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ' Blank (or Nothing) id, version id or name match any; the latest matching version is loaded.
    Public Sub LoadFromSQLServer(ByVal ServerName As String, ByVal ServerUserName As String, ByVal ServerPassword As String, ByVal Flags As DTSSQLServerStorageFlags, ByVal PackagePassword As String, ByVal PackageGuid As String, ByVal PackageVersionGuid As String, ByVal PackageName As String, Optional ByRef pVarPersistStgOfHost As Object = Nothing) Implements Package2.LoadFromSQLServer
        Dim oData As Byte()
        Using oConn As DbConnection = MsdbStore.Open(ServerName, ServerUserName, ServerPassword, Flags)
            Using oCmd As DbCommand = oConn.CreateCommand()
                oCmd.CommandText = "SELECT packagedata FROM msdb.dbo.sysdtspackages" & MsdbStore.Where(oCmd, PackageGuid, PackageVersionGuid, PackageName) & " ORDER BY createdate DESC"
                oData = TryCast(oCmd.ExecuteScalar(), Byte())
            End Using
        End Using
        If oData Is Nothing Then Throw New Exception("Package not found on " & ServerName)
        FromXml(XElement.Parse(Text.Encoding.UTF8.GetString(oData)), PackagePassword)
    End Sub

    ' Removes every stored version that matches (all versions of a package when only its name is given).
    Public Sub RemoveFromSQLServer(ByVal ServerName As String, ByVal ServerUserName As String, ByVal ServerPassword As String, ByVal Flags As DTSSQLServerStorageFlags, ByVal PackageID As String, ByVal VersionID As String, ByVal PackageName As String) Implements Package2.RemoveFromSQLServer
        Using oConn As DbConnection = MsdbStore.Open(ServerName, ServerUserName, ServerPassword, Flags)
            Using oCmd As DbCommand = oConn.CreateCommand()
                Dim sWhere As String = MsdbStore.Where(oCmd, PackageID, VersionID, PackageName)
                If sWhere = "" Then Throw New ArgumentException("No package given to remove")
                oCmd.CommandText = "DELETE FROM msdb.dbo.sysdtspackages" & sWhere
                oCmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Function ToXml(ByVal sOwnerPassword As String, ByVal dtSaved As Date) As XElement
        Dim oXml As XElement = <Package Name=<%= msName %> PackageID=<%= msPackageID %> VersionID=<%= msVersionID %>
                                   Description=<%= If(msDescription, "") %> CreationDate=<%= mdtCreationDate %> VersionSaveDate=<%= dtSaved %>>
                                   <%= From t As Task In moTasks Select <Task Name=<%= t.Name %> Description=<%= t.Description %> CustomTaskID=<%= t.CustomTaskID %>/> %>
                                   <%= From c As Connection In moConnections Select <Connection Name=<%= c.Name %> ProviderID=<%= c.ProviderID %> DataSource=<%= c.DataSource %>/> %>
                                   <%= From s As [Step] In moSteps Select <Step Name=<%= s.Name %> TaskName=<%= s.TaskName %>/> %>
                                   <%= From g As GlobalVariable In moGlobalVariables Select oVar = g.ToXml() %>
                               </Package>
        If Not String.IsNullOrEmpty(sOwnerPassword) Then oXml.@Password = HashPassword(sOwnerPassword)
        Return oXml
    End Function

    Private Sub FromXml(ByVal oXml As XElement, ByVal sPassword As String)
        If oXml.@Password IsNot Nothing AndAlso oXml.@Password <> HashPassword(If(sPassword, "")) Then
            Throw New Exception(ERROR_PASSWORD)
        End If
        msName = oXml.@Name
        msPackageID = oXml.@PackageID
        msVersionID = oXml.@VersionID
        msDescription = oXml.@Description
        mdtCreationDate = CDate(oXml.Attribute("CreationDate"))
        moTasks.Clear()
        moConnections.Clear()
        moSteps.Clear()
        moGlobalVariables.Clear()
        For Each t As XElement In oXml.<Task>
            Dim oTask As Task = moTasks.[New](t.@CustomTaskID)
            oTask.Name = t.@Name
            oTask.Description = t.@Description
            moTasks.Add(oTask)
        Next
        For Each c As XElement In oXml.<Connection>
            Dim oConn As Connection = moConnections.[New](c.@ProviderID)
            oConn.Name = c.@Name
            oConn.DataSource = c.@DataSource
            moConnections.Add(oConn)
        Next
        For Each s As XElement In oXml.<Step>
            Dim oStep As [Step] = moSteps.[New]()
            oStep.Name = s.@Name
            oStep.TaskName = s.@TaskName
            moSteps.Add(oStep)
        Next
        For Each g As XElement In oXml.<GlobalVariable>
            moGlobalVariables.Add(GlobalVariable.FromXml(g))
        Next
    End Sub

    Private Shared Function NewId() As String
        Return "{" & Guid.NewGuid().ToString().ToUpperInvariant() & "}"
    End Function

    ' The callers may pass ids with or without braces; blank matches any.
    Private Shared Function SameId(ByVal sWanted As String, ByVal sStored As String) As Boolean
        Return String.IsNullOrEmpty(sWanted) OrElse MsdbStore.ToGuid(sWanted) = MsdbStore.ToGuid(sStored)
    End Function

    Private Shared Function HashPassword(ByVal sPassword As String) As String
        Using oSha As New Security.Cryptography.SHA256Managed
            Return Convert.ToBase64String(oSha.ComputeHash(Text.Encoding.UTF8.GetBytes(sPassword)))
        End Using
    End Function

End Class
