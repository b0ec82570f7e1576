' Extracts a package name or ID from a DTSRun-style command line, lists and sorts stored DTS
' packages, and maps option, transformation and task ID strings to enum values.
' GetDTSPkgNameFromCmdLine first narrows the text with GetDTSRunCommandLine. It may then hand the
' text to an external helper program, whose standard output replaces it, and finally cuts tagged
' segments out with GetTaggedSegment. GetListOfDTSPackagesLastExecuted runs a query and sends each
' row's command text through that same path, writing the name and ID back into the row.
' MigrationSupportOption consults HasAutoMigrationSupport before its own list, so automatic
' support takes precedence over manual.
Imports System.IO
Imports System.Windows.Forms
Imports App.Strings
Imports ZENMEFEN.Common
Imports ZENMEFEN.Common.FileFodersHelper
Imports ZENMEFEN.Common.DatabaseHelper
Imports ZENMEFEN.Common.StringHelper


Public Module DTSToolsHelper
    'Capture The Package name from the DTSRun command line
    Public Function GetDTSPkgNameFromCmdLine(ByVal FullCommand As String, Optional ByRef sPkgID As String = "") As String
        ' The process is started only when the command carries one of the four markers tested
        ' below; otherwise it is never started and the command is parsed directly.
        Dim cmd As New Process
        Dim sPkgPath As String


        ' Any exception is swallowed here; the check at the end turns a Nothing or empty sPkgPath
        ' into an empty string, and sPkgID keeps whatever was assigned before the failure.
        Try

            FullCommand = GetDTSRunCommandLine(FullCommand)

            ' The markers are searched for in the upper-cased command, while the removals below
            ' use CompareMethod.Text and so remove them regardless of case.
            Dim bDTSRin64 As Boolean = _
              (FullCommand.ToUpper.IndexOf(StringDecoder.DecodeStringAt388Len6()) >= 0) _
                Or (FullCommand.ToUpper.IndexOf(StringDecoder.DecodeStringAt84Len4()) >= 0) _
                Or (FullCommand.ToUpper.IndexOf(StringDecoder.DecodeStringAt48Len6()) >= 0) _
                Or (FullCommand.ToUpper.IndexOf(StringDecoder.DecodeStringAt0Len4()) >= 0)

            Dim bUsed64 As Boolean

            If bDTSRin64 Then
                bUsed64 = True
            Else
                bUsed64 = False
            End If


            ' Every occurrence of each marker is removed (start 1, count -1), so neither the
            ' helper program nor the tag parsing below ever sees them.
            FullCommand = Replace(FullCommand, StringDecoder.DecodeStringAt388Len6(), "", 1, -1, CompareMethod.Text)
            FullCommand = Replace(FullCommand, StringDecoder.DecodeStringAt84Len4(), "", 1, -1, CompareMethod.Text)
            FullCommand = Replace(FullCommand, StringDecoder.DecodeStringAt48Len6(), "", 1, -1, CompareMethod.Text)
            FullCommand = Replace(FullCommand, StringDecoder.DecodeStringAt0Len4(), "", 1, -1, CompareMethod.Text)

            If bUsed64 Then
                ' The helper executable is expected in the application folder returned by AppPath,
                ' and it receives the marker-free command as its arguments.
                cmd.StartInfo.FileName = Path.Combine(FileFodersHelper.AppPath(), StringDecoder.DecodeStringAt558Len28())

                cmd.StartInfo.Arguments = FullCommand
                cmd.StartInfo.UseShellExecute = False
                cmd.StartInfo.CreateNoWindow = True
                ' All three streams are redirected, but only standard output is read; its full
                ' contents replace FullCommand and are what the tag parsing below works on.
                cmd.StartInfo.RedirectStandardInput = True
                cmd.StartInfo.RedirectStandardOutput = True
                cmd.StartInfo.RedirectStandardError = True

                cmd.Start()

                Dim sIn As StreamWriter = cmd.StandardInput
                sIn.AutoFlush = True
                Dim sOut As StreamReader = cmd.StandardOutput
                Dim sErr As StreamReader = cmd.StandardError
                FullCommand = sOut.ReadToEnd

                ' ReadToEnd returns once the child closes its output, so the child is usually gone
                ' by now; Kill ends it if it is still running.
                If cmd.HasExited <> True Then
                    cmd.Kill()
                End If

                sIn.Close()
                sOut.Close()
                sErr.Close()
                cmd.Close()
            End If


            ' Try the first path tag pair. If it is absent, read the ID tag pair into the ByRef
            ' sPkgID, then try a second path tag pair as the name.
            sPkgPath = GetTaggedSegment(FullCommand, StringDecoder.DecodeStringAt3674Len4(), StringDecoder.DecodeStringAt3620Len6())
            If String.IsNullOrEmpty(sPkgPath) Then
                sPkgID = GetTaggedSegment(FullCommand, StringDecoder.DecodeStringAt3396Len4(), StringDecoder.DecodeStringAt3318Len6())
                ' The tag texts and three delimiter strings are stripped from the segment and the
                ' rest trimmed, leaving only the value that followed the tag.
                sPkgID = sPkgID.Replace(StringDecoder.DecodeStringAt3396Len4(), "").Replace(StringDecoder.DecodeStringAt3318Len6(), "").Replace(StringDecoder.DecodeStringAt3214Len2(), "").Replace(StringDecoder.DecodeStringAt796Len2(), "").Replace(StringDecoder.DecodeStringAt586Len2(), "").Trim()
                If String.IsNullOrEmpty(sPkgPath) Then
                    sPkgPath = GetTaggedSegment(FullCommand, StringDecoder.DecodeStringAt3184Len4(), StringDecoder.DecodeStringAt3088Len6())
                    sPkgPath = sPkgPath.Replace(StringDecoder.DecodeStringAt3184Len4(), "").Replace(StringDecoder.DecodeStringAt3088Len6(), "").Replace(StringDecoder.DecodeStringAt3214Len2(), "").Replace(StringDecoder.DecodeStringAt796Len2(), "").Replace(StringDecoder.DecodeStringAt586Len2(), "").Trim()
                    ' Only the last path component is kept, e.g. a value of C:\Pkgs\Load.dts
                    ' becomes Load.dts.
                    sPkgPath = Path.GetFileName(sPkgPath)
                End If
            Else
                ' The first path tag pair gives the name as it stands, without Path.GetFileName; a
                ' further tag pair and a delimiter are also stripped from it.
                sPkgPath = sPkgPath.Replace(StringDecoder.DecodeStringAt3674Len4(), "").Replace(StringDecoder.DecodeStringAt3620Len6(), "").Replace(StringDecoder.DecodeStringAt2958Len4(), "").Replace(StringDecoder.DecodeStringAt2852Len6(), "").Replace(StringDecoder.DecodeStringAt3214Len2(), "").Trim()
            End If


        Catch ex As Exception
        End Try

        If String.IsNullOrEmpty(sPkgPath) Then
            Return ""
        Else
            Return sPkgPath
        End If

    End Function
    'Get the DTSRun part of the command line
    Private Function GetDTSRunCommandLine(ByVal sCommand As String) As String

        ' The start is found from a 14-character marker, then a 22-character one. If neither
        ' appears, everything from the first 6-character or 4-character tag is returned as is.
        Dim iStart As Integer = sCommand.ToUpper.IndexOf(StringDecoder.DecodeStringAt2442Len14())
        Dim iEnd As Integer

        If iStart < 0 Then
            iEnd = sCommand.ToUpper.IndexOf(StringDecoder.DecodeStringAt2332Len22())
            iStart = iEnd
            If iStart < 0 Then
                iEnd = sCommand.ToUpper.IndexOf(StringDecoder.DecodeStringAt3620Len6())
                If iEnd < 0 Then
                    iEnd = sCommand.ToUpper.IndexOf(StringDecoder.DecodeStringAt3674Len4())
                    If iEnd >= 0 Then
                        Return sCommand.Substring(iEnd)
                    End If
                Else
                    Return sCommand.Substring(iEnd)
                End If
            End If
        End If

        ' If no marker or tag was found, iStart is still -1 and Substring throws;
        ' GetDTSPkgNameFromCmdLine catches that and returns an empty string.
        sCommand = sCommand.Substring(iStart)
        ' Both leading markers are removed case-insensitively, so neither remains in the returned
        ' text.
        sCommand = Replace(sCommand, StringDecoder.DecodeStringAt2018Len14(), "", 1, -1, CompareMethod.Text)
        sCommand = Replace(sCommand, StringDecoder.DecodeStringAt1920Len22(), "", 1, -1, CompareMethod.Text)

        ' If one of the two 6-character markers is present, the text is cut to start there. It
        ' then ends before the first of three delimiters, tried in turn, and when none is found
        ' the rest of the string is kept.
        iStart = sCommand.ToUpper.IndexOf(StringDecoder.DecodeStringAt388Len6())
        If iStart < 0 Then
            iStart = sCommand.ToUpper.IndexOf(StringDecoder.DecodeStringAt48Len6())
        End If

        If iStart < 0 Then
            Return sCommand
        Else
            sCommand = sCommand.Substring(iStart)
            ' The tag now starts the string; the delimiters are looked for after its first character.
            iEnd = sCommand.IndexOf(StringDecoder.DecodeStringAt12Len2(), 1)
            If iEnd < 0 Then
                iEnd = sCommand.IndexOf(StringDecoder.DecodeStringAt3214Len2(), 1)
                If iEnd < 0 Then
                    iEnd = sCommand.IndexOf(StringDecoder.DecodeStringAt284Len2(), 1)
                    ' Because the search starts at index 1, IndexOf gives either -1 or a value of
                    ' at least 1, so this > 0 test agrees with the >= 0 test used above.
                    If iEnd > 0 Then
                        sCommand = Left(sCommand, iEnd)
                    End If
                Else
                    sCommand = Left(sCommand, iEnd)
                End If
            End If
            Return sCommand
        End If

    End Function
    ''' <summary>
    ''' Returns the text from StartTag (or AlternateTag when StartTag is absent) up to the first of
    ''' three delimiters, tried in turn, with the tag itself included. The result is an empty string
    ''' when neither tag occurs. Tags are matched in the upper-cased line, delimiters in the
    ''' original text.
    ''' </summary>
    Private Function GetTaggedSegment(ByVal cmdLine As String,
                                              ByVal StartTag As String, ByVal AlternateTag As String) As String

        Dim iStart, iEnd As Integer
        Dim sResult As String

        iStart = cmdLine.ToUpper.IndexOf(StartTag)
        If iStart < 0 Then
            iStart = cmdLine.ToUpper.IndexOf(AlternateTag)
        End If

        If iStart < 0 Then
            sResult = ""
        Else
            ' The search begins one character past the tag start. Example: a tag found at index 4
            ' and a delimiter at index 11 give Substring(4, 7), the seven characters from the tag
            ' up to the delimiter.
            iEnd = cmdLine.IndexOf(StringDecoder.DecodeStringAt0Len2(), iStart + 1)
            If iEnd < 0 Then
                iEnd = cmdLine.IndexOf(StringDecoder.DecodeStringAt3214Len2(), iStart + 1)
                If iEnd < 0 Then
                    iEnd = cmdLine.IndexOf(StringDecoder.DecodeStringAt284Len2(), iStart + 1)
                End If
            End If

            ' Example: a tag at index 4 in a 20-character line with no delimiter gives
            ' Substring(4, 16).
            If iEnd < 0 Then 'the segment might be at the end of the command line, so use the command line's length
                sResult = cmdLine.Substring(iStart, cmdLine.Length - iStart)
            Else
                sResult = cmdLine.Substring(iStart, iEnd - iStart)
            End If
        End If

        Return sResult

    End Function


    'Get the sorted array list of the package info
    Public Function GetSortedPackageInfo(ByVal UNCPath As String) As ArrayList
        Dim savedPackageInfos As DTS.SavedPackageInfos
        Dim savedPackageInfo As DTS.SavedPackageInfo
        Dim dtsPackage As DTS.Package2 = New DTS.Package2Class
        Dim arl As New ArrayList
        Dim Comp As New CreateTimeComparer

        ' The saved versions in the package file at UNCPath are copied into an ArrayList so that
        ' CreateTimeComparer can order them by save date.
        savedPackageInfos = dtsPackage.GetSavedPackageInfos(UNCPath)

        For Each savedPackageInfo In savedPackageInfos
            arl.Add(savedPackageInfo)
        Next

        arl.Sort(Comp)

        Return arl


    End Function
    ''' <summary>
    ''' Clears the root of the tree and lists only the latest version of each package, passing a
    ''' fixed string as the final ConnectionInfo argument.
    ''' </summary>
    Public Sub PopulateTreeForDTSSQL(ByVal tv As TreeView, ByVal sServer As String, ByVal sUserName As String, ByVal sPassword As String, ByVal bWinAuth As Boolean)
        PopulatePackageList(tv, True, New ConnectionInfo(sServer, sUserName, sPassword, bWinAuth, StringDecoder.DecodeStringAt14Len8()), False, Nothing)
    End Sub
    ''' <summary>
    ''' One node per package stored on the server (latest version only unless bAllVersions), under
    ''' oParentNode or at the root of the tree. Text and Tag hold the package name.
    ''' </summary>
    Public Sub PopulatePackageList(ByVal tv As TreeView, ByVal bClear As Boolean, ByVal oConnInfo As ConnectionInfo, ByVal bAllVersions As Boolean, ByVal oParentNode As TreeNode)
        Dim oNodes As TreeNodeCollection = If(oParentNode Is Nothing, tv.Nodes, oParentNode.Nodes)
        If bClear Then oNodes.Clear()
        Dim oApp As New DTS.Application
        ' Windows authentication selects the trusted-connection storage flag and anything else the
        ' default flag; the enumeration is given an empty first argument and Not bAllVersions.
        Dim infos As DTS.PackageInfos = oApp.GetPackageSQLServer(oConnInfo.DataSource, oConnInfo.UserName, oConnInfo.Password, CType(IIf(oConnInfo.UseWindowsAuthentication = True, DTS.DTSSQLServerStorageFlags.DTSSQLStgFlag_UseTrustedConnection, DTS.DTSSQLServerStorageFlags.DTSSQLStgFlag_Default), DTS.DTSSQLServerStorageFlags)).EnumPackageInfos("", Not bAllVersions, vbNullString)
        Dim oTools As New DTSTools
        ' Next is called once before the loop and at the end of each pass, and EOF is tested after
        ' each call, so the item fetched at the moment EOF becomes true is not added.
        Dim Info As DTS.PackageInfo = infos.Next
        Do Until infos.EOF
            oTools.AddPackageNode(oNodes, Info.Name, Info.Name)
            Info = infos.Next
        Loop
    End Sub
    Public Function GetOverwriteOption(ByVal sOption As String) As WrapperGlobalDef.enumOverwriteOption

        ' The upper-cased option must equal one of the strings exactly; unmatched input falls
        ' through to SkipExistItems, the same value as the first match.
        If sOption.ToUpper = StringDecoder.DecodeStringAt810Len32() Then
            Return WrapperGlobalDef.enumOverwriteOption.SkipExistItems
        End If

        If sOption.ToUpper = StringDecoder.DecodeStringAt54Len30() Then
            Return WrapperGlobalDef.enumOverwriteOption.OverwriteItems
        End If
        If sOption.ToUpper = StringDecoder.DecodeStringAt3738Len26() Then
            Return WrapperGlobalDef.enumOverwriteOption.ReplaceWhenNewer
        End If
        Return WrapperGlobalDef.enumOverwriteOption.SkipExistItems

    End Function
    Public Function ParseDatapumpTransformation(ByVal sTransID As String) As WrapperGlobalDef.enumDataPumpTransformation
        ' An empty or Nothing ID is replaced by a fixed string before matching.
        If String.IsNullOrEmpty(sTransID) Then
            sTransID = StringDecoder.DecodeStringAt3400Len14()
        End If


        ' Checks run in this order and the first hit wins, so an ID containing several substrings
        ' maps to the earliest one; a substring counts only when IndexOf returns a position
        ' greater than 0.
        If sTransID.ToUpper.IndexOf(StringDecoder.DecodeStringAt3188Len26()) > 0 Then
            Return WrapperGlobalDef.enumDataPumpTransformation.BinToHexString
        End If
        If sTransID.ToUpper.IndexOf(StringDecoder.DecodeStringAt2456Len46()) > 0 Then
            Return WrapperGlobalDef.enumDataPumpTransformation.BinToStringFilename
        End If

        If sTransID.ToUpper.IndexOf(StringDecoder.DecodeStringAt1978Len40()) > 0 Then
            Return WrapperGlobalDef.enumDataPumpTransformation.HexStringToBin
        End If
        If sTransID.ToUpper.IndexOf(StringDecoder.DecodeStringAt1080Len36()) > 0 Then
            Return WrapperGlobalDef.enumDataPumpTransformation.StringFilenameToBin
        End If

        If sTransID.ToUpper.IndexOf(StringDecoder.DecodeStringAt158Len34()) > 0 Then
            Return WrapperGlobalDef.enumDataPumpTransformation.StringToDateTime
        End If

        If sTransID.ToUpper.IndexOf(StringDecoder.DecodeStringAt3824Len30()) > 0 Then
            Return WrapperGlobalDef.enumDataPumpTransformation.StringToNumber
        End If

        If sTransID.ToUpper.IndexOf(StringDecoder.DecodeStringAt3678Len38()) > 0 Then
            Return WrapperGlobalDef.enumDataPumpTransformation.TrimString
        End If

        If sTransID.ToUpper.IndexOf(StringDecoder.DecodeStringAt2812Len40()) > 0 Then
            Return WrapperGlobalDef.enumDataPumpTransformation.ConvertToString
        End If

        If sTransID.ToUpper.IndexOf(StringDecoder.DecodeStringAt2032Len36()) > 0 Then
            Return WrapperGlobalDef.enumDataPumpTransformation.UpperCaseAllStrings
        End If

        ' When no substring matched, the result is AutioMatch.
        Return WrapperGlobalDef.enumDataPumpTransformation.AutioMatch

    End Function
    Public Function GetListOfDTSPackagesLastExecuted(ByVal oConnInfo As ConnectionInfo) As DataTable
        Dim sSQLCommand As String = ""
        Dim connObj As IDbConnection
        Dim cmdObj As IDbCommand
        Dim objDataTable As DataTable
        Dim objRow As DataRow
        Dim strTmpPkgID As String

        Try

            ' The query text is built from eleven strings appended in this order.
            sSQLCommand = sSQLCommand & StringDecoder.DecodeStringAt1446Len272()
            sSQLCommand = sSQLCommand & StringDecoder.DecodeStringAt588Len208()
            sSQLCommand = sSQLCommand & StringDecoder.DecodeStringAt1116Len276()
            sSQLCommand = sSQLCommand & StringDecoder.DecodeStringAt192Len196()
            sSQLCommand = sSQLCommand & StringDecoder.DecodeStringAt1392Len54()
            sSQLCommand = sSQLCommand & StringDecoder.DecodeStringAt4Len44()
            sSQLCommand = sSQLCommand & StringDecoder.DecodeStringAt3626Len48()
            sSQLCommand = sSQLCommand & StringDecoder.DecodeStringAt2554Len258()
            sSQLCommand = sSQLCommand & StringDecoder.DecodeStringAt2226Len106()
            sSQLCommand = sSQLCommand & StringDecoder.DecodeStringAt3026Len62()
            sSQLCommand = sSQLCommand & StringDecoder.DecodeStringAt3414Len206()

            ' The result table must contain the command text column read below and the name and ID
            ' columns written below.
            connObj = GetDBConnection(oConnInfo.SqlConnectionString(False))
            cmdObj = GetDBCommand(connObj, sSQLCommand, CommandType.Text)
            objDataTable = GetDBTable(cmdObj)

            For Each objRow In objDataTable.Rows
                ' A failure on one row leaves that row as read and moves on to the next.
                Try
                    ' Resetting strTmpPkgID on each row keeps one row's package ID from being
                    ' written into the next row.
                    strTmpPkgID = ""

                    ' The trimmed command text is parsed; the name goes into one column and the
                    ' ID, returned through the ByRef argument, into another.
                    objRow.Item(StringDecoder.DecodeStringAt1516Len22()) = _
                        GetDTSPkgNameFromCmdLine(GetString(objRow.Item(StringDecoder.DecodeStringAt1306Len14())).Trim(), strTmpPkgID)

                    objRow.Item(StringDecoder.DecodeStringAt554Len4()) = strTmpPkgID

                Catch ex As Exception
                End Try

            Next

            Return objDataTable

        Catch exp As Exception
            ' On failure the message is shown in a critical message box and Nothing is returned,
            ' so callers must expect Nothing instead of a table.
            MsgBox(exp.Message, MsgBoxStyle.Critical, StringDecoder.DecodeStringAt2408Len34())
        End Try

        Return Nothing

    End Function
    Public Function MigrationSupportOption(ByVal sTaskID As String) As WrapperGlobalDef.enumMigrateOption
        ' Automatic support is checked first, so an ID present in both lists is reported as
        ' AutomationMigrate.
        If HasAutoMigrationSupport(sTaskID) Then
            Return WrapperGlobalDef.enumMigrateOption.AutomationMigrate
        End If

        ' Three upper-cased IDs give ManualMigrate; every other ID gives NoSupport.
        Select Case sTaskID.ToUpper
            Case StringDecoder.DecodeStringAt2502Len52(), StringDecoder.DecodeStringAt1942Len36(), StringDecoder.DecodeStringAt1042Len38()
                Return WrapperGlobalDef.enumMigrateOption.ManualMigrate
            Case Else
                Return WrapperGlobalDef.enumMigrateOption.NoSupport
        End Select


    End Function
    Public Function HasAutoMigrationSupport(ByVal sTaskID As String) As Boolean

        ' Returns True when the upper-cased ID equals any string in these Case clauses; splitting
        ' them across several clauses does not change the result.
        Select Case sTaskID.ToUpper

            Case StringDecoder.DecodeStringAt88Len34(), StringDecoder.DecodeStringAt88Len34(), StringDecoder.DecodeStringAt3136Len48()
                Return True

            Case StringDecoder.DecodeStringAt3094Len42(), StringDecoder.DecodeStringAt2186Len40(), StringDecoder.DecodeStringAt1770Len34()
                Return True

            Case StringDecoder.DecodeStringAt842Len20(), StringDecoder.DecodeStringAt394Len30(), StringDecoder.DecodeStringAt3938Len44()
                Return True

            Case StringDecoder.DecodeStringAt3324Len64(), StringDecoder.DecodeStringAt2068Len70(), StringDecoder.DecodeStringAt3854Len64()
                Return True

            Case StringDecoder.DecodeStringAt3764Len60(), StringDecoder.DecodeStringAt2962Len64(), StringDecoder.DecodeStringAt864Len38()
                Return True

            Case StringDecoder.DecodeStringAt864Len56(), StringDecoder.DecodeStringAt3982Len50(), StringDecoder.DecodeStringAt3260Len58()
                Return True

            Case StringDecoder.DecodeStringAt2138Len48(), StringDecoder.DecodeStringAt1718Len52(), StringDecoder.DecodeStringAt122Len36()
                Return True

            Case Else
                Return False

        End Select

    End Function
    Public Function GetDotNetScriptFromActiveX(ByVal oAxScripts As ArrayList, _
            ByVal iLanguage As WrapperGlobalDef.enumLanguage) As String

        Dim sb As New System.Text.StringBuilder
        ' Each script is split on a four-character separator, and every line is appended followed
        ' by a line break; the output joins all scripts in list order.
        For Each oScript As String In oAxScripts
            Dim lines As String() = Split(oScript, StringDecoder.DecodeStringAt44Len4())
            For Each currentLine As String In lines

                ' Replace uses its default binary comparison here, so this match is
                ' case-sensitive, unlike the Text comparisons elsewhere in the module.
                sb.AppendLine(Replace(currentLine, StringDecoder.DecodeStringAt3716Len22(), StringDecoder.DecodeStringAt3388Len8()))


            Next


        Next

        Return sb.ToString()

    End Function

    'Sorts saved package versions by save date, newest first
    Public Class CreateTimeComparer
        Implements IComparer

        ''' <summary>
        ''' Negating DateTime.Compare reverses the order: when x was saved later than y the result
        ''' is -1, so x sorts ahead of y.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Return -DateTime.Compare(CType(x, DTS.SavedPackageInfo).VersionSaveDate, CType(y, DTS.SavedPackageInfo).VersionSaveDate)
        End Function
    End Class
End Module
