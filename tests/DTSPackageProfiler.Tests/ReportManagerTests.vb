Imports ZENMEFEN.DTSProfiler

' WinForms dialogs are answered through the one Application.OpenForms: run tests one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class ReportManagerTests
    ''' <summary>
    ''' Builds one row of 20 columns holding "v0" to "v19", except column 11, which the caller sets,
    ''' and column 12, which is a Double.
    ''' </summary>
    Private Shared Function ResultTable(ByVal col11 As Object) As DataTable
        Dim dt As New DataTable()
        For i As Integer = 0 To 19
            dt.Columns.Add("c" & i, GetType(Object))
        Next
        Dim values(19) As Object
        For i As Integer = 0 To 19
            values(i) = "v" & i
        Next
        values(11) = col11
        values(12) = 12.5
        dt.Rows.Add(values)
        Return dt
    End Function

    <Fact>
    Public Sub TurnsResultColumnsIntoReportRowsByPosition()
        ' Columns map by position: 0 to PackageName, 11 to TotalPackagesHavingThis, 12 to
        ' PctPackagesHavingThis and 19 to LocationType.
        Dim rows = New ReportManager(ResultTable(3)).GetProfilerObjects()
        Assert.Equal(1, rows.Count)
        Assert.Equal("v0", rows(0).PackageName)
        Assert.Equal(3, rows(0).TotalPackagesHavingThis)
        Assert.Equal(12.5, rows(0).PctPackagesHavingThis)
        Assert.Equal("v19", rows(0).LocationType)
    End Sub

    <Fact>
    Public Sub RefusesARowWhoseColumn11IsNotANumber()
        ' The exception comes from the constructor itself, before GetProfilerObjects is ever
        ' called.
        Assert.ThrowsAny(Of Exception)(Function() New ReportManager(ResultTable("many")))
    End Sub
End Class
