' Lets the user pick SSIS or SQL performance alerts from a combo box and build a list of chosen
' alert codes in a list view. The constructor adds the list view columns and fills the combo
' through PopulateSSISAlertList, which also keeps the loaded AlertInfos for later lookups. The add
' button runs ValidateAlertEntry and then AddToSSISAlertList, which rejects duplicate codes, and
' the remove button deletes the selected rows. The default AlertList property writes the list out
' as a separator-joined string of codes and rebuilds it from one, resolving each code through
' LookupAlertInfoByAlertCode, so AlertInfos must be loaded first.
Imports ZENMEFEN.Common
Public Class SSISAlertList

#Region "declarations"

    Private Const cGRID_COL_AC As Integer = 0
    Private Const cGRID_COL_DESC As Integer = 1
    Private Const cGRID_COL_TYPE As Integer = 2
    Private Const cGRID_COL_ENABLED As Integer = 3
    Private Const cGRID_COL_SENDTO As Integer = 4

    ''' <summary>
    ''' Filled by PopulateSSISAlertList and searched by LookupAlertInfoByAlertCode, so code lookups
    ''' depend on it having loaded.
    ''' </summary>
    Public AlertInfos As Collections.ObjectModel.Collection(Of ZENMEFEN.Common.AlertInfo)

    Public m_SelectedSSISAlert As String
#End Region

#Region " Windows Form Designer generated code "

    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Try
            With Me.AlertListView
                ' Two columns match AddToSSISAlertList, which sets the item text to the code and
                ' adds one subitem for the description.
                .Columns.Add("Code", 100)
                .Columns.Add("Alert Description", 200)
            End With

            PopulateSSISAlertList()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Error")
        End Try

    End Sub

#End Region

#Region " Properties "
    Public Property SelectedSSISAlert() As String
        Get
            If AlertCombo.SelectedItem Is Nothing Then
                Return ""
            Else
                Return AlertCombo.SelectedItem.ToString
            End If
        End Get
        Set(ByVal value As String)
            ControlsHelper.SetComboItemByText(Me.AlertCombo, value, True)
        End Set
    End Property

    Public ReadOnly Property SelectedListViewItem() As String
        Get
            If Me.AlertListView.SelectedItems.Count > 0 Then
                ' AddToSSISAlertList never sets Tag, so for its rows the Nothing tag adds no text
                ' and only the code is returned.
                Return Me.AlertListView.SelectedItems(0).Text & Me.AlertListView.SelectedItems(0).Tag
            Else
                Return ""
            End If
        End Get
    End Property

