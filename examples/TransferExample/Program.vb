' Copies the packages of a folder into SQL Server storage (msdb) and moves them back into a
' subfolder "back", through ZENMEFEN.DTSCommon.DTSTools.
' Usage: TransferExample.exe [folder [server [user [password]]]]
' Without a folder, two packages are made in a new temporary folder by the DTS stand-in's own save.
Module Program
    Private WithEvents oTools As New DTSTools
    Private ReadOnly arrCopied As New List(Of String)

    Function Main(ByVal args As String()) As Integer
        Try
            Transfer(args)
            Return 0
        Catch ex As Exception
            Console.WriteLine("Error: " & ex.Message)
            Return 1
        End Try
    End Function

    Private Sub Transfer(ByVal args As String())
        Dim sFolder As String = If(args.Length > 0, args(0), MakeSampleFolder())
        Dim oFolder As New ConnectionInfo With {.IsFileConnection = True, .DataSource = sFolder}
        Dim oBack As New ConnectionInfo With {.IsFileConnection = True, .DataSource = Path.Combine(sFolder, "back")}
        Dim oServer As New ConnectionInfo(If(args.Length > 1, args(1), "localhost"), If(args.Length > 2, args(2), "dtsprofiler"), _
            If(args.Length > 3, args(3), "dtsprofiler"), False, "")
        Directory.CreateDirectory(oBack.DataSource)

        ' Folder to server: one tree node per package file, as the program lists a folder.
        Dim tvFolder As New TreeView, tvServer As New TreeView, tvBack As New TreeView
        For Each sFile As String In Directory.GetFiles(sFolder, "*.dts")
            oTools.AddPackageNode(tvFolder.Nodes, Path.GetFileName(sFile), sFile)
        Next
        Dim iCopied As Integer = oTools.TransferDTSPackages(oFolder, oServer, New ArrayList(tvFolder.Nodes), _
            WrapperGlobalDef.enumOverwriteOption.OW_YES, enumClipBoardAction.CA_Copy, tvServer.Nodes)
        Console.WriteLine("{0} package(s) copied to {1}", iCopied, oServer.DataSource)

        ' Server to folder: the server's packages as the program lists them; the copied ones are cut.
        DTSToolsHelper.PopulateTreeForDTSSQL(tvServer, oServer.DataSource, oServer.UserName, oServer.Password, False)
        Dim arrNodes As New ArrayList
        For Each oNode As TreeNode In tvServer.Nodes
            If arrCopied.Contains(oNode.Text) Then arrNodes.Add(oNode)
        Next
        iCopied = oTools.TransferDTSPackages(oServer, oBack, arrNodes, _
            WrapperGlobalDef.enumOverwriteOption.OW_YES, enumClipBoardAction.CA_Cut, tvBack.Nodes)
        Console.WriteLine("{0} package(s) moved back to {1}", iCopied, oBack.DataSource)
    End Sub

    Private Function MakeSampleFolder() As String
        Dim sFolder As String = Path.Combine(Path.GetTempPath(), "TransferExample_" & DateTime.Now.ToString("yyyyMMddHHmmss"))
        Directory.CreateDirectory(sFolder)
        For Each sName As String In New String() {"ExampleLoadSales", "ExampleLoadStock"}
            Dim oPkg As New DTS.Package2Class
            oPkg.Name = sName
            oPkg.Description = "made by TransferExample"
            oPkg.SaveToStorageFile(Path.Combine(sFolder, sName & ".dts"), "", "")
        Next
        Return sFolder
    End Function

    Private Sub OnInformation(ByVal sender As Object, ByVal message As String) Handles oTools.Information
        Console.WriteLine(message)
    End Sub

    Private Sub OnTransfered(ByVal sender As Object, ByVal packageName As String, ByVal count As Integer) Handles oTools.Transfered
        arrCopied.Add(packageName)
    End Sub
End Module
