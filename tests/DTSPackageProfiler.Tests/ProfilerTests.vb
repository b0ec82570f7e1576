Imports System.Linq
Imports System.IO
Imports ZENMEFEN.Common
Imports ZENMEFEN.DTSProfiler

Public Class ProfilerTests
    Implements IDisposable

    ''' <summary>
    ''' A new GUID-named folder per instance keeps the saved packages apart; xUnit builds a fresh
    ''' instance for each test, so each test also gets its own hashtables and package list to
    ''' change.
    ''' </summary>
    Private ReadOnly sFolder As String = Path.Combine(Path.GetTempPath(), "ProfilerTests" & Guid.NewGuid().ToString("N"))
    Private ReadOnly htHours As New Hashtable, htHoursX As New Hashtable, htTypes As New Hashtable
    Private ReadOnly colPackages As New PackageStorageInfoCollection

    ' Two packages made and saved with the DTS stand-in; the estimates come from the shipped file
    ' the way the form turns them into its hashtables (task type id to hours).
    Public Sub New()
        Directory.CreateDirectory(sFolder)
        SavePackage("P1", {"DTSExecuteSQLTask", "DTSExecuteSQLTask", "DTSDataPumpTask"}, {"SQLOLEDB", "SQLOLEDB"})
        SavePackage("P2", {"DTSActiveScriptTask", "DTSExecuteSQLTask"}, {"MSDASQL"})
        Dim sError As String = ""
        ' Each row is keyed by column 4: htHours takes column 1, htHoursX takes column 2 (the
        ' DTSxChange estimate) and htTypes takes column 0.
        For Each drRow As DataRow In ReloadTaskData("", False, sError, 0, 0, 0, 0, 0, 0).Rows
            htHours(drRow(4)) = drRow(1)
            htHoursX(drRow(4)) = drRow(2)
            htTypes(drRow(4)) = drRow(0)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Recursive delete removes the saved .dts files and any estimate file a test wrote there.
        Directory.Delete(sFolder, True)
    End Sub

    Private Sub SavePackage(ByVal sName As String, ByVal asTasks() As String, ByVal asProviders() As String)
        Dim oPackage As DTS.Package2 = New DTS.Package2Class
        oPackage.Name = sName
        For i As Integer = 0 To asTasks.Length - 1
            Dim oTask As DTS.Task = oPackage.Tasks.New(asTasks(i))
            oTask.Name = sName & "Task" & i
            oPackage.Tasks.Add(oTask)
        Next
        For i As Integer = 0 To asProviders.Length - 1
            Dim oConnection As DTS.Connection = oPackage.Connections.New(asProviders(i))
            oConnection.Name = sName & "Conn" & i
            oPackage.Connections.Add(oConnection)
        Next
        ' The file name is the package name plus .dts, and AddFile rebuilds exactly that path, so
        ' the two must stay in step.
        oPackage.SaveToStorageFile(Path.Combine(sFolder, sName & ".dts"), "", "", "", True)
        AddFile(sName)
    End Sub

    Private Sub AddFile(ByVal sName As String)
        Dim psiPackage As New PackageStorageInfo
        psiPackage.PackageName = sName
        psiPackage.PackageFilePath = Path.Combine(sFolder, sName & ".dts")
        psiPackage.PackageLocationType = WrapperGlobalDef.enumConnectionLocationType.FILEPACK
        psiPackage.PackagePassword = ""
        psiPackage.PackageVersion = ""
        colPackages.Add(psiPackage)
    End Sub

    Private Function Profile(ByVal oProfiler As PackageProfiler, ByVal iReportType As Integer, _
            Optional ByVal eFilter As PackageProfiler.enumFilterOperation = PackageProfiler.enumFilterOperation.OR_) As List(Of ProfilerObjects)
        ' With the 10 passed here as the rate, P1's 6 estimated hours come out at a price of 60.
        Dim dtResult As DataTable = oProfiler.ReportOnPackagesProfiling(colPackages, htHours, htHoursX, htTypes, 1, 10, 0, eFilter, iReportType)
        ' Nothing is passed straight back, so a caller that expects rows fails at its first use of
        ' the list.
        If dtResult Is Nothing Then Return Nothing
        Return New ReportManager(dtResult).GetProfilerObjects()
    End Function

    <Fact>
    Public Sub CountsTasksHoursAndCostPerReportType()
        ' Execute SQL 1 h (0.25 with DTSxChange), Transform Data 4 h (1), ActiveX Script 8 h (4).
        Dim lstPackages = Profile(New PackageProfiler(), 0)
        Assert.Equal(2, lstPackages.Count)
        ' For P1, 1 + 1 + 4 = 6 h and 0.25 + 0.25 + 1 = 1.5 h with DTSxChange; its three tasks
        ' cover two types and it has two connections.
        Assert.Equal({"P1", "3", "2", "2", "6", "60", "1.5"}, {lstPackages(0).PackageName, lstPackages(0).TotalTaskCount, lstPackages(0).TaskTypeCount, _
            lstPackages(0).TotalConnectionCount, lstPackages(0).EstManHrs, lstPackages(0).EstPrice, lstPackages(0).EstManHrsDTSxChange})
        ' For P2, 8 + 1 = 9 h, priced at 90.
        Assert.Equal({"P2", "2", "9", "90"}, {lstPackages(1).PackageName, lstPackages(1).TotalTaskCount, lstPackages(1).EstManHrs, lstPackages(1).EstPrice})
        ' Location is the folder holding the package, not the file path.
        Assert.Equal(sFolder, lstPackages(1).Location)

        Dim lstDetail = Profile(New PackageProfiler(), 1)
        ' The detail report has one named row per task (3 + 2); rows without a task name, such as
        ' provider rows, are left out of the count.
        Assert.Equal(5, lstDetail.Where(Function(r) r.TaskName <> "").Count())
        ' SQLOLEDB is used twice, both times in P1.
        Assert.Equal("2", lstDetail.First(Function(r) r.ProviderName = "SQLOLEDB").ProviderTypeCount)
        Assert.Equal("8", lstDetail.First(Function(r) r.TaskName = "P2Task0").EstManHrs)

        Dim lstTypes = Profile(New PackageProfiler(), 2)
        Dim oSql = lstTypes.Single(Function(r) r.PropertyName = "DTSExecuteSQLTask")
        Assert.Equal(3, lstTypes.Count)
        ' Execute SQL appears twice in P1 and once in P2: 3 tasks × 1 h = 3 h, priced at 30.
        Assert.Equal({"3", "3", "30"}, {oSql.TaskTypeCount, oSql.EstManHrs, oSql.EstPrice})
        Assert.Equal(2, oSql.TotalPackagesHavingThis)
        ' Both packages contain it, so 2 of 2 gives 100 percent.
        Assert.Equal(100.0, oSql.PctPackagesHavingThis)
    End Sub

    <Fact>
    Public Sub TaskTypeFilterCountsSelectedTypesAndJoinsThemWithAndOr()
        ' Cloning keeps the full map so the chosen ids can be copied back after Clear; leaving
        ' htTypes with only these two types is what acts as the filter.
        Dim htAll As Hashtable = CType(htTypes.Clone(), Hashtable)
        htTypes.Clear()
        htTypes("DTSExecuteSQLTask") = htAll("DTSExecuteSQLTask")
        htTypes("DTSDataPumpTask") = htAll("DTSDataPumpTask")
        Dim lstOr = Profile(New PackageProfiler(), 0, PackageProfiler.enumFilterOperation.OR_)
        ' Under OR, P1 counts its 2 SQL tasks and 1 pump task (3), while P2 counts only its SQL
        ' task (1).
        Assert.Equal({"3", "1"}, lstOr.Select(Function(r) r.TotalTaskCount).ToArray())
        Dim lstAnd = Profile(New PackageProfiler(), 0, PackageProfiler.enumFilterOperation.AND_)
        ' Under AND, only P1 holds both selected types.
        Assert.Equal({"P1"}, lstAnd.Select(Function(r) r.PackageName).ToArray())
    End Sub

    <Fact>
    Public Sub PackageThatFailsToLoadIsReportedAndTheRestProfiled()
        Dim oProfiler As New PackageProfiler()
        Dim lstErrors As New List(Of String)
        AddHandler oProfiler.Error, Sub(sender As Object, sMessage As String) lstErrors.Add(sMessage)
        ' The missing file is placed between P1 and P2, so profiling has to carry on past a
        ' failure in the middle of the list.
        colPackages.Insert(1, New PackageStorageInfo With {.PackageName = "Missing", .PackageFilePath = Path.Combine(sFolder, "Missing.dts"), _
            .PackageLocationType = WrapperGlobalDef.enumConnectionLocationType.FILEPACK, .PackagePassword = "", .PackageVersion = ""})
        Assert.Equal(2, Profile(oProfiler, 0).Count)
        Assert.Single(lstErrors)
        ' The error message begins with the name of the package that failed.
        Assert.StartsWith("Missing", lstErrors(0))
    End Sub

    <Fact>
    Public Sub BrokenEstimateFileGivesItsError()
        Dim sError As String = ""
        ' d1 starts at 1 so the test can show the ByRef figures are left alone when the file fails
        ' to parse.
        Dim d1 As Double = 1, d2, d3, d4, d5, d6 As Double
        Dim sFile As String = Path.Combine(sFolder, "estimate.xml")
        ' The XML is truncated on purpose so that parsing fails.
        File.WriteAllText(sFile, "<TaskEstimate><Task")
        Dim dtBroken As DataTable = ReloadTaskData(sFile, False, sError, d1, d2, d3, d4, d5, d6)
        Assert.NotEqual("", sError)
        Assert.Equal(0, dtBroken.Rows.Count)
        Assert.Equal(1.0, d1)
    End Sub
End Class
