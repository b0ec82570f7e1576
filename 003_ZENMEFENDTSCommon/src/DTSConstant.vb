''' <summary>
''' Constants the program shares with this library.
''' </summary>
Public Class DTSConstant
End Class
