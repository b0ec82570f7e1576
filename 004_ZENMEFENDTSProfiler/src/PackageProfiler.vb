Imports System.IO
Imports ZENMEFEN.Common
Imports ZENMEFEN.DTSCommon

''' <summary>
''' Profiles DTS packages: loads each one, counts its tasks (by task type) and connections (by
''' provider), puts the estimate hours and costs on them and returns the table ReportManager
''' reads by position (the ProfilerObjects constructor order).
''' </summary>
Public Class PackageProfiler

    ''' <summary>
    ''' The names end in an underscore because And and Or are keywords. Only PassesFilter reads this
    ''' choice, and it matters only when task types are selected.
    ''' </summary>
    Public Enum enumFilterOperation
        AND_
        OR_
    End Enum

    ''' <summary>
    ''' Set to stop a running profile; it is checked before each package and cleared when a
    ''' profile starts.
    ''' </summary>
    Public CancelFlag As Boolean

    ''' <summary>
    ''' Events are raised synchronously in this order: ProgressStarted once with the package count,
    ''' then for each package Message, then Information or Error as needed, then ProgressChanged
    ''' with the 1-based count. Completed is raised once at the end, including after a cancel.
    ''' </summary>
    Public Event Message(ByVal sender As Object, ByVal message As String)
    Public Event ProgressStarted(ByVal sender As Object, ByVal maximum As Integer)
    Public Event ProgressChanged(ByVal sender As Object, ByVal value As Integer)
    Public Event Completed(ByVal sender As Object)
    Public Event [Error](ByVal sender As Object, ByVal message As String)
    Public Event Information(ByVal sender As Object, ByVal message As String)

    ' One profiled task or connection of a package.
    Private Class ProfiledItem
        ''' <summary>
        ''' For a connection, Description holds its DataSource, TypeID and TypeName both hold the
        ''' ProviderID, and both hour fields stay 0.
        ''' </summary>
        Public Name As String
        Public Description As String
        Public TypeID As String
        Public TypeName As String
        Public Hours As Double
        Public HoursDTSxChange As Double
    End Class

    Private Class ProfiledPackage
        ''' <summary>
        ''' Location is the package file's folder for file packages and the SQL Server name
        ''' otherwise. LocationType is the name of the location enum value.
        ''' </summary>
        Public Name As String
        Public Description As String
        Public PackageID As String
        Public VersionID As String
        Public CreationDate As String
        Public Location As String
        Public LocationType As String
        Public Tasks As New List(Of ProfiledItem)
        Public Connections As New List(Of ProfiledItem)
    End Class

    Public Sub New()
    End Sub

    ''' <summary>
    ''' htTaskHours and htTaskHoursDTSxChange give the hours per task type id; htTaskTypes holds
    ''' the selected task types (id to name): only tasks of these types count, and a package is
    ''' profiled when it has any (OR_) or all (AND_) of them; an empty selection filters nothing.
    ''' Hours are multiplied by dFactor and priced at dHoursCost per hour; dLicenseCost is added to
    ''' the DTSxChange cost in proportion to the DTSxChange hours. iReportType: 0 one row per
    ''' package, 1 one row per task and per connection, 2 one row per task type. Returns Nothing
    ''' when cancelled.
    ''' </summary>
    Public Function ReportOnPackagesProfiling(ByVal colPackages As PackageStorageInfoCollection, _
                                              ByVal htTaskHours As Hashtable, ByVal htTaskHoursDTSxChange As Hashtable, _
                                              ByVal htTaskTypes As Hashtable, ByVal dFactor As Double, _
                                              ByVal dHoursCost As Double, ByVal dLicenseCost As Double, _
                                              ByVal eFilter As enumFilterOperation, ByVal iReportType As Integer) As DataTable
        Dim lstProfiled As New List(Of ProfiledPackage)
        Dim oProfiled As ProfiledPackage
        Dim iIndex As Integer

        ' Clearing the flag here discards any value set before the call, so only a cancel during
        ' the run counts. It takes effect before the next package, never in the middle of one.
        CancelFlag = False
        RaiseEvent ProgressStarted(Me, colPackages.Count)
        For iIndex = 0 To colPackages.Count - 1
            If CancelFlag Then
                RaiseEvent Information(Me, "Profiling cancelled")
                RaiseEvent Completed(Me)
                ' Packages profiled so far are dropped; the caller gets Nothing rather than a
                ' partial table.
                Return Nothing
            End If
            ' For the third of ten packages named Sales, this gives "Profiling Sales (3/10)".
            RaiseEvent Message(Me, "Profiling " & colPackages(iIndex).PackageName & " (" & (iIndex + 1) & "/" & colPackages.Count & ")")
            ' A failing package raises Error and is skipped, whether it failed to load, came back
            ' without a name, or had a non-numeric hours value. The loop goes on and still reports
            ' progress for that package.
            Try
                oProfiled = ProfilePackage(colPackages(iIndex), htTaskHours, htTaskHoursDTSxChange, htTaskTypes, dFactor)
                If PassesFilter(oProfiled, htTaskTypes, eFilter) Then
                    lstProfiled.Add(oProfiled)
                Else
                    RaiseEvent Information(Me, oProfiled.Name & " is left out by the task type filter")
                End If
            Catch ex As Exception
                RaiseEvent [Error](Me, colPackages(iIndex).PackageName & ": " & ex.Message)
            End Try
            RaiseEvent ProgressChanged(Me, iIndex + 1)
        Next

        ' Only packages that loaded and passed the filter reach the report.
        Dim dtResult As DataTable = BuildReport(lstProfiled, dHoursCost, dLicenseCost, iReportType)
        RaiseEvent Completed(Me)
        Return dtResult
    End Function

    Private Function ProfilePackage(ByVal psiPackage As PackageStorageInfo, ByVal htTaskHours As Hashtable, _
                                    ByVal htTaskHoursDTSxChange As Hashtable, ByVal htTaskTypes As Hashtable, _
                                    ByVal dFactor As Double) As ProfiledPackage
        Dim oPackage As DTS.Package2
        Dim oProfiled As New ProfiledPackage
        Dim oItem As ProfiledItem
        ' File packages load from PackageFilePath. All others load from the SQL Server using the
        ' stored login or Windows authentication.
        Dim bFromFile As Boolean = (psiPackage.PackageLocationType = WrapperGlobalDef.enumConnectionLocationType.FILEPACK)

        If bFromFile Then
            oPackage = DTSTools.LoadDTSPackage(True, psiPackage.PackageFilePath, "", "", "", False, psiPackage.PackageName, psiPackage.PackageVersion, psiPackage.PackagePassword)
            oProfiled.Location = Path.GetDirectoryName(psiPackage.PackageFilePath)
        Else
            oPackage = DTSTools.LoadDTSPackage(False, "", psiPackage.SqlServerName, psiPackage.SqlUserName, psiPackage.SqlPassword, psiPackage.UseWinAuth, psiPackage.PackageName, psiPackage.PackageVersion, psiPackage.PackagePassword)
            oProfiled.Location = psiPackage.SqlServerName
        End If
        ' A package that comes back without a name is not profiled.
        If String.IsNullOrEmpty(oPackage.Name) Then Throw New ApplicationException("the package could not be loaded")

        oProfiled.Name = oPackage.Name
        oProfiled.Description = oPackage.Description
        oProfiled.PackageID = oPackage.PackageID
        oProfiled.VersionID = oPackage.VersionID
        ' CStr formats the creation date in the current culture.
        oProfiled.CreationDate = CStr(oPackage.CreationDate)
        oProfiled.LocationType = psiPackage.PackageLocationType.ToString()

        For Each oTask As DTS.Task In oPackage.Tasks
            ' When types are selected, tasks of other types are dropped here, so they appear in no
            ' total, hour sum or report row. An empty selection keeps every task.
            If htTaskTypes.Count > 0 AndAlso Not htTaskTypes.ContainsKey(oTask.CustomTaskID) Then Continue For
            oItem = New ProfiledItem
            oItem.Name = oTask.Name
            oItem.Description = oTask.Description
            oItem.TypeID = oTask.CustomTaskID
            ' IIf evaluates both branches, but a Hashtable returns Nothing for a missing key
            ' rather than throwing. With an empty selection, TypeName falls back to the
            ' CustomTaskID.
            oItem.TypeName = CStr(IIf(htTaskTypes.ContainsKey(oTask.CustomTaskID), htTaskTypes(oTask.CustomTaskID), oTask.CustomTaskID))
            ' A type missing from the hours table counts as 0 hours. For example, 2 hours for the
            ' type with dFactor 1.5 gives 3.
            oItem.Hours = CDbl(IIf(htTaskHours.ContainsKey(oTask.CustomTaskID), htTaskHours(oTask.CustomTaskID), 0)) * dFactor
            oItem.HoursDTSxChange = CDbl(IIf(htTaskHoursDTSxChange.ContainsKey(oTask.CustomTaskID), htTaskHoursDTSxChange(oTask.CustomTaskID), 0)) * dFactor
            oProfiled.Tasks.Add(oItem)
        Next
        ' Connections are never filtered by the task type selection and carry no hours.
        For Each oConnection As DTS.Connection In oPackage.Connections
            oItem = New ProfiledItem
            oItem.Name = oConnection.Name
            oItem.Description = oConnection.DataSource
            oItem.TypeID = oConnection.ProviderID
            oItem.TypeName = oConnection.ProviderID
            oProfiled.Connections.Add(oItem)
        Next
        Return oProfiled
    End Function

    ''' <summary>
    ''' This relies on ProfilePackage having already dropped unselected tasks. OR_ needs just one
    ''' remaining task, while AND_ needs a task of every selected type. With selection {A, B} and a
    ''' package that has only A tasks, OR_ passes and AND_ fails.
    ''' </summary>
    Private Function PassesFilter(ByVal oProfiled As ProfiledPackage, ByVal htTaskTypes As Hashtable, ByVal eFilter As enumFilterOperation) As Boolean
        If htTaskTypes.Count = 0 Then Return True
        If eFilter = enumFilterOperation.OR_ Then Return oProfiled.Tasks.Count > 0
        For Each oKey As Object In htTaskTypes.Keys
            If oProfiled.Tasks.FindIndex(Function(t) t.TypeID = CStr(oKey)) < 0 Then Return False
        Next
        Return True
    End Function

    Private Function BuildReport(ByVal lstProfiled As List(Of ProfiledPackage), ByVal dHoursCost As Double, _
                                 ByVal dLicenseCost As Double, ByVal iReportType As Integer) As DataTable
        ' Every Rows.Add call below fills these twenty columns by position, so their order here
        ' must match the order of the values in each call.
        Dim dtResult As New DataTable("PackagesProfile")
        Dim iTotalTasks, iTotalConnections As Integer
        Dim dTotalHoursDTSxChange As Double
        Dim lstTypes As New List(Of String)
        ' When no package is included, every report type adds no rows, so the divisions by
        ' iPackages are never reached.
        Dim iPackages As Integer = lstProfiled.Count

        For Each sColumn As String In New String() {"PackageName", "TaskName", "PropertyName", "PropertyValue", "EstManHrs", "EstPrice", _
            "TaskTypeCount", "TotalTaskCount", "TotalConnectionCount", "ProviderName", "ProviderTypeCount", "TotalPackagesHavingThis", _
            "PctPackagesHavingThis", "OtherData1", "OtherData2", "OtherData3", "EstManHrsDTSxChange", "EstPriceDTSxChange", "Location", "LocationType"}
            dtResult.Columns.Add(sColumn, GetType(Object))
        Next
        ' These types are set before any row is added, because a DataColumn's type cannot change
        ' once it holds data. The other columns stay Object.
        dtResult.Columns(11).DataType = GetType(Integer)
        dtResult.Columns(12).DataType = GetType(Double)

        ' The totals and the list of task types span every included package; types are listed in
        ' order of first appearance.
        For Each oPackage As ProfiledPackage In lstProfiled
            iTotalTasks += oPackage.Tasks.Count
            iTotalConnections += oPackage.Connections.Count
            For Each oTask As ProfiledItem In oPackage.Tasks
                dTotalHoursDTSxChange += oTask.HoursDTSxChange
                If Not lstTypes.Contains(oTask.TypeID) Then lstTypes.Add(oTask.TypeID)
            Next
        Next

        ' Price columns: hours at the hourly cost; the licence is spread over the DTSxChange hours.
        Dim dLicensePerHour As Double = 0
        ' For example, a licence of 1000 over 40 DTSxChange hours gives 25 per hour. At 50 per
        ' hour, a 4-hour task is then priced at 4 x 75 = 300, and all DTSxChange prices together
        ' add exactly the licence cost. With no DTSxChange hours, the licence is left out.
        If dTotalHoursDTSxChange > 0 Then dLicensePerHour = dLicenseCost / dTotalHoursDTSxChange
        Dim fnPrice = Function(dHours As Double) dHours * dHoursCost
        Dim fnPriceDTSxChange = Function(dHours As Double) dHours * (dHoursCost + dLicensePerHour)

        Select Case iReportType
            Case 0
                For Each oPackage As ProfiledPackage In lstProfiled
                    ' Each row is one package. PctPackagesHavingThis is 100 / iPackages on every
                    ' row, for example 25 with four packages; / gives a Double in VB. OtherData1
                    ' to OtherData3 hold the package id, version id and creation date.
                    Dim dHours As Double = oPackage.Tasks.Sum(Function(t) t.Hours)
                    Dim dHoursX As Double = oPackage.Tasks.Sum(Function(t) t.HoursDTSxChange)
                    dtResult.Rows.Add(oPackage.Name, "", "", oPackage.Description, dHours, fnPrice(dHours), _
                        oPackage.Tasks.Select(Function(t) t.TypeID).Distinct().Count(), oPackage.Tasks.Count, oPackage.Connections.Count, _
                        "", oPackage.Connections.Select(Function(c) c.TypeID).Distinct().Count(), 1, 100 / iPackages, _
                        oPackage.PackageID, oPackage.VersionID, oPackage.CreationDate, dHoursX, fnPriceDTSxChange(dHoursX), _
                        oPackage.Location, oPackage.LocationType)
                Next
            Case 1
                For Each oPackage As ProfiledPackage In lstProfiled
                    For Each oTask As ProfiledItem In oPackage.Tasks
                        ' Each row is one task. TaskTypeCount counts the tasks of the same type in
                        ' the same package, and OtherData1 holds the type id.
                        dtResult.Rows.Add(oPackage.Name, oTask.Name, oTask.TypeName, oTask.Description, oTask.Hours, fnPrice(oTask.Hours), _
                            oPackage.Tasks.Where(Function(t) t.TypeID = oTask.TypeID).Count(), oPackage.Tasks.Count, oPackage.Connections.Count, _
                            "", 0, 1, 100 / iPackages, oTask.TypeID, "", "", oTask.HoursDTSxChange, fnPriceDTSxChange(oTask.HoursDTSxChange), _
                            oPackage.Location, oPackage.LocationType)
                    Next
                    For Each oConnection As ProfiledItem In oPackage.Connections
                        ' Connection rows carry no hours or prices. ProviderName holds the
                        ' provider id, and ProviderTypeCount counts the package's connections with
                        ' that provider.
                        dtResult.Rows.Add(oPackage.Name, "", oConnection.Name, oConnection.Description, 0, 0, _
                            0, oPackage.Tasks.Count, oPackage.Connections.Count, oConnection.TypeID, _
                            oPackage.Connections.Where(Function(c) c.TypeID = oConnection.TypeID).Count(), 1, 100 / iPackages, _
                            "", "", "", 0, 0, oPackage.Location, oPackage.LocationType)
                    Next
                Next
            ' Any iReportType other than 0 or 1 gives the per-type summary, with one row per type
            ' in lstTypes order.
            Case Else
                For Each sType As String In lstTypes
                    Dim lstOfType = lstProfiled.SelectMany(Function(p) p.Tasks).Where(Function(t) t.TypeID = sType).ToList()
                    Dim iHaving As Integer = lstProfiled.Where(Function(p) p.Tasks.Exists(Function(t) t.TypeID = sType)).Count()
                    Dim dHours As Double = lstOfType.Sum(Function(t) t.Hours)
                    Dim dHoursX As Double = lstOfType.Sum(Function(t) t.HoursDTSxChange)
                    ' lstOfType always has at least one item, because lstTypes was filled from
                    ' these same tasks. iHaving counts the packages with at least one task of the
                    ' type, so 3 of 4 packages gives 75 percent. The task and connection totals
                    ' are the same on every row.
                    dtResult.Rows.Add("", lstOfType(0).TypeName, sType, "", dHours, fnPrice(dHours), _
                        lstOfType.Count, iTotalTasks, iTotalConnections, "", 0, iHaving, iHaving * 100 / iPackages, _
                        "", "", "", dHoursX, fnPriceDTSxChange(dHoursX), "", "")
                Next
        End Select
        Return dtResult
    End Function

End Class
