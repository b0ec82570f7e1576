Imports System.IO
Imports System.Windows.Forms
Imports ZENMEFEN.Common

' Needs the msdb stand-in (stubs/msdb/setup.sh): PostgreSQL on localhost, login dtsprofiler.
Public Class CommonTests
    Private Shared Function Server(Optional ByVal sPassword As String = "dtsprofiler") As ConnectionInfo
        Return New ConnectionInfo("localhost", "dtsprofiler", sPassword, False, "")
    End Function

    Private Shared Sub Execute(ByVal sSql As String, ParamArray aoValues() As Object)
        Using oConn As IDbConnection = DatabaseHelper.GetDBConnection(Server().SqlConnectionString(False))
            Dim oCmd As IDbCommand = DatabaseHelper.GetDBCommand(oConn, sSql, CommandType.Text)
            For i As Integer = 0 To aoValues.Length - 1
                DatabaseHelper.AddParameter(oCmd, "@p" & i, aoValues(i))
            Next
            oConn.Open()
            oCmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Lists a folder's package files: only names that match the pattern, sorted by name, each
    ''' tagged with the location it came from.
    ''' </summary>
    <Fact>
    Public Sub FolderLocationListsItsPackageFiles()
        ' A new folder named by a fresh GUID keeps repeated runs apart; the Finally removes it
        ' with its files.
        Dim sFolder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(sFolder)
        Try
            ' b.dts is written before a.dts, so the expected a-then-b order shows the list is
            ' sorted and not in creation order; the *.dts pattern must leave notes.txt out.
            File.WriteAllText(Path.Combine(sFolder, "b.dts"), "")
            File.WriteAllText(Path.Combine(sFolder, "a.dts"), "")
            File.WriteAllText(Path.Combine(sFolder, "notes.txt"), "")
            Dim oFolder As New ConnectionInfo With {.IsFileConnection = True, .DataSource = sFolder}
            Dim colItems As New ListItemCollection
            Dim alGuids As New ArrayList
            ' The first call has True as its fourth argument, and afterwards the list must hold
            ' only the two packages, so this item is expected to be gone.
            colItems.Add(New ListItem("left over", ""))
            colItems.AddFromFile(sFolder, "*.dts", False, True, True, "", True, alGuids, False, oFolder)
            Assert.Equal({"a.dts", "b.dts"}, colItems.Select(Function(x) x.Text).ToArray())
            ' Same checks identity: the item keeps the very ConnectionInfo that was passed, and a
            ' file item's GUID is its full path.
            Assert.Same(oFolder, colItems(0).Tag)
            Assert.Equal(Path.Combine(sFolder, "a.dts"), colItems(0).GUID)
            ' Each added item's GUID is also appended to alGuids, in list order.
            Assert.Equal(New Object() {colItems(0).GUID, colItems(1).GUID}, alGuids.ToArray())
            ' A later location adds to the list.
            colItems.AddFromFile(sFolder, "*.txt", False, False, True, "", True, alGuids, False, oFolder)
            ' The second call passes False as its fourth argument, so the two packages stay and
            ' the one .txt file makes three.
            Assert.Equal(3, colItems.Count)
        Finally
            Directory.Delete(sFolder, True)
        End Try
    End Sub

    ''' <summary>
    ''' Two versions of one package id must give a single list item, while the version table still
    ''' returns both.
    ''' </summary>
    <Fact>
    Public Sub ServerLocationListsItsMsdbPackagesNewestVersionOnce()
        ' gOld and gNew are versions of the same package gOne; the later create date makes gNew
        ' the newest.
        Dim gOne As Guid = Guid.NewGuid(), gTwo As Guid = Guid.NewGuid(), gOld As Guid = Guid.NewGuid(), gNew As Guid = Guid.NewGuid()
        Dim sInsert As String = "INSERT INTO msdb.dbo.sysdtspackages (name, id, versionid, categoryid, createdate, owner) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)"
        Try
            Execute(sInsert, "CommonTest One", gOne, gOld, Guid.Empty, New DateTime(2001, 1, 1), "sa")
            Execute(sInsert, "CommonTest One", gOne, gNew, Guid.Empty, New DateTime(2002, 1, 1), "sa")
            Execute(sInsert, "CommonTest Two", gTwo, Guid.NewGuid(), Guid.Empty, New DateTime(2001, 1, 1), "sa")
            Dim colItems As New ListItemCollection
            colItems.AddFromServer(True, Server(), True, New ArrayList)
            Dim oOne = colItems.Where(Function(x) x.Text = "CommonTest One").ToList()
            Assert.Equal(1, oOne.Count)
            ' Compared with Guid.ToString, so the expected id is lowercase and has no braces.
            Assert.Equal(gOne.ToString(), oOne(0).GUID)
            Assert.Equal("localhost", oOne(0).ConnectionInfo.DataSource)
            Assert.Contains(colItems, Function(x) x.Text = "CommonTest Two")
            ' Both versions come back, newest first: row 0 holds gNew, which has the later create
            ' date, and gOld follows.
            Dim dtVersions As DataTable = DatabaseHelper.GetLatestPackages(Server(), "CommonTest One")
            Assert.Equal(gNew, dtVersions.Rows(0)("versionid"))
            Assert.Equal(2, dtVersions.Rows.Count)
        Finally
            ' Deleting by package id removes all three inserted rows, including both versions of
            ' gOne.
            Execute("DELETE FROM msdb.dbo.sysdtspackages WHERE id = @p0 OR id = @p1", gOne, gTwo)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the job schedules and takes the package name and id out of the step's DTSRun command
    ''' line.
    ''' </summary>
    <Fact>
    Public Sub ScheduledJobsNameTheirPackageFromTheDTSRunCommand()
        Dim gJob As Guid = Guid.NewGuid()
        Try
            Execute("INSERT INTO msdb.dbo.sysjobs (job_id, name) VALUES (@p0, @p1)", gJob, "CommonTest job")
            Execute("INSERT INTO msdb.dbo.sysjobsteps (job_id, step_id, step_name, subsystem, command) VALUES (@p0, 1, @p1, @p2, @p3)", _
                gJob, "run", "CMDEXEC", "DTSRun /S ""(local)"" /N ""CommonTest Pkg"" /G ""{1234}"" /E")
            ' next_run_date is stored as a plain integer and is expected back unchanged.
            Execute("INSERT INTO msdb.dbo.sysjobschedules (schedule_id, job_id, next_run_date, next_run_time) VALUES (1, @p0, 20261231, 63000)", gJob)
            ' Filtering on job_name picks this job's row from any other rows already in msdb.
            Dim oRow As DataRow = Server().LoadLastExecutedPackageList().Select("job_name = 'CommonTest job'")(0)
            ' The /N value becomes package_name, and the /G value becomes package_id with its
            ' braces kept.
            Assert.Equal("CommonTest Pkg", oRow("package_name"))
            Assert.Equal("{1234}", oRow("package_id"))
            Assert.Equal(20261231, CInt(oRow("next_run_date")))
        Finally
            ' Rows are removed in the reverse order of insertion: schedules and steps go before
            ' the job they point to.
            Execute("DELETE FROM msdb.dbo.sysjobschedules WHERE job_id = @p0", gJob)
            Execute("DELETE FROM msdb.dbo.sysjobsteps WHERE job_id = @p0", gJob)
            Execute("DELETE FROM msdb.dbo.sysjobs WHERE job_id = @p0", gJob)
        End Try
    End Sub

    <Fact>
    Public Sub ExportsAListViewAsDelimitedTextWithItsHeader()
        Dim lv As New ListView
        lv.Columns.Add("Package")
        lv.Columns.Add("Server")
        lv.Items.Add("p1").SubItems.Add("s1")
        Dim sText As String = SystemUtilities.GetDelimitedDataFromListView(lv, ";")
        ' The header line of column names comes first, then one line per item; fields are joined
        ' by the delimiter and every line ends with NewLine.
        Assert.Equal("Package;Server" & Environment.NewLine & "p1;s1" & Environment.NewLine, sText)
        Dim sFile As String = Path.GetTempFileName()
        SystemUtilities.WriteToDelimitedFile(sText, sFile, "", False, Nothing)
        ' The file content equals the text exactly, so with these arguments nothing is added.
        Assert.Equal(sText, File.ReadAllText(sFile))
        File.Delete(sFile)
        ' sFile was just deleted, so no folder can exist under it. ThrowsAny accepts any
        ' IOException subtype, such as DirectoryNotFoundException, so the error must reach the
        ' caller.
        Assert.ThrowsAny(Of IOException)(Sub() SystemUtilities.WriteToDelimitedFile(sText, Path.Combine(sFile, "x", "y.txt"), "", False, Nothing))
    End Sub

    ' Starts the SQL Server Browser stand-in and waits until discovery finds its server.
    Friend Shared Function StartBrowser(ByRef colServers As Collections.ObjectModel.Collection(Of SqlServerInfo)) As Process
        ' Runs SqlBrowser.exe from the test output folder under mono with a 20-second lifetime,
        ' then polls discovery every 500 ms for at most 20 tries, about 10 seconds. The process is
        ' returned even when nothing was found, which leaves colServers empty so the caller's
        ' Single fails.
        Dim pBrowser As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SqlBrowser.exe") & """ --seconds 20") With {.UseShellExecute = False})
        For i As Integer = 1 To 20
            Threading.Thread.Sleep(500)
            colServers = DatabaseHelper.GetSQLInstanceOnNetwork()
            If colServers.Count > 0 Then Exit For
        Next
        Return pBrowser
    End Function

    <Fact>
    Public Sub DiscoveryFindsTheServerThatTheBrowserAnnouncesAndCountsItsPackages()
        Dim colServers As Collections.ObjectModel.Collection(Of SqlServerInfo) = Nothing
        Dim pBrowser As Process = StartBrowser(colServers)
        Try
            Dim oServer As SqlServerInfo = colServers.Single()
            ' The browser announces server localhost with instance MSSQLSERVER, and the expected
            ' full instance name is the server name alone.
            Assert.Equal("localhost", oServer.FullInstanceName)
            Dim oConn As New ConnectionInfo("", "dtsprofiler", "dtsprofiler", False, "") With {.DataSource = oServer.FullInstanceName}
            ' The count comes back as text: it is numeric when the login works.
            Assert.True(IsNumeric(DatabaseHelper.GetDtsPackageCount(oServer, oConn)))
            oConn.Password = "wrong"
            ' With a wrong password the result is text that names the login, not a number.
            Assert.Contains("dtsprofiler", DatabaseHelper.GetDtsPackageCount(oServer, oConn))
        Finally
            ' Killed in Finally so the browser does not hold UDP 1434 for the rest of its 20
            ' seconds.
            pBrowser.Kill()
        End Try
    End Sub
End Class
