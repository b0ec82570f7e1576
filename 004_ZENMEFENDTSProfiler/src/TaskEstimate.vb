Imports System.IO
Imports System.Globalization
Imports ZENMEFEN.Common

''' <summary>
''' The task estimates: hours per DTS task type (by hand and with DTSxChange) and how each type
''' migrates, kept in an XML file (TaskEstimate.xml beside the program is the default), plus the
''' six estimate factors.
''' </summary>
Public Module TaskEstimate

    Private Const FILE_TASK_ESTIMATE As String = "TaskEstimate.xml"

    ''' <summary>
    ''' Reads the estimate file ("" is the default file beside the program). Without bSummary it
    ''' returns the estimate table: 0 task type name, 1 hours, 2 hours with DTSxChange, 3 migrate
    ''' option (enumMigrateOption value), 4 task type id. With bSummary it returns the task type
    ''' list: a text column (sTextColumn) with the name and a value column (sValueColumn) with the
    ''' id. Factors found in the file replace the values passed in; errors are added to sError and
    ''' the rows read so far are returned.
    ''' </summary>
    Public Function ReloadTaskData(ByVal sFile As String, ByVal bSummary As Boolean, ByRef sError As String, _
                                   ByRef dParam1 As Double, ByRef dParam2 As Double, ByRef dParam3 As Double, _
                                   ByRef dParam4 As Double, ByRef dParam5 As Double, ByRef dParam6 As Double, _
                                   Optional ByVal sTextColumn As String = "Text", Optional ByVal sValueColumn As String = "Value") As DataTable
        Dim dtTasks As New DataTable("Task")
        Dim xmlDoc As New Xml.XmlDocument
        Dim xmlRoot As Xml.XmlElement
        If bSummary Then
            dtTasks.Columns.Add(sTextColumn, GetType(String))
            dtTasks.Columns.Add(sValueColumn, GetType(String))
        Else
            dtTasks.Columns.Add("TaskType", GetType(String))
            dtTasks.Columns.Add("Hours", GetType(Double))
            dtTasks.Columns.Add("HoursDTSxChange", GetType(Double))
            dtTasks.Columns.Add("MigrateOption", GetType(Integer))
            dtTasks.Columns.Add("TaskTypeID", GetType(String))
        End If
        Try
            xmlDoc.Load(EstimateFilePath(sFile, FILE_TASK_ESTIMATE))
            xmlRoot = xmlDoc.DocumentElement
            ReadFactor(xmlRoot, "Factor1", dParam1)
            ReadFactor(xmlRoot, "Factor2", dParam2)
            ReadFactor(xmlRoot, "Factor3", dParam3)
            ReadFactor(xmlRoot, "Factor4", dParam4)
            ReadFactor(xmlRoot, "Factor5", dParam5)
            ReadFactor(xmlRoot, "Factor6", dParam6)
            For Each xmlTask As Xml.XmlElement In xmlRoot.SelectNodes("Task")
                If bSummary Then
                    dtTasks.Rows.Add(xmlTask.GetAttribute("Name"), xmlTask.GetAttribute("ID"))
                Else
                    dtTasks.Rows.Add(xmlTask.GetAttribute("Name"), _
                                     Double.Parse(xmlTask.GetAttribute("Hours"), CultureInfo.InvariantCulture), _
                                     Double.Parse(xmlTask.GetAttribute("HoursDTSxChange"), CultureInfo.InvariantCulture), _
                                     CInt([Enum].Parse(GetType(WrapperGlobalDef.enumMigrateOption), xmlTask.GetAttribute("MigrateOption"))), _
                                     xmlTask.GetAttribute("ID"))
                End If
            Next
        Catch ex As Exception
            ' Both calls of one load report the same fault; it is shown once.
            If sError.IndexOf(ex.Message) < 0 Then sError = sError & ex.Message & vbCrLf
        End Try
        Return dtTasks
    End Function

    ''' <summary>
    ''' Recalculates the estimate table (every hours cell as a number, an empty cell as 0) and
    ''' saves it with the six factors to sFile; "" saves to the backup beside the program, so the
    ''' default file stays as shipped. Errors are thrown to the caller.
    ''' </summary>
    Public Sub CalculateProfile(ByVal dtTasks As DataTable, ByVal sFile As String, _
                                ByVal dParam1 As Double, ByVal dParam2 As Double, ByVal dParam3 As Double, _
                                ByVal dParam4 As Double, ByVal dParam5 As Double, ByVal dParam6 As Double)
        Dim xmlDoc As New Xml.XmlDocument
        Dim xmlRoot As Xml.XmlElement = xmlDoc.CreateElement("TaskEstimate")
        Dim xmlTask As Xml.XmlElement
        Dim dFactors() As Double = {dParam1, dParam2, dParam3, dParam4, dParam5, dParam6}
        xmlDoc.AppendChild(xmlRoot)
        For i As Integer = 0 To 5
            xmlRoot.SetAttribute("Factor" & (i + 1), dFactors(i).ToString(CultureInfo.InvariantCulture))
        Next
        For Each drRow As DataRow In dtTasks.Rows
            If drRow.RowState = DataRowState.Deleted Then Continue For
            If IsDBNull(drRow(1)) Then drRow(1) = 0
            If IsDBNull(drRow(2)) Then drRow(2) = 0
            xmlTask = xmlDoc.CreateElement("Task")
            xmlTask.SetAttribute("Name", CStr(drRow(0)))
            xmlTask.SetAttribute("ID", CStr(drRow(4)))
            xmlTask.SetAttribute("Hours", CDbl(drRow(1)).ToString(CultureInfo.InvariantCulture))
            xmlTask.SetAttribute("HoursDTSxChange", CDbl(drRow(2)).ToString(CultureInfo.InvariantCulture))
            xmlTask.SetAttribute("MigrateOption", CType(CInt(drRow(3)), WrapperGlobalDef.enumMigrateOption).ToString())
            xmlRoot.AppendChild(xmlTask)
        Next
        xmlDoc.Save(EstimateFilePath(sFile, ZENMEFEN.DTSCommon.DTSConstant.FILE_TASK_ESTIMATE_BACKUP))
    End Sub

    Private Function EstimateFilePath(ByVal sFile As String, ByVal sDefault As String) As String
        If sFile = "" Then Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, sDefault)
        Return sFile
    End Function

    Private Sub ReadFactor(ByVal xmlRoot As Xml.XmlElement, ByVal sName As String, ByRef dValue As Double)
        If xmlRoot.HasAttribute(sName) Then dValue = Double.Parse(xmlRoot.GetAttribute(sName), CultureInfo.InvariantCulture)
    End Sub

End Module
