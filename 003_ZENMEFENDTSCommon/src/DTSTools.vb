' Copies or moves DTS packages between a file folder and a SQL Server package store, in any of the
' four source and target combinations, and keeps a TreeView in step with the result.
' TransferDTSPackages walks the selected tree nodes and loads each package with LoadDTSPackage. It
' then checks whether the target already holds the package and applies the overwrite option. The
' package is written with File.Copy or SaveDTSPackage, and for a cut the source is removed with
' File.Delete or DeleteDTSPackage. Progress and per-package failures are reported through the four
' IPackageEvents events; only the copied count is returned.
Imports System.IO
Imports System.Windows.Forms
Imports App.Strings
Imports ZENMEFEN.Common
''' <summary>
''' Apart from StopTransfer, nothing is kept between calls. The load, save and delete helpers are
''' Shared and can be called without an instance.
''' </summary>
Public Class DTSTools
    Implements ZENMEFEN.Common.IPackageEvents

    ''' <summary>
    ''' Checked before each package. When True, the user is asked whether to stop, and answering No
    ''' leaves the flag set, so the question repeats for every remaining package until Yes is chosen
    ''' or the list ends.
    ''' </summary>
    Public StopTransfer As Boolean

    Public Event Information As ZENMEFEN.Common.IPackageEvents.InformationEventHandler Implements ZENMEFEN.Common.IPackageEvents.Information
    Public Event [Error] As ZENMEFEN.Common.IPackageEvents.ErrorEventHandler Implements ZENMEFEN.Common.IPackageEvents.Error
    Public Event Transfered As ZENMEFEN.Common.IPackageEvents.TransferedEventHandler Implements ZENMEFEN.Common.IPackageEvents.Transfered
    Public Event Completed As ZENMEFEN.Common.IPackageEvents.CompletedEventHandler Implements ZENMEFEN.Common.IPackageEvents.Completed

    ''' <summary>
    ''' Returns the number of packages actually written. A failure while loading a package is
    ''' outside the per-package Try, so it ends the whole transfer and is rethrown, while a failure
    ''' during write, node update or cut is reported through Information and the loop goes on.
    ''' </summary>
    Public Function TransferDTSPackages(ByVal SourceConnInfo As ZENMEFEN.Common.ConnectionInfo, ByVal TargetConnInfo As ZENMEFEN.Common.ConnectionInfo, ByVal ArrSelectedPackages As ArrayList, ByVal iOverwrite As WrapperGlobalDef.enumOverwriteOption, ByVal iClipboardAction As ZENMEFEN.Common.enumClipBoardAction, ByVal oParentNodes As TreeNodeCollection) As Integer
        Dim iPackagesCopied As Integer
        StopTransfer = False
        Dim arrPkgNames As New ArrayList
        Dim bWritePackage As Boolean
        Dim sPkgInfo As String
        Dim sPkgPassword As String = ""
        Dim iTotalTransfered As Integer = 0
        Dim oSourceNode As TreeNode
        'NOTE -- when copying a package to a file, we want to use the filename *minus *the extension 
        StopTransfer = False
        Try
            ' The selection is walked from its last entry to its first, so the progress counter
            ' below counts processing order, not list position.
            For i As Integer = ArrSelectedPackages.Count - 1 To 0 Step -1
                ' Cleared for every package so a password typed for one package is not used to
                ' load or save the next.
                sPkgPassword = ""
                oSourceNode = DirectCast(ArrSelectedPackages(i), TreeNode)
                Dim sPkgName As String = oSourceNode.Text
                Dim bIsFolder As Boolean = ZENMEFEN.Common.ControlsHelper.IsFolderOrDriveNode(oSourceNode)
                ' Both source branches below replace this value, so for file sources the path is
                ' rebuilt from the source folder and the node text rather than taken from the tag.
                Dim sPkgPath As String = CStr(oSourceNode.Tag)

                If StopTransfer = True Then
                    If MsgBox(StringDecoder.DecodeStringAt2858Len100(), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                        Exit For
                    End If
                End If
                bWritePackage = True
                ' With five nodes selected, the third one processed (i = 2) gets counter 3 and
                ' total 5 in sPkgInfo; folders also advance the counter.
                iTotalTransfered += 1
                sPkgInfo = WrapperGlobalDef.EVENT_COPIED_PACKAGE & CStr(iTotalTransfered) & WrapperGlobalDef.EVENT_OF & CStr(ArrSelectedPackages.Count) & WrapperGlobalDef.EVENT_COPY_COUNTER_POSTFIX
                ' A folder node is counted in iTotalTransfered but nothing is written, no node is
                ' added and no Transfered event is raised for it.
                If bIsFolder Then
                    'we have a folder here.
                Else
                    'now we should determine, if package exists in imput folder
                    Dim sNewTargetPkgPath As String
                    Dim sSourcePath As String
                    Dim sNewPkgName As String
                    Dim bPkgExists As Boolean
                    ' For a file source the target file is named after the node text without its
                    ' extension plus the decoded suffix; a server source replaces this below.
                    sNewTargetPkgPath = Path.Combine(TargetConnInfo.DataSource, Path.GetFileNameWithoutExtension(sPkgName) & StringDecoder.DecodeStringAt798Len8())

                    Dim oPkg As DTS.Package2
                    If SourceConnInfo.IsFileConnection = True Then
                        ' The source file is found by combining the source folder with the node
                        ' text.
                        sPkgPath = Path.Combine(SourceConnInfo.DataSource, sPkgName)
                        sSourcePath = sPkgPath
                        oPkg = LoadDTSPackage(SourceConnInfo.IsFileConnection, sPkgPath, SourceConnInfo.DataSource, _
                            SourceConnInfo.UserName, SourceConnInfo.Password, SourceConnInfo.UseWindowsAuthentication, _
                            sPkgName, "", sPkgPassword)
                    Else
                        ' With the version passed as empty, LoadDTSPackage looks up the latest
                        ' stored version of the named package on the server.
                        sPkgPath = ""
                        oPkg = LoadDTSPackage(SourceConnInfo.IsFileConnection, sPkgPath, SourceConnInfo.DataSource, _
                            SourceConnInfo.UserName, SourceConnInfo.Password, SourceConnInfo.UseWindowsAuthentication, _
                            sPkgName, "", sPkgPassword)
                        ' For a server source the stored package name is what the cut logic later
                        ' compares against the target name.
                        sSourcePath = oPkg.Name
                        ' A file target is named after the stored name; the save below writes to this path.
                        sNewTargetPkgPath = Path.Combine(TargetConnInfo.DataSource, oPkg.Name & StringDecoder.DecodeStringAt798Len8())
                    End If
                    ' From here sPkgName is the name stored inside the package, so prompts,
                    ' messages, new server nodes and the Transfered event use it rather than the
                    ' node text.
                    sPkgName = oPkg.Name
                    If TargetConnInfo.IsFileConnection = True Then
                        ' Both outcomes give the same target path; only bPkgExists differs, which
                        ' drives the overwrite choice and whether a new node is added.
                        If IO.File.Exists(sNewTargetPkgPath) = True Then
                            bPkgExists = True
                            sNewPkgName = sNewTargetPkgPath
                        Else
                            bPkgExists = False
                            sNewPkgName = sNewTargetPkgPath
                        End If
                    Else
                        'local package name
                        bPkgExists = False
                        Dim oApp As New DTS.Application
                        Try
                            ' Windows authentication selects the trusted-connection flag;
                            ' otherwise the target user name and password are used.
                            Dim objPackageSQLServer As DTS.PackageSQLServer = oApp.GetPackageSQLServer(TargetConnInfo.DataSource, TargetConnInfo.UserName, TargetConnInfo.Password, CType(IIf(TargetConnInfo.UseWindowsAuthentication = True, DTS.DTSSQLServerStorageFlags.DTSSQLStgFlag_UseTrustedConnection, DTS.DTSSQLServerStorageFlags.DTSSQLStgFlag_Default), DTS.DTSSQLServerStorageFlags))
                            ' The listing is filtered by sPkgName; the loop then confirms an
                            ' exact, case-insensitive name match before treating the package as
                            ' present.
                            Dim infos As DTS.PackageInfos = objPackageSQLServer.EnumPackageInfos(sPkgName, True, vbNullString)
                            bPkgExists = False
                            Dim Info As DTS.PackageInfo
                            Info = infos.Next
                            ' The first entry is fetched before the EOF test, so each entry is
                            ' compared only while EOF is still False.
                            Do Until infos.EOF
                                If Info.Name.ToUpper = sPkgName.ToUpper Then
                                    bPkgExists = True
                                    Exit Do
                                End If
                                Info = infos.Next
                            Loop
                        Catch oErr As Exception
                            Debug.Print(oErr.Message)
                            ' If the listing fails, the package is treated as absent, so it is
                            ' written without an overwrite prompt and a node is added for it.
                            bPkgExists = False
                        End Try
                        sNewPkgName = sPkgName
                        ' For a server target the package is saved under its stored name, so the
                        ' target name and the new-node name are both sPkgName.
                        sNewTargetPkgPath = sPkgName
                    End If
                    ' From here bWritePackage means "write the package". It is True when the target is
                    ' absent, or present and allowed by the prompt or OW_YES. Any other option
                    ' skips the write.
                    If bPkgExists = True Then
                        'determine overwrite options.
                        If iOverwrite = WrapperGlobalDef.enumOverwriteOption.OW_PROMPT Then
                            If MsgBox(sPkgName & WrapperGlobalDef.OVERWRITE_PACKAGE_EXISTS_LINE2, MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                bWritePackage = True
                            Else
                                bWritePackage = False
                            End If
                        ElseIf iOverwrite = WrapperGlobalDef.enumOverwriteOption.OW_YES Then
                            bWritePackage = True
                        Else
                            bWritePackage = False
                        End If
                    Else
                        bWritePackage = True
                    End If
                    Try
                        If bWritePackage = True Then
                            ' Sent only when a write is about to happen; skipped packages produce
                            ' no Information message.
                            RaiseEvent Information(Me, _
                                sPkgInfo & WrapperGlobalDef.EVENT_PERFORMING_COPY & Path.GetFileName(sPkgName) & WrapperGlobalDef.EVENT_PRE_PATH)
                            'perform copy, transfer
                            If SourceConnInfo.IsFileConnection = True Then
                                If TargetConnInfo.IsFileConnection = True Then
                                    ' File to file is a plain byte copy that replaces any existing
                                    ' file, so the loaded package object and its password play no
                                    ' part in the write.
                                    File.Copy(sPkgPath, sNewTargetPkgPath, True)
                                Else
                                    ' File to server saves the loaded package under its stored
                                    ' name, reusing the password entered during the load.
                                    SaveDTSPackage(oPkg, TargetConnInfo.IsFileConnection, oPkg.Name, TargetConnInfo.DataSource, TargetConnInfo.UserName, TargetConnInfo.Password, TargetConnInfo.UseWindowsAuthentication, sPkgPassword)
                                End If
                            Else
                                If TargetConnInfo.IsFileConnection = True Then
                                    ' Server to file saves to the path built from the stored name,
                                    ' which SaveDTSPackage deletes first if it already exists.
                                    SaveDTSPackage(oPkg, TargetConnInfo.IsFileConnection, _
                                       sNewTargetPkgPath, _
                                    TargetConnInfo.DataSource, TargetConnInfo.UserName, TargetConnInfo.Password, _
                                    TargetConnInfo.UseWindowsAuthentication, sPkgPassword)
                                Else
                                    ' Server to server keeps the stored name, so a same-named
                                    ' package already on the target is replaced when the write is
                                    ' allowed.
                                    SaveDTSPackage(oPkg, TargetConnInfo.IsFileConnection, _
                                         oPkg.Name, _
                                        TargetConnInfo.DataSource, TargetConnInfo.UserName, TargetConnInfo.Password, _
                                        TargetConnInfo.UseWindowsAuthentication, sPkgPassword)
                                End If
                            End If
                        End If
                        'now we the package is on form
                        If bPkgExists = False Then
                            If TargetConnInfo.IsFileConnection = True Then

                                ' File targets get a node showing the file name with its full path
                                ' in the Tag; nodes are added only for packages that did not
                                ' exist, so an overwrite adds no duplicate.
                                AddPackageNode(oParentNodes, Path.GetFileName(sNewTargetPkgPath), sNewTargetPkgPath)
                            Else
                                AddPackageNode(oParentNodes, sPkgName, sPkgName)
                            End If
                        End If
                        ' removing package after successful copy
                        Select Case bWritePackage AndAlso iClipboardAction = ZENMEFEN.Common.enumClipBoardAction.CA_Cut
                            Case True
                                If SourceConnInfo.IsFileConnection = True Then
                                    ' The source file is removed even when the source and target
                                    ' paths are the same. In that case the node is kept, because
                                    ' it then stands for the target file.
                                    File.Delete(sPkgPath)
                                    If sPkgPath <> sNewTargetPkgPath Then
                                        oSourceNode.Remove()
                                    End If
                                Else
                                    ' The package and its node are removed when the name changed
                                    ' or the servers differ. A same-named package on the same
                                    ' server is the copy just saved, so it and its node stay.
                                    If sSourcePath <> sNewPkgName Or _
                                        FileFodersHelper.ParseServerName(SourceConnInfo.DataSource) <> _
                                        FileFodersHelper.ParseServerName(TargetConnInfo.DataSource) Then
                                        ' The source package is removed by its stored name from
                                        ' the source server, using the source credentials.
                                        DeleteDTSPackage(oPkg, SourceConnInfo.DataSource, SourceConnInfo.UserName, SourceConnInfo.Password, SourceConnInfo.UseWindowsAuthentication)
                                        'itis unzero if  this was a file
                                        'or the pakage was deleted from a different server
                                        oSourceNode.Remove()
                                    End If
                                End If

                        End Select
                        ' Only packages actually written are counted.
                        If bWritePackage Then iPackagesCopied += 1
                    Catch ex As Exception
                        'this must be from file
                        RaiseEvent Information(Me, WrapperGlobalDef.ERROR_COULD_NOT_PUT_PACKAGE_TEXT & sPkgName & WrapperGlobalDef.ERROR_COULD_NOT_PUT_PACKAGE_LINE2 & ex.Message)
                    Finally
                        ' Raised for every non-folder item that got past loading, whether it was
                        ' written, skipped or failed. It carries the stored name and the running
                        ' counter.
                        RaiseEvent Transfered(Me, sPkgName, iTotalTransfered)
                    End Try
                End If
            Next i
            Return iPackagesCopied
        Catch tEx As Exception
            ' Reached only for errors outside the per-package Try, such as a failed load;
            ' Completed still fires in the Finally below.
            Throw tEx
        Finally
            RaiseEvent Completed(Me)
        End Try
    End Function

    ''' <summary>
    ''' Tag holds the path, which TransferDTSPackages reads back with CStr(oSourceNode.Tag). The same
    ''' image key is used for the normal and the selected state.
    ''' </summary>
    Public Function AddPackageNode(ByVal oNodes As TreeNodeCollection, ByVal sPkgName As String, ByVal sPath As String, Optional ByVal sImageKey As String = "dts") As TreeNode
        ' The node is appended at the end of the collection. EnsureVisible then expands its
        ' parents and scrolls it into view.
        Dim NewNode As TreeNode = oNodes.Add(sPkgName)
        NewNode.Tag = sPath
        NewNode.ImageKey = sImageKey
        NewNode.SelectedImageKey = sImageKey
        NewNode.EnsureVisible()
    End Function

    ''' <summary>
    ''' bSaveToFile picks the storage kind. PackageNameOrPath is a file path for files and a package
    ''' name for the server.
    ''' </summary>
    Public Shared Sub SaveDTSPackage(ByVal oPkg As DTS.Package2, ByVal bSaveToFile As Boolean, ByVal PackageNameOrPath As String, ByVal Server As String, ByVal UserName As String, ByVal Password As String, ByVal UseWinAuth As Boolean, ByVal PackagePassword As String)
        If bSaveToFile = True Then

            ' An existing file is deleted first, and a failed delete is ignored, so the save
            ' itself then decides whether the write succeeds.
            If IO.File.Exists(PackageNameOrPath) = True Then
                Try
                    IO.File.Delete(PackageNameOrPath)
                Catch oErr As Exception
                End Try
            End If
            oPkg.SaveToStorageFile(PackageNameOrPath, PackagePassword, "", "", True)
        Else
            ' An empty name falls back to the name stored in the package.
            If String.IsNullOrEmpty(PackageNameOrPath) Then
                PackageNameOrPath = oPkg.Name
            End If
            ' Under Windows authentication the user name and password are passed empty with the
            ' trusted-connection flag.
            If UseWinAuth = True Then
                oPkg.SaveToSQLServerAs(PackageNameOrPath, Server, _
                    "", "", DTS.DTSSQLServerStorageFlags.DTSSQLStgFlag_UseTrustedConnection, _
                    PackagePassword, "", "", "", True)
            Else
                oPkg.SaveToSQLServerAs(PackageNameOrPath, Server, _
                UserName, Password, DTS.DTSSQLServerStorageFlags.DTSSQLStgFlag_Default, _
                PackagePassword, "", "", "", True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' sDTSPackagePassword is ByRef, so a password the user types comes back to the caller.
    ''' TransferDTSPackages passes sPkgPassword and later saves the copy with that same package
    ''' password.
    ''' </summary>
    Public Shared Function LoadDTSPackage(ByVal bFromFileSystem As Boolean, ByVal sDTSFilePath As String, ByVal sDTSServer As String, ByVal sDTSUserName As String, ByVal sDTSPassword As String, ByVal bUseWindowsAuthentication As Boolean, ByVal sDTSPackageName As String, ByVal sDTSPackageVersion As String, ByRef sDTSPackagePassword As String) As DTS.Package2

        ' sPackageID is set only when the latest-version lookup returns a row; otherwise the
        ' server load runs with it unset.
        Dim sPackageID As String
        Dim savedInfo As DTS.SavedPackageInfo
        Dim bHasPassword As Boolean
        Dim oPackage2 As DTS.Package2 = New DTS.Package2Class
        Dim sPrompt As String
        Try
            oPackage2 = New DTS.Package2Class
            If bFromFileSystem Then
                Dim arrSorted As ArrayList
                ' Only the first entry of the sorted list is used. If the list is empty, savedInfo
                ' stays Nothing and the steps that follow read from Nothing.
                arrSorted = DTSToolsHelper.GetSortedPackageInfo(sDTSFilePath)
                For Each savedInfo In arrSorted
                    sDTSPackageVersion = savedInfo.VersionID
                    sDTSPackageName = savedInfo.PackageName
                    Exit For
                Next
                ' For an encrypted file version the user is prompted before loading, and the
                ' answer goes back to the caller through the ByRef password.
                If savedInfo.IsVersionEncrypted Then
                    sPrompt = StringDecoder.DecodeStringAt920Len122() & savedInfo.PackageName & WrapperGlobalDef.PACKAGE_PASSWORD_URL_SECOND_LINE
                    sDTSPackagePassword = WrapperGlobalDef.GetPasswordFromUser("", savedInfo.PackageName, savedInfo.PackageID, enumDTSObjectType.DTSObjectList_Package, savedInfo.Description, sPrompt, False, True)
                    bHasPassword = True
                End If
                ' The file load uses the package id, version id and name from the chosen saved
                ' entry, not the name passed in.
                oPackage2.LoadFromStorageFile(sDTSFilePath, sDTSPackagePassword, savedInfo.PackageID, savedInfo.VersionID, savedInfo.PackageName, "")

            Else
                Dim attempt As Integer = 0
                ' A caller-supplied version skips the lookup. With an empty version the first row
                ' of GetLatestPackages supplies the version id and the package id.
                If String.IsNullOrEmpty(sDTSPackageVersion) Then
                    Dim oDBConnInfo As New ZENMEFEN.Common.ConnectionInfo(sDTSServer, sDTSUserName, sDTSPassword, bUseWindowsAuthentication, "")
                    Try
                        Dim dtPkgVersions As DataTable = ZENMEFEN.Common.DatabaseHelper.GetLatestPackages(oDBConnInfo, sDTSPackageName)
                        If dtPkgVersions.Rows.Count > 0 Then
                            sDTSPackageVersion = dtPkgVersions.Rows(0)("versionid").ToString()
                            sPackageID = dtPkgVersions.Rows(0)(StringDecoder.DecodeStringAt554Len4()).ToString()
                        End If
                    Catch ex As Exception
                        ' move on
                    End Try
                End If
                ' The user is asked for a password at most once. Attempt 0 prompts and retries; a
                ' second encrypted error goes to the caller.
                Do 'there are two cases when we land in do loop. first, packege can be encripted and second, the package is not encripted but we still need to use the password
                    'if that was a successful attempt, lets get out

                    Try
                        ' Both branches pass the same user name and password; only the storage
                        ' flag changes with the authentication mode.
                        If bUseWindowsAuthentication = True Then
                            oPackage2.LoadFromSQLServer(sDTSServer, sDTSUserName, sDTSPassword, DTS.DTSSQLServerStorageFlags.DTSSQLStgFlag_UseTrustedConnection, sDTSPackagePassword, sPackageID, sDTSPackageVersion, sDTSPackageName, "")
                        Else
                            oPackage2.LoadFromSQLServer(sDTSServer, sDTSUserName, sDTSPassword, DTS.DTSSQLServerStorageFlags.DTSSQLStgFlag_Default, sDTSPackagePassword, sPackageID, sDTSPackageVersion, sDTSPackageName, "")
                        End If
                        Exit Do
                    Catch ex As Exception
                        ' Encryption is recognised by comparing the upper-cased exception message
                        ' with ERROR_ENCRYPETED_PACKAGE, so any other wording is treated as an
                        ' ordinary error and rethrown.
                        If ex.Message.ToUpper = ZENMEFEN.Common.WrapperGlobalDef.ERROR_ENCRYPETED_PACKAGE Then
                            If attempt = 0 Then
                                attempt += 1
                                sPrompt = StringDecoder.DecodeStringAt920Len122() & sDTSPackageName & WrapperGlobalDef.PACKAGE_PASSWORD_URL_SECOND_LINE
                                ' The package name is passed in both the name and the id position
                                ' of the prompt, because no saved-package entry exists on this
                                ' path.
                                sDTSPackagePassword = WrapperGlobalDef.GetPasswordFromUser("", sDTSPackageName, sDTSPackageName, enumDTSObjectType.DTSObjectList_Package, "", sPrompt, False, True)
                                bHasPassword = True
                                'continue if bHasPassword. we want to repeat load operation now with the password
                                Continue Do
                            End If
                        Else
                            ' Any other load error goes to the caller.
                            Throw
                        End If
                        ' A second encrypted error, after the password was asked for.
                        Throw
                    End Try
                Loop

            End If
            ' Returns a package object already filled from file or server, ready for
            ' SaveDTSPackage or DeleteDTSPackage.
            Return oPackage2

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The package is removed by the name stored in the loaded object, with empty id and version,
    ''' and uses the given server credentials rather than those it was loaded with.
    ''' </summary>
    Public Shared Sub DeleteDTSPackage(ByVal oPkg As DTS.Package2, ByVal Server As String, ByVal UserName As String, ByVal Password As String, ByVal UseWinAuth As Boolean)
        If UseWinAuth = True Then
            oPkg.RemoveFromSQLServer(Server, "", "", DTS.DTSSQLServerStorageFlags.DTSSQLStgFlag_UseTrustedConnection, "", "", oPkg.Name)
        Else
            oPkg.RemoveFromSQLServer(Server, UserName, Password, DTS.DTSSQLServerStorageFlags.DTSSQLStgFlag_Default, "", "", oPkg.Name)
        End If

    End Sub


    Public Shared Sub DeleteDTSPackage(ByVal PackageName As String, ByVal Server As String, ByVal UserName As String, ByVal Password As String, ByVal UseWinAuth As Boolean)
        Dim oPkg As DTS.Package2 = New DTS.Package2Class
        ' The package is loaded from the server first, using the latest-version lookup, so its
        ' stored name is known. An empty literal is passed as the ByRef password, so any password
        ' typed at a prompt is discarded.
        oPkg = LoadDTSPackage(False, PackageName, Server, UserName, Password, UseWinAuth, PackageName, "", "")
        If UseWinAuth = True Then
            oPkg.RemoveFromSQLServer(Server, "", "", DTS.DTSSQLServerStorageFlags.DTSSQLStgFlag_UseTrustedConnection, "", "", oPkg.Name)
        Else
            oPkg.RemoveFromSQLServer(Server, UserName, Password, DTS.DTSSQLServerStorageFlags.DTSSQLStgFlag_Default, "", "", oPkg.Name)
        End If
    End Sub


End Class
