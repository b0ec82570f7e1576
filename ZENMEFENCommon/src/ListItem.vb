''' <summary>
''' An item of a list or combo box: display text, value and tag; for packages also the GUID and
''' the location (ConnectionInfo) it came from.
''' </summary>
Public Class ListItem
    Private _text As String = ""
    Private _value As Object
    Private _tag As Object
    Private _guid As String = ""
    Private _connectionInfo As ConnectionInfo
    Private _description As String = ""
    Private _item As Object

    Public Sub New(ByVal sText As String, ByVal oValue As Object)
        _text = sText
        _value = oValue
    End Sub

    Public Sub New(ByVal sText As String, ByVal oValue As Object, ByVal oTag As Object)
        Me.New(sText, oValue)
        _tag = oTag
    End Sub

    ''' <summary>
    ''' An item that keeps a reference to the list entry it shows (e.g. a ListViewItem).
    ''' </summary>
    Public Sub New(ByVal oValue As Object, ByVal sText As String, ByVal sDescription As String, ByVal oItem As Object)
        Me.New(sText, oValue)
        _description = sDescription
        _item = oItem
    End Sub

    Public ReadOnly Property Text() As String
        Get
            Return _text
        End Get
    End Property

    Public ReadOnly Property DisplayName() As String
        Get
            Return _text
        End Get
    End Property

    Public ReadOnly Property Value() As Object
        Get
            Return _value
        End Get
    End Property

    Public Property Tag() As Object
        Get
            Return _tag
        End Get
        Set(ByVal value As Object)
            _tag = value
        End Set
    End Property

    Public Property GUID() As String
        Get
            Return _guid
        End Get
        Set(ByVal value As String)
            _guid = value
        End Set
    End Property

    Public Property ConnectionInfo() As ConnectionInfo
        Get
            Return _connectionInfo
        End Get
        Set(ByVal value As ConnectionInfo)
            _connectionInfo = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return _text
    End Function
End Class

''' <summary>
''' The items of a package list, filled from a folder or from a server's msdb.
''' </summary>
Public Class ListItemCollection
    Inherits Collection(Of ListItem)

    ''' <summary>
    ''' Adds one item per file of the folder that matches the pattern; text = file name, GUID =
    ''' full path, Tag and ConnectionInfo = the location. The GUIDs also go into oGuidList (an
    ''' IList), which runs parallel to the items.
    ''' </summary>
    Public Sub AddFromFile(ByVal sFolder As String, ByVal sPattern As String, ByVal bOption3 As Boolean, ByVal bClearFirst As Boolean, _
            ByVal bOption5 As Boolean, ByVal sOption6 As String, ByVal bOption7 As Boolean, ByVal oGuidList As Object, _
            ByVal bOption9 As Boolean, ByVal oConnInfo As ConnectionInfo)
        If bClearFirst Then ClearAll(oGuidList)
        Dim asFiles As String() = Directory.GetFiles(sFolder, sPattern)
        Array.Sort(asFiles)
        For Each sFile As String In asFiles
            AddPackage(Path.GetFileName(sFile), sFile, oConnInfo, oGuidList)
        Next
    End Sub

    ''' <summary>
    ''' Adds one item per DTS package stored in the server's msdb (its newest version); text =
    ''' package name, GUID = package id. The GUIDs also go into oGuidList (an IList).
    ''' </summary>
    Public Sub AddFromServer(ByVal bClearFirst As Boolean, ByVal oConnInfo As ConnectionInfo, ByVal bOption3 As Boolean, ByVal oGuidList As Object)
        Dim dt As DataTable
        Using oConn As IDbConnection = DatabaseHelper.GetDBConnection(oConnInfo.SqlConnectionString(False))
            dt = DatabaseHelper.GetDBTable(DatabaseHelper.GetDBCommand(oConn, _
                "SELECT p.name, p.id FROM msdb.dbo.sysdtspackages p WHERE p.createdate = " & _
                "(SELECT MAX(v.createdate) FROM msdb.dbo.sysdtspackages v WHERE v.id = p.id) ORDER BY p.name", CommandType.Text))
        End Using
        If bClearFirst Then ClearAll(oGuidList)
        For Each oRow As DataRow In dt.Rows
            AddPackage(StringHelper.GetString(oRow("name")), StringHelper.GetString(oRow("id")), oConnInfo, oGuidList)
        Next
    End Sub

    Private Sub ClearAll(ByVal oGuidList As Object)
        Me.Clear()
        If TypeOf oGuidList Is IList Then CType(oGuidList, IList).Clear()
    End Sub

    Private Sub AddPackage(ByVal sName As String, ByVal sGUID As String, ByVal oConnInfo As ConnectionInfo, ByVal oGuidList As Object)
        Dim oItem As New ListItem(sName, sGUID, oConnInfo)
        oItem.GUID = sGUID
        oItem.ConnectionInfo = oConnInfo
        Me.Add(oItem)
        If TypeOf oGuidList Is IList Then CType(oGuidList, IList).Add(sGUID)
    End Sub
End Class
