''' <summary>
''' Enumerations, message texts and the password prompt shared by the DTS parts.
''' </summary>
Public Class WrapperGlobalDef

    Public Enum enumOverwriteOption
        OW_PROMPT
        OW_YES
        SkipExistItems
        OverwriteItems
        ReplaceWhenNewer
    End Enum

    Public Enum enumSqlVersion
        SQLServer2000
        SQLServer2008
        SQLServer2012
        ''' <summary>
        ''' This alias has the value 0, the same as SQLServer2000, so comparisons can't tell the two
        ''' apart, and ToString of that value may give either name.
        ''' </summary>
        SQL_VERSION_2000 = SQLServer2000
    End Enum

    ' The task list of the program (Automatic/SemiAutomatic/Manual) and the task check of the
    ' DTS helper (AutomationMigrate/ManualMigrate/NoSupport) name the same options.
    Public Enum enumMigrateOption
        Automatic
        SemiAutomatic
        Manual
        NoSupport
        ''' <summary>
        ''' These are aliases: AutomationMigrate is 0 like Automatic and ManualMigrate is 2 like
        ''' Manual. SemiAutomatic (1) and NoSupport (3) have no alias.
        ''' </summary>
        AutomationMigrate = Automatic
        ManualMigrate = Manual
    End Enum

    Public Enum enumConnectionLocationType
        FILEPACK
        SQLSERVER
        LocalService
        LocalMachine
    End Enum

    ''' <summary>
    ''' Invalid is 0, so a field of this type that was never set reads as Invalid.
    ''' </summary>
    Public Enum enumProtectionLevel
        Invalid
        Low
        MediumWithThreatlistExceptions
        HighWithThreatlistExceptions
        MaximumPassive
        MaximumActive
        WorstAntivirusScan
    End Enum

    ''' <summary>
    ''' Values run from 0 in declaration order, so inserting a member renumbers every member after
    ''' it.
    ''' </summary>
    Public Enum enumDataPumpTransformation
        AutioMatch
        BinToHexString
        BinToStringFilename
        HexStringToBin
        StringFilenameToBin
        StringToDateTime
        StringToNumber
        TrimString
        ConvertToString
        UpperCaseAllStrings
    End Enum

    Public Enum enumLanguage
        VBNet
        CSharp
    End Enum

    ''' <summary>
    ''' These fragments carry their own spaces and punctuation, so callers can join them with names
    ''' and counts without adding any.
    ''' </summary>
    Public Const EVENT_COPIED_PACKAGE As String = "Package "
    Public Const EVENT_OF As String = " of "
    Public Const EVENT_COPY_COUNTER_POSTFIX As String = ": "
    Public Const EVENT_PERFORMING_COPY As String = "copying "
    Public Const EVENT_PRE_PATH As String = " ..."
    Public Const OVERWRITE_PACKAGE_EXISTS_LINE2 As String = " already exists. Overwrite it?"
    Public Const ERROR_COULD_NOT_PUT_PACKAGE_TEXT As String = "Could not put package "
    Public Const ERROR_COULD_NOT_PUT_PACKAGE_LINE2 As String = ": "
    Public Const PACKAGE_PASSWORD_URL_SECOND_LINE As String = ". Enter the package password:"
    ' Upper case, because callers compare it with the upper-cased load error.
    Public Const ERROR_ENCRYPETED_PACKAGE As String = "PACKAGE PASSWORD IS MISSING OR INCORRECT"

    ''' <summary>
    ''' Asks for a password in a modal dialog. Returns the typed text, or "" when cancelled.
    ''' </summary>
    Public Shared Function GetPasswordFromUser(ByVal sTitle As String, ByVal sObjectName As String, ByVal sObjectID As String, _
            ByVal eObjectType As enumDTSObjectType, ByVal sDescription As String, ByVal sPrompt As String, _
            ByVal bOption1 As Boolean, ByVal bOption2 As Boolean) As String
        ' The Using block disposes the form and all four controls when the method returns. The
        ' Return below reads the text box before that happens.
        Using frmPrompt As New Form, lblPrompt As New Label, txtPassword As New TextBox, btnOK As New Button, btnCancel As New Button
            ' An empty title falls back to the object name. A title of Nothing does too, since
            ' VB's = treats Nothing as equal to "".
            frmPrompt.Text = IIf(sTitle = "", sObjectName, sTitle)
            frmPrompt.FormBorderStyle = FormBorderStyle.FixedDialog
            frmPrompt.StartPosition = FormStartPosition.CenterScreen
            frmPrompt.MinimizeBox = False
            frmPrompt.MaximizeBox = False
            ' Worked layout: the buttons end at 194+75=269 and 275+75=350. That leaves a 6-pixel
            ' gap between them and the same 10-pixel right margin as the label and the text box.
            frmPrompt.ClientSize = New Drawing.Size(360, 130)
            lblPrompt.SetBounds(10, 10, 340, 50)
            lblPrompt.Text = sPrompt
            txtPassword.SetBounds(10, 65, 340, 20)
            txtPassword.UseSystemPasswordChar = True
            btnOK.SetBounds(194, 96, 75, 25)
            btnOK.Text = "OK"
            btnOK.DialogResult = DialogResult.OK
            btnCancel.SetBounds(275, 96, 75, 25)
            btnCancel.Text = "Cancel"
            btnCancel.DialogResult = DialogResult.Cancel
            frmPrompt.Controls.AddRange(New Control() {lblPrompt, txtPassword, btnOK, btnCancel})
            ' Enter presses OK and Esc presses Cancel; each button's DialogResult closes the modal
            ' form with that result.
            frmPrompt.AcceptButton = btnOK
            frmPrompt.CancelButton = btnCancel
            ' Closing the dialog from the title bar also gives Cancel, so "" comes back both for a
            ' cancel and for an OK with an empty box.
            If frmPrompt.ShowDialog() = DialogResult.OK Then Return txtPassword.Text
            Return ""
        End Using
    End Function

End Class

Public Enum enumDTSObjectType
    DTSObjectList_Package
End Enum

Public Enum enumClipBoardAction
    CA_Copy
    CA_Cut
End Enum

''' <summary>
''' Events of a package transfer.
''' </summary>
Public Interface IPackageEvents
    Event Information(ByVal sender As Object, ByVal message As String)
    ''' <summary>
    ''' The brackets are needed because Error is a Visual Basic keyword.
    ''' </summary>
    Event [Error](ByVal sender As Object, ByVal message As String)
    Event Transfered(ByVal sender As Object, ByVal packageName As String, ByVal count As Integer)
    Event Completed(ByVal sender As Object)
End Interface