#End Region


    Sub PopulateSSISAlertList()

        Dim alert As ZENMEFEN.Common.AlertInfo

        Try

            ' The result is kept in AlertInfos rather than only in the combo, so the AlertList
            ' setter can turn codes back into full entries.
            AlertInfos = ZENMEFEN.Common.ResourceHelper.GetSSISAlertList("")

            For Each alert In AlertInfos
                Dim ci As New ImageComboItem
                Try
                    ' ssisEvent alerts get the mssql icon and every other type gets perfmon; a
                    ' failed icon lookup is ignored and the item is still added.
                    ci.ImageIndex = ControlsHelper.GetImageIndexFromKey(Me.ImageList, IIf(alert.AlertType = ZENMEFEN.Common.enumAlertType.ssisEvent, "mssql.ico", "perfmon.ico"))

                Catch ex As Exception
                End Try
                ' The "code:description" form is what ValidateAlertEntry and cmdAdd_Click split on
                ' the first colon, e.g. "42:Disk low" gives code "42".
                ci.Text = alert.AlertCode & ":" & alert.AlertDescription
                ' The AlertInfo is stored on the item so cmdAdd_Click can read it back without
                ' parsing the text.
                ci.Tag = alert
                Me.AlertCombo.Items.Add(ci)
            Next

        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Checks the combo text, whether typed or selected, and returns False after showing a message
    ''' when the part before the first colon is empty or not numeric; " 42 : x" passes as "42",
    ''' "abc" fails.
    ''' </summary>
    Function ValidateAlertEntry() As Boolean
        Dim sCode As String

        With Me.AlertCombo
            sCode = .Text
            If String.IsNullOrEmpty(sCode) Then
                MsgBox("Please select an Alert.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "Error")
                Return False
            End If

            If sCode.IndexOf(":") < 0 Then
                sCode = sCode.Trim
            Else
                ' Text that starts with a colon leaves an empty code here, which IsNumeric then
                ' rejects.
                sCode = sCode.Substring(0, sCode.IndexOf(":")).Trim(":"c).Trim
            End If

            If Not IsNumeric(sCode) Then
                MsgBox("Invalid alert code!", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "Error")
                Return False
            End If

        End With
        Return True
    End Function

    Private Sub lvwAlerts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AlertListView.SelectedIndexChanged

    End Sub


    Private Sub lvwAlerts_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles AlertListView.GotFocus

    End Sub

    Private Sub lvwAlerts_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles AlertListView.LostFocus
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveButton.Click
        Try
            If Me.AlertListView.SelectedItems.Count > 0 Then
                ' Walks backwards so RemoveAt does not shift the rows still to be checked.
                For i As Integer = Me.AlertListView.Items.Count - 1 To 0 Step -1
                    If Me.AlertListView.Items(i).Selected Then Me.AlertListView.Items.RemoveAt(i)
                Next
            Else
                If Me.AlertListView.Items.Count > 0 Then
                    MsgBox("Please select an Alert from the list.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "Error")
                Else
                    MsgBox("The Alert list is empty!", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "Error")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Me.AlertListView.SelectedItems.Count > 0 Then
                With Me.AlertListView.SelectedItems(0)
                    .BeginEdit()
                End With
            Else
                If Me.AlertListView.Items.Count > 0 Then
                    MsgBox("Please select an Alert from the list.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "Error")
                Else
                    MsgBox("The Alert list is empty!", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "Error")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' this will add an alert to the Alert list
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddButton.Click
        Dim sAC As String, sD As String, sDesc As String
        Dim ai As ZENMEFEN.Common.AlertInfo

        Try
            If Me.ValidateAlertEntry Then

                ' No selected item means the user typed the entry, so code and description are
                ' parsed from the text.
                If Me.AlertCombo.SelectedItem Is Nothing Then

                    'double check, get the code and desc
                    sD = Me.AlertCombo.Text
                    If sD.IndexOf(":") > 0 Then
                        sAC = sD.Substring(0, sD.IndexOf(":")).Trim(":"c).Trim
                        ' Takes everything after the first colon, e.g. "42:Disk low" gives "Disk
                        ' low".
                        sDesc = sD.Substring(sD.IndexOf(":")).Trim(":"c).Trim
                    Else
                        sAC = sD.Trim
                        sDesc = ""
                    End If

                    ' A typed value such as "1.5" passes IsNumeric, and CInt rounds it to 2.
                    ai = New ZENMEFEN.Common.AlertInfo(sDesc, CInt(sAC), "", "", ZENMEFEN.Common.enumAlertType.unknown)
                Else
                    'use the selected value
                    Dim ci As ImageComboItem = Me.AlertCombo.SelectedItem

                    ai = CType(ci.Tag, ZENMEFEN.Common.AlertInfo)

                End If

                Me.AddToSSISAlertList(ai.AlertCode, ai.AlertDescription, ai.AlertType)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub AddToSSISAlertList(ByVal sAC As String, ByVal sDesc As String, ByVal nType As ZENMEFEN.Common.enumAlertType)

        Dim li As ListViewItem

        ' Codes are compared as exact text; a match shows a message and adds nothing.
        For Each li In Me.AlertListView.Items
            If li.Text = sAC Then
                MsgBox("Alert is already on the Alert list!", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "Restriction")
                Exit Sub
            End If
        Next

        li = New ListViewItem
        With li
            .Text = sAC
            ' ssisEvent maps to mssql.ico, sqlperf to perfmon.ico, and anything else, including
            ' unknown typed or unresolved codes, to app.ico.
            .ImageKey = IIf(nType = ZENMEFEN.Common.enumAlertType.ssisEvent, "mssql.ico", IIf(nType = ZENMEFEN.Common.enumAlertType.sqlperf, "perfmon.ico", "app.ico"))
            .SubItems.Add(sDesc)
        End With
        'add the new alert into the list
        Me.AlertListView.Items.Add(li)

    End Sub

    ''' <summary>
    ''' The getter joins codes, e.g. 1 and 2 with ";" give "1;2;" and then "1;2". TrimEnd treats
    ''' each separator character separately, so trailing runs of any of them are removed.
    ''' </summary>
    Default Public Property AlertList(ByVal Seperator As String) As String
        Get
            Dim sRet As String = ""

            For Each li As ListViewItem In Me.AlertListView.Items
                sRet &= li.Text & Seperator
            Next
            Return sRet.TrimEnd(Seperator.ToCharArray)
        End Get
        Set(ByVal Value As String)
            ' Splits on every character of the separator, so "1;;2" yields "1", "", "2" and the
            ' empty piece is skipped below.
            Dim r() As String = Value.Split(Seperator.ToCharArray)
            Dim ai As ZENMEFEN.Common.AlertInfo

            ' Clearing first makes the assignment replace the list instead of adding to it.
            Me.AlertListView.Items.Clear()

            For Each j As String In r
                If String.IsNullOrEmpty(j) Then Continue For
                ai = LookupAlertInfoByAlertCode(j)
                If ai Is Nothing Then
                    ' Codes not found among AlertInfos are still listed, with an "Unknown"
                    ' description and the app icon.
                    ai = New ZENMEFEN.Common.AlertInfo("Unknown", CInt(j), "", "", ZENMEFEN.Common.enumAlertType.unknown)
                End If
                Me.AddToSSISAlertList(ai.AlertCode, ai.AlertDescription, ai.AlertType)
            Next
        End Set
    End Property

    Public Function LookupAlertInfoByAlertCode(ByVal sCode As String) As ZENMEFEN.Common.AlertInfo
        For Each info As ZENMEFEN.Common.AlertInfo In AlertInfos
            ' Compares numerically via CDbl, so "007" matches code 7, and the first match is
            ' returned; text that is not numeric makes CDbl throw.
            If info.AlertCode = CDbl(sCode) Then
                Return info
            End If
        Next
        Return Nothing
    End Function

End Class
