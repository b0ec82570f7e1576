''' <summary>
''' Folder and server-name helpers.
''' </summary>
Public Class FileFodersHelper
    ''' <summary>
    ''' The program's folder.
    ''' </summary>
    Public Shared Function AppPath() As String
        Return Application.StartupPath
    End Function

    ''' <summary>
    ''' The server name in one spelling: upper case, and this machine's name for the local aliases,
    ''' so two spellings of one server compare equal.
    ''' </summary>
    Public Shared Function ParseServerName(ByVal sServer As String) As String
        Dim sName As String = sServer.Trim().ToUpper()
        Dim sHost As String = sName.Split("\"c)(0)
        If sHost = "(LOCAL)" OrElse sHost = "." OrElse sHost = "LOCALHOST" OrElse sHost = "127.0.0.1" Then
            sName = Environment.MachineName.ToUpper() & sName.Substring(sHost.Length)
        End If
        Return sName
    End Function
End Class

''' <summary>
''' Path helpers of the program.
''' </summary>
Public Class WrapperFileFolderRoutines
    ''' <summary>
    ''' The file's full path: the folder with one trailing separator, then the file name.
    ''' </summary>
    Public Shared Function GetFilePathWithTrailingBackSlash(ByVal sFolder As String, ByVal sFileName As String) As String
        Return sFolder.TrimEnd("\"c, "/"c) & Path.DirectorySeparatorChar & sFileName
    End Function

    ''' <summary>
    ''' Opens the file with the program the system associates with it.
    ''' </summary>
    Public Shared Sub ShowWSFile(ByVal oOwner As Form, ByVal sFile As String)
        Process.Start(sFile)
    End Sub
End Class

''' <summary>
''' Hashtable helpers.
''' </summary>
Public Class XMLHelper
    ''' <summary>
    ''' Adds the key, or sets its value when it is there already.
    ''' </summary>
    Public Shared Sub AddSetHashTableValue(ByVal ht As Hashtable, ByVal oKey As Object, ByVal oValue As Object)
        ht(oKey) = oValue
    End Sub
End Class

''' <summary>
''' Control helpers.
''' </summary>
Public Class ControlsHelper
    ''' <summary>
    ''' True for a tree node that stands for a folder or drive (its Tag is an existing folder).
    ''' </summary>
    Public Shared Function IsFolderOrDriveNode(ByVal oNode As TreeNode) As Boolean
        Return TypeOf oNode.Tag Is String AndAlso Directory.Exists(CStr(oNode.Tag))
    End Function

    ''' <summary>
    ''' Selects the item whose text is sText; the selection stays as it is when none matches.
    ''' </summary>
    Public Shared Sub SetComboItemByText(ByVal cbo As ComboBox, ByVal sText As String, ByVal bIgnoreCase As Boolean)
        For i As Integer = 0 To cbo.Items.Count - 1
            If String.Compare(cbo.Items(i).ToString(), sText, bIgnoreCase) = 0 Then
                cbo.SelectedIndex = i
                Exit Sub
            End If
        Next
    End Sub

    Public Shared Function GetImageIndexFromKey(ByVal il As ImageList, ByVal sKey As String) As Integer
        Return il.Images.IndexOfKey(sKey)
    End Function
End Class

''' <summary>
''' Export helpers.
''' </summary>
Public Class SystemUtilities
    ''' <summary>
    ''' The list's column headers and rows, one line each, columns joined by the separator.
    ''' </summary>
    Public Shared Function GetDelimitedDataFromListView(ByVal lv As ListView, ByVal sSeparator As String) As String
        Dim sb As New Text.StringBuilder
        Dim asCells As New List(Of String)
        For Each oColumn As ColumnHeader In lv.Columns
            asCells.Add(oColumn.Text)
        Next
        sb.AppendLine(String.Join(sSeparator, asCells.ToArray()))
        For Each oItem As ListViewItem In lv.Items
            asCells.Clear()
            For Each oSubItem As ListViewItem.ListViewSubItem In oItem.SubItems
                asCells.Add(oSubItem.Text)
            Next
            sb.AppendLine(String.Join(sSeparator, asCells.ToArray()))
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Writes the text to the file (after the header line, if any); a failure throws.
    ''' </summary>
    Public Shared Sub WriteToDelimitedFile(ByVal sData As String, ByVal sFile As String, ByVal sHeader As String, ByVal bAppend As Boolean, ByVal oOption As Object)
        Using sw As New StreamWriter(sFile, bAppend)
            If sHeader <> "" Then sw.WriteLine(sHeader)
            sw.Write(sData)
        End Using
    End Sub
End Class

''' <summary>
''' Checks of the installed SQL Server components.
''' </summary>
Public Module SqlServerEnvironment
    ''' <summary>
    ''' True when the DTS runtime (Interop.DTS) can be loaded.
    ''' </summary>
    Public Function ValidateSSEnvironment(ByVal eVersion As WrapperGlobalDef.enumSqlVersion, ByVal bOption2 As Boolean, ByVal bOption3 As Boolean) As Boolean
        Return Type.GetType("DTS.Package2Class, Interop.DTS") IsNot Nothing
    End Function
End Module
