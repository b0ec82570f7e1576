' Stand-in for the SQL Server 2000 DTS object model (dtspkg.dll, COM): the collections of a package
' (Tasks, Connections, Steps, GlobalVariables) and the items the profiler reads from them.
' Own code written from its callers. Item takes a 1-based index or a name, as the COM collections do.

Public MustInherit Class DTSCollection(Of T)
    Implements IEnumerable

    Private ReadOnly mItems As New List(Of T)

    Public ReadOnly Property Count As Integer
        Get
            Return mItems.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Object) As T
        Get
            Return mItems(IndexOf(Index))
        End Get
    End Property

    Public Sub Add(ByVal oItem As T)
        mItems.Add(oItem)
    End Sub

    Friend Sub Clear()
        mItems.Clear()
    End Sub

    Private Function IndexOf(ByVal Index As Object) As Integer
        If TypeOf Index Is String Then
            For i As Integer = 0 To mItems.Count - 1
                If String.Equals(CObj(mItems(i)).Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Throw New ArgumentException("Item not found: " & CStr(Index))
        End If
        Return CInt(Index) - 1
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mItems.GetEnumerator()
    End Function
End Class

Public Class Task
    Private ReadOnly msCustomTaskID As String
    Public Property Name As String = ""
    Public Property Description As String = ""

    Friend Sub New(ByVal sCustomTaskID As String)
        msCustomTaskID = sCustomTaskID
    End Sub

    ' The class of the task (e.g. DTSExecuteSQLTask), given to Tasks.New.
    Public ReadOnly Property CustomTaskID As String
        Get
            Return msCustomTaskID
        End Get
    End Property
End Class

Public Class Tasks
    Inherits DTSCollection(Of Task)

    Public Function [New](ByVal ClassName As String) As Task
        ' The stub records only the class name. The DTS Task also holds the created custom task
        ' object in its CustomTask property, which this stub lacks.
        Return New Task(ClassName)
    End Function
End Class

Public Class Connection
    Public Property Name As String = ""
    Public Property ProviderID As String = ""
    Public Property DataSource As String = ""
End Class

Public Class Connections
    Inherits DTSCollection(Of Connection)

    Public Function [New](ByVal ProviderID As String) As Connection
        Return New Connection With {.ProviderID = ProviderID}
    End Function
End Class

Public Class [Step]
    Public Property Name As String = ""
    Public Property TaskName As String = ""
End Class

Public Class Steps
    Inherits DTSCollection(Of [Step])

    Public Function [New]() As [Step]
        Return New [Step]
    End Function
End Class

Public Class GlobalVariable
    Public Property Name As String = ""
    Public Property Value As Object

    ' The value keeps its type across a save and a load.
    Friend Function ToXml() As XElement
        If Value Is Nothing Then Return <GlobalVariable Name=<%= Name %>/>
        Return <GlobalVariable Name=<%= Name %> Type=<%= Value.GetType().FullName %>
                   Value=<%= Convert.ToString(Value, Globalization.CultureInfo.InvariantCulture) %>/>
    End Function

    Friend Shared Function FromXml(ByVal oXml As XElement) As GlobalVariable
        Dim oVar As New GlobalVariable With {.Name = oXml.@Name}
        If oXml.@Type IsNot Nothing Then
            oVar.Value = Convert.ChangeType(oXml.@Value, Type.GetType(oXml.@Type), Globalization.CultureInfo.InvariantCulture)
        End If
        Return oVar
    End Function
End Class

Public Class GlobalVariables
    Inherits DTSCollection(Of GlobalVariable)

    Public Function [New](ByVal Name As String) As GlobalVariable
        Return New GlobalVariable With {.Name = Name}
    End Function

    Public Sub AddGlobalVariable(ByVal Name As String, ByVal Value As Object)
        Add(New GlobalVariable With {.Name = Name, .Value = Value})
    End Sub
End Class
