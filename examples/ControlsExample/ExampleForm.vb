Imports ZENMEFEN.Common
Imports ZENMEFEN.Controls

''' <summary>
''' Shows three controls of ZENMEFEN.Controls at work: a MultiColumnComboBox loaded from a
''' DataTable and selected by a column value, a PackageProtectionLevel whose password boxes follow
''' the chosen level, and an SSISAlertList filled from a separated list of alert codes.
''' </summary>
Public Class ExampleForm
    Inherits Form

    Private WithEvents cboCountry As New MultiColumnComboBox
    Private lblCountry As New Label
    Private ppl As New PackageProtectionLevel
    Private WithEvents btnValidate As New Button
    Private lblValidate As New Label
    Private WithEvents alerts As New SSISAlertList
    Private WithEvents btnAlertList As New Button
    Private lblAlerts As New Label

    Public Sub New()
        Me.Text = "ZENMEFEN.Controls example"
        Me.ClientSize = New Size(600, 430)

        Dim dt As New DataTable
        dt.Columns.Add("Code")
        dt.Columns.Add("Country")
        dt.Rows.Add("IT", "Italy")
        dt.Rows.Add("FR", "France")
        dt.Rows.Add("DE", "Germany")
        cboCountry.ColumnNum = 2
        cboCountry.ColumnWidth = "50;150"
        cboCountry.GridLineVertical = True
        cboCountry.SourceDataString = New String() {"Code", "Country"}
        cboCountry.SourceDataTable = dt
        cboCountry.SetBounds(10, 10, 200, 21)
        lblCountry.SetBounds(220, 12, 360, 20)

        ppl.SetBounds(10, 45, 560, 81)
        ppl.PackageLocation = WrapperGlobalDef.enumConnectionLocationType.LocalMachine
        ppl.ProtectionLevel = WrapperGlobalDef.enumProtectionLevel.MaximumPassive
        btnValidate.SetBounds(10, 130, 120, 23)
        btnValidate.Text = "Validate password"
        lblValidate.SetBounds(140, 134, 400, 20)

        alerts.SetBounds(10, 170, 378, 180)
        alerts.AlertList(";") = "12288;12291"
        btnAlertList.SetBounds(400, 170, 150, 23)
        btnAlertList.Text = "Show alert list"
        lblAlerts.SetBounds(400, 200, 190, 40)

        Me.Controls.AddRange(New Control() {cboCountry, lblCountry, ppl, btnValidate, lblValidate, alerts, btnAlertList, lblAlerts})
        ShowCountry()
        ShowAlerts()
    End Sub

    Private Sub ExampleForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Selects the row whose second column is "france" (case-insensitive); the combo's own text
        ' is set when its handle is created, so this comes once the form is shown.
        cboCountry.ItemSelect(2, "france", False, True)
    End Sub

    Private Sub ShowCountry()
        If cboCountry.SelectedItem Is Nothing Then
            lblCountry.Text = "(none)"
        Else
            lblCountry.Text = "Selected value: " & cboCountry.SelectedValue & " (" & cboCountry.SelectedItem.colonna2 & ")"
        End If
    End Sub

    Private Sub ShowAlerts()
        lblAlerts.Text = "AlertList("";"") = " & alerts.AlertList(";")
    End Sub

    Private Sub cboCountry_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboCountry.SelectedIndexChanged
        ShowCountry()
    End Sub

    Private Sub btnValidate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnValidate.Click
        lblValidate.Text = "ValidatePassword: " & ppl.ValidatePassword()
    End Sub

    Private Sub btnAlertList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAlertList.Click
        ShowAlerts()
    End Sub
End Class

Module Program
    Sub Main()
        Application.EnableVisualStyles()
        Application.Run(New ExampleForm)
    End Sub
End Module
