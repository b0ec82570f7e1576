Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports ZENMEFEN.Common
Imports ZENMEFEN.DTSCommon

' Jobs of ZENMEFEN.DTSCommon on the DTS stand-in: package folders and msdb on PostgreSQL.
Public Class DTSCommonTests
    Implements IDisposable

    Private Const USER As String = "dtsprofiler"
    ''' <summary>
    ''' USER is passed as both the login and the password in every server call here, through
    ''' ConnectionInfo, SaveToSQLServerAs, RemoveFromSQLServer and LoadDTSPackage alike.
    ''' </summary>
    Private ReadOnly msFolder As String = Path.Combine(Path.GetTempPath(), "DTSCommonTests_" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Format "N" gives 32 hex digits and Substring keeps the first 8. Tests find their tree nodes
    ''' by this name as a prefix, and Dispose removes the package of this name from the server.
    ''' </summary>
    Private ReadOnly msPkg As String = "DTSCommonTest." & Guid.NewGuid().ToString("N").Substring(0, 8)
    Private ReadOnly moServer As New ConnectionInfo("localhost", USER, USER, False, "")
    ''' <summary>
    ''' A single DTSTools per test; the transfer test subscribes to its Transfered and Completed
    ''' events.
    ''' </summary>
    Private ReadOnly moTools As New DTSTools

    Public Sub New()
        ' CreateDirectory also creates the missing parent, so this makes the temp folder and its
        ' "b" subfolder in one call. "b" is the file target, kept apart from the root that serves
        ' as the file source.
        Directory.CreateDirectory(Path.Combine(msFolder, "b"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(msFolder, True)
        Try
            ' Many tests never save to the server, and a cut can already have removed the package,
            ' so a failing removal is ignored.
            Call New DTS.Package2Class().RemoveFromSQLServer("localhost", USER, USER, DTS.DTSSQLServerStorageFlags.DTSSQLStgFlag_Default, "", "", msPkg)
        Catch
        End Try
    End Sub

    Private Function Folder(ByVal sName As String) As ConnectionInfo
        ' Path.Combine with an empty second part returns the first, so Folder("") is the temp
        ' folder itself.
        Return New ConnectionInfo With {.IsFileConnection = True, .DataSource = Path.Combine(msFolder, sName)}
    End Function

    ''' <summary>
    ''' Saving again to the same file adds a further version to it; the versions test relies on
    ''' this.
    ''' </summary>
    Private Function SavePackage(ByVal sFile As String, Optional ByVal sDescription As String = "", Optional ByVal sPassword As String = "") As String
        Dim oPkg As New DTS.Package2Class With {.Name = msPkg, .Description = sDescription}
        oPkg.SaveToStorageFile(sFile, sPassword, "")
        Return sFile
    End Function

    ' Runs f while a timer answers the modal dialog it opens: text into its text boxes, then a click on sButton.
    Private Shared Function Answering(Of T)(ByVal sButton As String, ByVal sText As String, ByVal f As Func(Of T)) As T
        ' A Windows Forms timer ticks on this thread's message loop. The modal dialog opened
        ' inside f runs that loop, so the handler gets to act while f is still blocked.
        Using oTimer As New Timer With {.Interval = 100}
            AddHandler oTimer.Tick, Sub()
                                        ' ToArray takes a snapshot because a click can close a
                                        ' form, which would change OpenForms during the loop.
                                        For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                            ' Ampersands are dropped because "&Yes" is shown as
                                            ' "Yes". Forms without such a button, including the
                                            ' main window, are skipped.
                                            Dim oButton As Button = oForm.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = sButton)
                                            If oButton Is Nothing Then Continue For
                                            ' The timer stops before the click, so each call
                                            ' answers a single dialog and later dialogs inside f
                                            ' stay unanswered.
                                            oTimer.Stop()
                                            For Each oBox As TextBox In oForm.Controls.OfType(Of TextBox)
                                                ' Every text box on the dialog gets the same text;
                                                ' an empty sText clears them.
                                                oBox.Text = sText
                                            Next
                                            oButton.PerformClick()
                                        Next
                                    End Sub
            oTimer.Start()
            ' f runs inside Using, so the timer lives until f returns and is disposed even when f
            ' throws.
            Return f()
        End Using
    End Function

    ''' <summary>
    ''' The three cases cover file to file, file to server and server to file. Server to server is
    ''' covered by CutOntoTheSameServerKeepsThePackage.
    ''' </summary>
    <Theory>
    <InlineData(True, True)>
    <InlineData(True, False)>
    <InlineData(False, True)>
    Public Sub TransferHonoursTheOverwriteOptionAndCut(ByVal bFromFile As Boolean, ByVal bToFile As Boolean)
        Dim oSource As ConnectionInfo = If(bFromFile, Folder(""), moServer)
        Dim oTarget As ConnectionInfo = If(bToFile, Folder("b"), moServer)
        If bFromFile Then
            SavePackage(Path.Combine(msFolder, msPkg & ".dts"))
        Else
            Call New DTS.Package2Class With {.Name = msPkg}.SaveToSQLServerAs(msPkg, "localhost", USER, USER, DTS.DTSSQLServerStorageFlags.DTSSQLStgFlag_Default, "", "", "", "", True)
        End If
        Dim tvSource As New TreeView, tvTarget As New TreeView
        Dim arrEvents As New List(Of String)
        ' Records the name carried by each Transfered event, then a marker for Completed, so the
        ' order of events can be asserted.
        AddHandler moTools.Transfered, Sub(s, sName, n) arrEvents.Add(sName)
        AddHandler moTools.Completed, Sub(s) arrEvents.Add("Completed")
        ' The source as the program lists it: the package file's node, or the server's packages.
        Dim sFile As String = Path.Combine(msFolder, msPkg & ".dts")
        ' The source is rebuilt from its current state on every call. After a cut the package is
        ' gone from the server list, or its file no longer exists and no node is added.
        Dim ListSource = Sub()
                             tvSource.Nodes.Clear()
                             If bFromFile AndAlso File.Exists(sFile) Then moTools.AddPackageNode(tvSource.Nodes, msPkg & ".dts", sFile)
                             If Not bFromFile Then DTSToolsHelper.PopulateTreeForDTSSQL(tvSource, "localhost", USER, USER, False)
                         End Sub
        Dim Transfer = Function(iOverwrite As WrapperGlobalDef.enumOverwriteOption, iAction As enumClipBoardAction) As Integer
                           ListSource()
                           ' File nodes read msPkg & ".dts", so the match is StartsWith rather
                           ' than equality. Other packages in the folder or on the server are
                           ' never passed on.
                           Dim arrNodes As New ArrayList(tvSource.Nodes.Cast(Of TreeNode).Where(Function(n) n.Text.StartsWith(msPkg)).ToList())
                           ' The same tvTarget.Nodes collection is used for every call, so later
                           ' asserts can see whether a second node was added.
                           Return moTools.TransferDTSPackages(oSource, oTarget, arrNodes, iOverwrite, iAction, tvTarget.Nodes)
                       End Function

        ' Absent from the target: written, and a target node added.
        Assert.Equal(1, Transfer(WrapperGlobalDef.enumOverwriteOption.OW_PROMPT, enumClipBoardAction.CA_Copy))
        ' One Transfered event per written package, then Completed.
        Assert.Equal({msPkg, "Completed"}, arrEvents)
        Assert.Equal(1, tvTarget.Nodes.Count)
        ' Present: skipped, or written when the option or the answer allows it; no second node.
        Assert.Equal(0, Transfer(WrapperGlobalDef.enumOverwriteOption.SkipExistItems, enumClipBoardAction.CA_Copy))
        ' The overwrite prompt answered "No" writes nothing (0); answered "Yes" it writes one.
        Assert.Equal(0, Answering("No", "", Function() Transfer(WrapperGlobalDef.enumOverwriteOption.OW_PROMPT, enumClipBoardAction.CA_Copy)))
        Assert.Equal(1, Answering("Yes", "", Function() Transfer(WrapperGlobalDef.enumOverwriteOption.OW_PROMPT, enumClipBoardAction.CA_Copy)))
        Assert.Equal(1, Transfer(WrapperGlobalDef.enumOverwriteOption.OW_YES, enumClipBoardAction.CA_Copy))
        Assert.Equal(1, tvTarget.Nodes.Count)
        ' Cut: the source package and its node are gone.
        Assert.Equal(1, Transfer(WrapperGlobalDef.enumOverwriteOption.OW_YES, enumClipBoardAction.CA_Cut))
        ' Checked before relisting: TransferDTSPackages itself removed the source node on the cut.
        Assert.False(tvSource.Nodes.Cast(Of TreeNode).Any(Function(n) n.Text.StartsWith(msPkg)))
        ListSource()
        ' After relisting, the package itself is gone from the source, not just its node.
        Assert.False(tvSource.Nodes.Cast(Of TreeNode).Any(Function(n) n.Text.StartsWith(msPkg)))
        ' The package arrived whole.
        Dim sTarget As String = If(bToFile, CStr(tvTarget.Nodes(0).Tag), "")
        Assert.Equal(msPkg, DTSTools.LoadDTSPackage(bToFile, sTarget, "localhost", USER, USER, False, msPkg, "", "").Name)
    End Sub

    <Fact>
    Public Sub SavedVersionsComeNewestFirstAndTheNewestIsLoaded()
        Dim sFile As String = Path.Combine(msFolder, "v.dts")
        For Each sDescription As String In {"v1", "v2", "v3"}
            SavePackage(sFile, sDescription)
            ' The pause keeps the three saves apart in time, so their order is clear.
            Threading.Thread.Sleep(20)
        Next
        ' Expected order is the reverse of the save order: v3 was saved last and comes first.
        Assert.Equal({"v3", "v2", "v1"}, DTSToolsHelper.GetSortedPackageInfo(sFile).Cast(Of DTS.SavedPackageInfo).Select(Function(i) i.Description))
        Assert.Equal("v3", DTSTools.LoadDTSPackage(True, sFile, "", "", "", False, "", "", "").Description)
    End Sub

    <Fact>
    Public Sub EncryptedPackageLoadsOnlyWithItsPassword()
        Dim sFile As String = SavePackage(Path.Combine(msFolder, "e.dts"), "", "secret")
        ' The assert on sPassword afterwards shows that LoadDTSPackage writes the password typed
        ' into the prompt back through this argument.
        Dim sPassword As String = ""
        Assert.Equal(msPkg, Answering("OK", "secret", Function() DTSTools.LoadDTSPackage(True, sFile, "", "", "", False, "", "", sPassword)).Name)
        Assert.Equal("secret", sPassword)
        ' Cancelling the prompt makes the load throw instead of returning a package.
        Assert.ThrowsAny(Of Exception)(Function() Answering("Cancel", "", Function() DTSTools.LoadDTSPackage(True, sFile, "", "", "", False, "", "", "")))
        ' From the server the load is tried again once, with the password asked for.
        Call New DTS.Package2Class With {.Name = msPkg}.SaveToSQLServerAs(msPkg, "localhost", USER, USER, DTS.DTSSQLServerStorageFlags.DTSSQLStgFlag_Default, "secret", "", "", "", True)
        Assert.Equal(msPkg, Answering("OK", "secret", Function() DTSTools.LoadDTSPackage(False, "", "localhost", USER, USER, False, msPkg, "", "")).Name)
        ' A wrong answer is not asked for again: the single retry fails and the load throws.
        Assert.ThrowsAny(Of Exception)(Function() Answering("OK", "wrong", Function() DTSTools.LoadDTSPackage(False, "", "localhost", USER, USER, False, msPkg, "", "")))
    End Sub

    <Fact>
    Public Sub CutOntoTheSameServerKeepsThePackage()
        Call New DTS.Package2Class With {.Name = msPkg}.SaveToSQLServerAs(msPkg, "localhost", USER, USER, DTS.DTSSQLServerStorageFlags.DTSSQLStgFlag_Default, "", "", "", "", True)
        Dim tvSource As New TreeView
        DTSToolsHelper.PopulateTreeForDTSSQL(tvSource, "localhost", USER, USER, False)
        Dim arrNodes As New ArrayList(tvSource.Nodes.Cast(Of TreeNode).Where(Function(n) n.Text = msPkg).ToList())
        ' Source and target are the same server and the action is a cut. One package counts as
        ' transferred, and the load below shows it still exists.
        Assert.Equal(1, moTools.TransferDTSPackages(moServer, moServer, arrNodes, WrapperGlobalDef.enumOverwriteOption.OW_YES, enumClipBoardAction.CA_Cut, New TreeView().Nodes))
        Assert.Equal(msPkg, DTSTools.LoadDTSPackage(False, "", "localhost", USER, USER, False, msPkg, "", "").Name)
    End Sub
End Class
