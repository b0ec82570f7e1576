''' <summary>
''' Sorts ListView rows by one column's text, reversed for a descending order. With
''' bCompareChecked the rows are sorted by their check state instead (the check box column has no
''' text).
''' </summary>
Public Class ListViewItemComparer
    Implements IComparer

    Private _column As Integer
    Private _order As SortOrder
    Private _compareChecked As Boolean

    Public Sub New(ByVal iColumn As Integer, ByVal oOrder As SortOrder, ByVal bCompareChecked As Boolean)
        _column = iColumn
        _order = oOrder
        _compareChecked = bCompareChecked
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim oX As ListViewItem = DirectCast(x, ListViewItem)
        Dim oY As ListViewItem = DirectCast(y, ListViewItem)
        Dim iResult As Integer
        If _compareChecked Then
            iResult = oX.Checked.CompareTo(oY.Checked)
        Else
            iResult = String.Compare(CellText(oX), CellText(oY), StringComparison.CurrentCultureIgnoreCase)
        End If
        If _order = SortOrder.Descending Then iResult = -iResult
        Return iResult
    End Function

    Private Function CellText(ByVal oItem As ListViewItem) As String
        If _column < oItem.SubItems.Count Then Return oItem.SubItems(_column).Text
        Return ""
    End Function
End Class
