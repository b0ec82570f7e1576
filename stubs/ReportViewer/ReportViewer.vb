' Stand-in for the report viewer control of Microsoft.Reporting.WinForms (Microsoft.ReportViewer.WinForms),
' a report renderer that no package registry here serves. Own code written from the program's calls
' (frmMain.Designer.vb, frmMain.Report.vb), with only the members it uses. No report definition (.rdlc) is loaded:
' RefreshReport shows the rows of each data source in a grid and the parameters set as text.

''' <summary>
''' Named data for a report. Value is whatever a grid can bind: a BindingSource, a list or a DataTable.
''' </summary>
Public Class ReportDataSource
    Public Property Name As String
    Public Property Value As Object
End Class

Public Class ReportDataSourceCollection
    Inherits System.Collections.ObjectModel.Collection(Of ReportDataSource)
End Class

Public Class ReportParameter
    Public Property Name As String
    Public ReadOnly Property Values As New System.Collections.Specialized.StringCollection
End Class

Public Class LocalReport
    Public ReadOnly Property DataSources As New ReportDataSourceCollection
    Public Property ReportEmbeddedResource As String
    Public Property EnableHyperlinks As Boolean
    Friend ReadOnly Property Parameters As New List(Of ReportParameter)

    ''' <summary>
    ''' Keeps the given parameters; one set before under the same name is replaced.
    ''' </summary>
    Public Sub SetParameters(ByVal parameters As IEnumerable(Of ReportParameter))
        For Each prm As ReportParameter In parameters
            Me.Parameters.RemoveAll(Function(p) p.Name = prm.Name)
            Me.Parameters.Add(prm)
        Next
    End Sub
End Class

''' <summary>
''' Shows the parameters (Name: values) above one grid page per data source.
''' </summary>
Public Class ReportViewer
    Inherits System.Windows.Forms.UserControl

    Private ReadOnly txtParameters As New System.Windows.Forms.TextBox
    Private ReadOnly tabDataSources As New System.Windows.Forms.TabControl

    Public ReadOnly Property LocalReport As New LocalReport

    Public Sub New()
        txtParameters.Multiline = True
        txtParameters.ReadOnly = True
        txtParameters.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        txtParameters.Height = 80
        txtParameters.Dock = System.Windows.Forms.DockStyle.Top
        tabDataSources.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Controls.Add(tabDataSources)
        Me.Controls.Add(txtParameters)
    End Sub

    Public Sub RefreshReport()
        Dim sbText As New System.Text.StringBuilder

        sbText.AppendLine(LocalReport.ReportEmbeddedResource)
        For Each prm As ReportParameter In LocalReport.Parameters
            Dim strValues(prm.Values.Count - 1) As String
            prm.Values.CopyTo(strValues, 0)
            sbText.AppendLine(prm.Name & ": " & String.Join(", ", strValues))
        Next
        txtParameters.Text = sbText.ToString()

        Do While tabDataSources.TabPages.Count > 0
            Dim tpOld As System.Windows.Forms.TabPage = tabDataSources.TabPages(0)
            tabDataSources.TabPages.RemoveAt(0)
            DirectCast(tpOld.Controls(0), System.Windows.Forms.DataGridView).DataSource = Nothing
            tpOld.Dispose()
        Loop

        For Each ds As ReportDataSource In LocalReport.DataSources
            Dim dgvRows As New System.Windows.Forms.DataGridView
            dgvRows.Dock = System.Windows.Forms.DockStyle.Fill
            dgvRows.ReadOnly = True
            dgvRows.AllowUserToAddRows = False
            dgvRows.DataSource = ds.Value
            Dim tpSource As New System.Windows.Forms.TabPage(ds.Name)
            tpSource.Controls.Add(dgvRows)
            tabDataSources.TabPages.Add(tpSource)
        Next
    End Sub
End Class
