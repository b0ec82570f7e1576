''' <summary>
''' The engine frmMain holds as oEngine. The form uses none of its members.
''' </summary>
Public Interface IMigrationEngine
End Interface
