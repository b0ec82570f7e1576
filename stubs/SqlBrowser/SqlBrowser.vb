' Stand-in for the SQL Server Browser service; filled in by its issue.
Module SqlBrowser
    Sub Main()
    End Sub
End Module
