''' <summary>
''' String conversions the other parts share.
''' </summary>
Public Class StringHelper
    ''' <summary>
    ''' The value as text: "" for Nothing and DBNull.
    ''' </summary>
    Public Shared Function GetString(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return value.ToString()
    End Function
End Class
