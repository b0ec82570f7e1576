''' <summary>
''' A SQL Server instance as the SQL Server Browser service describes it.
''' </summary>
Public Class SqlServerInfo
    Public ServerName As String = ""
    Public InstanceName As String = ""
    Public Version As String = ""
    Public IsClustered As Boolean

    ''' <summary>
    ''' server, or server\instance for a named instance.
    ''' </summary>
    Public ReadOnly Property FullInstanceName() As String
        Get
            If InstanceName = "" OrElse InstanceName.ToUpper() = "MSSQLSERVER" Then Return ServerName
            Return ServerName & "\" & InstanceName
        End Get
    End Property

    ''' <summary>
    ''' The product name of the version number, e.g. "SQL Server 2000 (8.00.2039)".
    ''' </summary>
    Public ReadOnly Property FriendlyVersion() As String
        Get
            Dim sName As String
            Select Case Version.Split("."c)(0)
                Case "8" : sName = "SQL Server 2000"
                Case "9" : sName = "SQL Server 2005"
                Case "10" : sName = IIf(Version.StartsWith("10.5"), "SQL Server 2008 R2", "SQL Server 2008")
                Case "11" : sName = "SQL Server 2012"
                Case "12" : sName = "SQL Server 2014"
                Case "13" : sName = "SQL Server 2016"
                Case "14" : sName = "SQL Server 2017"
                Case "15" : sName = "SQL Server 2019"
                Case Else : Return Version
            End Select
            Return sName & " (" & Version & ")"
        End Get
    End Property
End Class
