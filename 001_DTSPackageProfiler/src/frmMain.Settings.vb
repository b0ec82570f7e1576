#Region " Imports "

Imports System.IO
Imports System.Text

Imports System.Data.SqlClient

Imports ZENMEFEN.Common
Imports ZENMEFEN.DTSProfiler

Imports ZENMEFEN.Controls

Imports App.Resources

#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Private Members "

    Private WithEvents oEngine As IMigrationEngine
    Private WithEvents oProfiler As PackageProfiler

    Private WithEvents oUpdater As AppUpdater

    'free edition: nag screen on close, no more than 10 packages per profile
    Private ReadOnly bIsFreeVersion As Boolean = True
    Private ReadOnly mblnLimitSelection As Boolean = True

    'key of the encrypted location list in the settings
    Private ReadOnly sEncryptionKey As String = "DTSPackageProfiler"

    'package GUIDs of the server locations, in the order of the package list
    Private _packageGuids As New ArrayList

    'update location (appSetting UpdateLocation)
    Private _updateLocation As String = System.Configuration.ConfigurationManager.AppSettings("UpdateLocation")
    Private _databaseName As String = ""

    Private Property AdvancedMode As Boolean

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' The getter reduces the currency combo text to a symbol, and the setter selects a matching
    ''' combo item. BuildAndShowReport and the report parameter builders read the getter.
    ''' SaveCurrancy stores the full combo text, which the setter reduces again on load.
    ''' </summary>
    Public Property CurrancySymbol() As String
        Get
            Dim sText As String = Me.cboAuditFilter.Text
            ' If the token is at index 0 or missing, the Else branch runs, so text that begins
            ' with the token is returned whole and trimmed. Example: a token at index 4 keeps the
            ' first four characters, removes any '(' at either end of them, then trims spaces.
            If sText.IndexOf(StringTable.DecodeText141()) > 0 Then
                Dim sSymbol As String = sText.Substring(0, sText.IndexOf(StringTable.DecodeText141()))
                Return sSymbol.Trim(New Char() {"("c}).Trim()
            Else
                ' Empty combo text gives the default symbol from the string table.
                If String.IsNullOrEmpty(sText) Then
                    Return StringTable.DecodeText142()
                Else
                    Return sText.Trim()
                End If
            End If
        End Get
        Set(ByVal value As String)
            Dim sValue As String = value
            ' This is the same reduction as the getter, so a saved full item text and a bare
            ' symbol both give the same search value.
            If sValue.IndexOf(StringTable.DecodeText141()) > 0 Then
                Dim sSymbol As String = sValue.Substring(0, sValue.IndexOf(StringTable.DecodeText141()))
                sValue = sSymbol.Trim(New Char() {"("c}).Trim()
            Else
                sValue = value.Trim()
            End If

            ' The first item whose text starts with the value is selected. An empty value matches
            ' the first item, if there is one. A match returns here, so RefreshReportHeader runs
            ' only when nothing matched.
            For iIndex As Integer = 0 To Me.cboAuditFilter.Items.Count - 1
                If CStr(Me.cboAuditFilter.Items(iIndex)).StartsWith(sValue) Then
                    Me.cboAuditFilter.SelectedIndex = iIndex
                    Return
                End If
            Next

            ' No item matched, so the reduced value is written as free text and the header refresh
            ' is called directly.
            Me.cboAuditFilter.Text = sValue
            Me.RefreshReportHeader(Nothing, Nothing)
        End Set
    End Property

#End Region

#Region " Public Methods "

    Public Sub LoadCurrancy()
        ' The setting must not be Nothing, because the setter calls IndexOf on it.
        ' LoadApplicationSettings wraps this call, so a failure here is swallowed there.
        Me.CurrancySymbol = My.Settings.Currancy
    End Sub

    Public Sub SaveCurrancy()
        ' This only assigns the setting and does not save it. OnFormClosed calls
        ' SaveApplicationSettings right after this, and its My.Settings.Save writes the value out.
        My.Settings.Currancy = Me.cboAuditFilter.Text
    End Sub

    ''' <summary>
    ''' Rebuilds the location list from the encrypted SelectedLocations setting written by
    ''' SaveApplicationSettings, then restores the currency.
    ''' </summary>
    Public Sub LoadApplicationSettings()
        Dim oConnection As ConnectionInfo
        Dim asFields() As String
        Dim asEntries() As String
        Dim sSeparator As String
        Dim sEntry As String

        Try
            sSeparator = StringTable.DecodeText140()
            ' The stored text is Base64 from EncryptText. After decryption it is split on the list
            ' separator, and empty entries are dropped, including the one after the trailing
            ' separator.
            asEntries = Me.DecryptText(My.Settings.SelectedLocations, Me.sEncryptionKey).Split(StringTable.DecodeText087().ToCharArray(), StringSplitOptions.RemoveEmptyEntries)

            For Each sEntry In asEntries
                ' An entry with too few fields or a non-Boolean flag throws inside this inner Try
                ' and is skipped, so one bad entry does not stop the others.
                Try
                    ' Field order matches SaveApplicationSettings: 0 is the file flag, 1 the data
                    ' source, 2 the user name, 3 the password and 4 the Windows authentication
                    ' flag.
                    asFields = Split(sEntry, sSeparator, -1, CompareMethod.Binary)
                    oConnection = New ConnectionInfo(asFields(1), asFields(2), asFields(3), CBool(asFields(4)), "")
                    oConnection.IsFileConnection = CBool(asFields(0))
                    Me.AddConnection(oConnection, True, False)
                Catch ex As Exception
                End Try
            Next

            Me.LoadCurrancy()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes every listed connection, in list order, into one encrypted setting that
    ''' LoadApplicationSettings reads back.
    ''' </summary>
    Public Sub SaveApplicationSettings()
        Dim oConnection As ConnectionInfo
        Dim sSeparator As String
        Dim sEntries As String = ""

        Try
            sSeparator = StringTable.DecodeText140()
            For Each oItem As ListViewItem In Me.lv.Items
                oConnection = CType(oItem.Tag, ConnectionInfo)
                ' Each entry ends with the list separator, and the load split discards the
                ' trailing empty piece. Values are joined without escaping, so a value containing
                ' either separator shifts the fields on load.
                sEntries &= String.Join(sSeparator, New String() {CStr(oConnection.IsFileConnection), oConnection.DataSource, oConnection.UserName, oConnection.Password, CStr(oConnection.UseWindowsAuthentication)}) & StringTable.DecodeText087()
            Next

            ' This uses the same key and IV as DecryptText at load. An error before this line is
            ' only logged, and the stored setting stays as it was.
            My.Settings.SelectedLocations = Me.EncryptText(sEntries, Me.sEncryptionKey)
            My.Settings.Save()
        Catch ex As Exception
            Me.LogEvent(ex.Message, True, True)
        End Try
    End Sub

#End Region

#Region " Private Methods "

    Private Sub CheckCurrencyList()
        Dim sArgs() As String = Environment.GetCommandLineArgs()
        Try
            For Each sTmp As String In sArgs
                ' Only the argument is upper-cased, so the string-table value must itself be upper
                ' case to match. The first argument is always the program path, so the loop always
                ' runs and the flag always ends set: True on a match, otherwise False.
                If sTmp.ToUpper() = StringTable.DecodeText147() Then
                    Me._isCurrencyListed = True
                    Exit For
                Else
                    Me._isCurrencyListed = False
                End If
            Next
        Catch ex As Exception
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: SaveCurrancy only assigns its setting, and the Save inside
    ''' SaveApplicationSettings persists it. Any failure is swallowed, so closing continues.
    ''' </summary>
    Private Sub OnFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Me.SaveCurrancy()

            Me.SaveApplicationSettings()

            If Me.bIsFreeVersion Then
                Dim oNagScreenForm As New frmNagScreen()

                'Show nag screen
                oNagScreenForm.ShowDialog()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnKeyDownCancel(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Cancel, Keys.Escape
                    ' Escape or the Cancel key sets the profiler's cancel flag. Before
                    ' InitializeSession creates oProfiler this throws, and the error is ignored.
                    Me.oProfiler.CancelFlag = True
            End Select
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.LogEvent(StringTable.DecodeText144(), False, True)

            ' A culture that cannot be applied is ignored, and loading continues with the current
            ' culture.
            Try
                My.Application.ChangeCulture(StringTable.DecodeText145())
                My.Application.ChangeUICulture(StringTable.DecodeText145())
            Catch ex As Exception
            End Try

            ' While CallUpgrade is set, Upgrade pulls in earlier saved settings. Clearing the flag
            ' limits this to one run.
            If My.Settings.CallUpgrade Then
                My.Settings.Upgrade()
                My.Settings.CallUpgrade = False
            End If

            ' This creates oProfiler and oUpdater, which the lines below use. Its errors are
            ' rethrown to the Catch here and shown in a message box.
            Me.InitializeSession()

            Me._isCancelled = True
            Me._isLoading = True

            Me.LogEvent(StringTable.DecodeText146(), False, True)

            ' While updates are being installed, loading stops here and CheckCurrencyList is
            ' skipped. Finally still clears _isLoading.
            Me.CheckForUpdates(False)
            If Me.oUpdater.InstallingUpdates Then
                Return
            End If

            Me.CheckCurrencyList()
            Me._isLoading = False
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Me._isLoading = False
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: the profiler and updater exist before settings load, and the autocomplete
    ''' list is filled before ApplySettings binds it to the server box. LoadSettings with an empty
    ''' name runs last.
    ''' </summary>
    Private Sub InitializeSession()
        Try

            Me.Text = StringTable.DecodeText143() & Me.GetVersionString(True)

            Me.panelWizard.WizardPanels.Add(Me.panelHistory)
            Me.panelWizard.WizardPanels.Add(Me.panelSelectTask)
            Me.panelWizard.WizardPanels.Add(Me.panelCreateOrAnalyze)
            Me.panelWizard.WizardPanels.Add(Me.panelSelectSnapshot)

            Me.LayoutPanels()

            ' When the WinAuth setting is off, both panels get a white background.
            If Not My.Settings.WinAuth Then
                Me.panelTop.BackColor = Color.White
                Me.panelWizard.BackColor = Color.White
            End If

            Me._wizardMode = enumWizardMode.MODE_PROFILE

            Me.tabPropertyGridContainer.SelectedIndex = 0

            Me.ShowStatusMessage("")

            Me.oProfiler = New PackageProfiler()
            Me.oUpdater = New AppUpdater()

            Me.LoadApplicationSettings()

            Me.FillSuggestions(Me._autoCompleteStrings, My.Settings.AutoCompleteServerList)

            Me.ApplySettings()

            Me.LoadSettings("")

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Pairs with Decrypt. It uses DES with the first eight key characters as UTF-8 bytes and a
    ''' fixed IV. Each cipher byte becomes one character with the same code (0 to 255), so the
    ''' result is not Base64. DES needs an 8-byte key, so a shorter key or multibyte characters make
    ''' creation throw; the error is logged and its message is returned as the result.
    ''' </summary>
    Public Function Encrypt(ByVal text As String, ByVal strEncrKey As String) As String
        Try
            Dim DES As New System.Security.Cryptography.DESCryptoServiceProvider()
            Dim byKey() As Byte = {}
            Dim IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}
            Dim encryptedBytes() As Byte
            Dim bytesIn() As Byte
            Dim sEncryptedText As String
            Dim cacheEncoding As Encoding

            byKey = System.Text.Encoding.UTF8.GetBytes(Strings.Left(strEncrKey, 8))
            cacheEncoding = Encoding.UTF8
            ReDim bytesIn(cacheEncoding.GetByteCount(text) - 1)
            bytesIn = cacheEncoding.GetBytes(text)
            encryptedBytes = Me.TransformBytes(bytesIn, DES.CreateEncryptor(byKey, IV))

            'Now convert array of bytes into regular text
            sEncryptedText = ""
            For Each b As Byte In encryptedBytes
                sEncryptedText &= Convert.ToChar(b)
            Next
            Return sEncryptedText
        Catch ex As Exception
            Me.LogEvent(ex.Message, True, True)
            Return ex.Message
        End Try


    End Function

    ''' <summary>
    ''' Reverses Encrypt. Each character must have a code of 0 to 255 for Convert.ToByte, which
    ''' holds for Encrypt output. If TransformBytes fails it gives Nothing, GetString then throws,
    ''' and the Catch logs the error and returns its message.
    ''' </summary>
    Public Function Decrypt(ByVal text As String, ByVal sDecrKey As String) As String
        Try
            Dim DES As New System.Security.Cryptography.DESCryptoServiceProvider()
            Dim byTextIn(text.Length - 1) As Byte
            Dim byKey(-1) As Byte
            Dim IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}
            Dim byTextOut() As Byte
            Dim sDecryptedText As String
            Dim oUTF8 As System.Text.UTF8Encoding

            oUTF8 = New System.Text.UTF8Encoding()
            byKey = System.Text.Encoding.UTF8.GetBytes(Strings.Left(sDecrKey, 8))
            For x As Integer = 0 To text.Length - 1
                byTextIn(x) = Convert.ToByte(CChar(text.Substring(x, 1)))
            Next
            byTextOut = Me.TransformBytes(byTextIn, DES.CreateDecryptor(byKey, IV))
            sDecryptedText = oUTF8.GetString(byTextOut)
            Return sDecryptedText
        Catch ex As Exception
            Me.LogEvent(ex.Message, True, True)
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Pushes the whole array through the transform into memory. FlushFinalBlock adds padding when
    ''' encrypting and checks and strips it when decrypting. Any failure returns Nothing instead of
    ''' throwing.
    ''' </summary>
    Private Function TransformBytes(ByVal data() As Byte, ByVal transform As System.Security.Cryptography.ICryptoTransform) As Byte()
        Dim byEncrypted() As Byte = Nothing
        Try
            Dim cs As System.Security.Cryptography.CryptoStream
            Dim ms As New IO.MemoryStream()
            cs = New System.Security.Cryptography.CryptoStream(ms, transform, System.Security.Cryptography.CryptoStreamMode.Write)

            cs.Write(data, 0, data.Length)
            cs.FlushFinalBlock()
            ms.Position = 0

            byEncrypted = ms.ToArray()

            ms.Close()
            cs.Close()
        Catch ex As Exception
        End Try
        Return byEncrypted
    End Function

    ''' <summary>
    ''' Pairs with EncryptText for the stored locations: Base64 in, UTF-8 text out, with the same
    ''' key derivation and IV. Bad Base64, a wrong key or bad padding is logged, and the message is
    ''' returned in place of the text.
    ''' </summary>
    Private Function DecryptText(ByVal StringToDecrypt As String, ByVal Key As String) As String
        Dim byKey() As Byte = {}
        Dim IV() As Byte = {18, 52, 86, 120, 144, 171, 205, 239}
        Dim oDESProvider As System.Security.Cryptography.DESCryptoServiceProvider
        Dim byEncrypted() As Byte
        Dim oMemoryStream As System.IO.MemoryStream
        Dim oCryptoStream As System.Security.Cryptography.CryptoStream
        Dim oEncoding As System.Text.Encoding

        Try

            byKey = System.Text.Encoding.UTF8.GetBytes(Strings.Left(Key, 8))
            ReDim byEncrypted(StringToDecrypt.Length)
            oDESProvider = New System.Security.Cryptography.DESCryptoServiceProvider()
            byEncrypted = Convert.FromBase64String(StringToDecrypt)
            oMemoryStream = New System.IO.MemoryStream()
            oCryptoStream = New System.Security.Cryptography.CryptoStream(oMemoryStream, oDESProvider.CreateDecryptor(byKey, IV), System.Security.Cryptography.CryptoStreamMode.Write)

            oCryptoStream.Write(byEncrypted, 0, byEncrypted.Length)
            oCryptoStream.FlushFinalBlock()
            oEncoding = System.Text.Encoding.UTF8
            Return oEncoding.GetString(oMemoryStream.ToArray())
        Catch ex As Exception
            Me.LogEvent(ex.Message, True, True)
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' UTF-8 bytes are DES-encrypted and returned as Base64, so the result fits in a string
    ''' setting.
    ''' </summary>
    Private Function EncryptText(ByVal StringToEncrypt As String, ByVal Key As String) As String
        Dim byKey() As Byte = {}
        Dim IV() As Byte = {18, 52, 86, 120, 144, 171, 205, 239}
        Dim oDESProvider As System.Security.Cryptography.DESCryptoServiceProvider
        Dim byInput() As Byte
        Dim oCryptoStream As System.Security.Cryptography.CryptoStream
        Dim oMemoryStream As System.IO.MemoryStream

        Try
            byKey = System.Text.Encoding.UTF8.GetBytes(Strings.Left(Key, 8))
            oDESProvider = New System.Security.Cryptography.DESCryptoServiceProvider()
            byInput = System.Text.Encoding.UTF8.GetBytes(StringToEncrypt)
            oMemoryStream = New System.IO.MemoryStream()
            oCryptoStream = New System.Security.Cryptography.CryptoStream(oMemoryStream, oDESProvider.CreateEncryptor(byKey, IV), System.Security.Cryptography.CryptoStreamMode.Write)
            oCryptoStream.Write(byInput, 0, byInput.Length)
            oCryptoStream.FlushFinalBlock()

            Return Convert.ToBase64String(oMemoryStream.ToArray())
        Catch ex As Exception
            Me.LogEvent(ex.Message, True, True)
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Returns the new stored list, or an empty string when nothing should change: the entry
    ''' already exists (compared case-insensitively) or an error occurred. Otherwise the
    ''' autocomplete list is rebuilt with the new entry first. Example: stored A and B plus new C
    ''' gives the list C, A, B and the text C, A and B joined by the separator.
    ''' </summary>
    Private Function JoinSuggestions(ByVal oAutoCompleteList As AutoCompleteStringCollection, ByVal sList As String, ByVal sEntry As String, Optional ByVal iMaxEntries As Integer = 100) As String
        Dim sText As String = sEntry
        Dim asText() As String
        Dim iCounter As Integer

        Try

            'Load any existing data
            asText = Split(sList, StringTable.DecodeText139(), -1, CompareMethod.Binary)

            ' An empty stored list splits into one empty element, so that element counts as an
            ' entry here and in the loop below.
            For Each sTmp As String In asText
                If sTmp.ToUpper() = sEntry.ToUpper() Then
                    Return ""
                End If
            Next

            'Add data to list
            oAutoCompleteList.Clear()
            oAutoCompleteList.Add(sEntry)

            'Add existing data, upto a maximum
            For Each sTmp As String In asText
                sText = sText & StringTable.DecodeText139() & sTmp
                oAutoCompleteList.Add(sTmp)

                iCounter = iCounter + 1
                ' At most iMaxEntries old entries follow the new one, so with 100 the list holds
                ' up to 101. Entries past the limit are left out of both the text and the list.
                If iCounter >= iMaxEntries Then
                    Exit For
                End If
            Next

            Return sText
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Replaces the autocomplete list with the stored entries, with no limit and no duplicate
    ''' check. Errors are ignored.
    ''' </summary>
    Private Sub FillSuggestions(ByVal oAutoCompleteList As AutoCompleteStringCollection, ByVal sList As String)
        Dim asText() As String

        Try
            asText = Split(sList, StringTable.DecodeText139(), -1, CompareMethod.Binary)
            oAutoCompleteList.Clear()
            For Each sTmp As String In asText
                oAutoCompleteList.Add(sTmp)
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ApplySettings()
        Try
            Me.SetupAutoComplete(Me._autoCompleteStrings, Me.txtProfilerCommand)
        Catch ex As Exception
            Me.LogEvent(ex.Message, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the shared list the box's suggestion source and hooks Validated, so each accepted text
    ''' is passed to RememberServer.
    ''' </summary>
    Private Sub SetupAutoComplete(ByVal oAutoCompleteList As AutoCompleteStringCollection, ByVal oTextBox As TextBox)
        oTextBox.AutoCompleteSource = AutoCompleteSource.CustomSource
        oTextBox.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        oTextBox.AutoCompleteCustomSource = oAutoCompleteList
        AddHandler oTextBox.Validated, AddressOf OnServerValidated
    End Sub

    Private Sub RememberServer(ByVal sEntry As String)
        Dim sList As String = Me.JoinSuggestions(Me._autoCompleteStrings, My.Settings.AutoCompleteServerList, sEntry, 100)
        ' An empty result means a duplicate or an error, so the stored setting and the Save are
        ' skipped.
        If Not String.IsNullOrEmpty(sList) Then
            My.Settings.AutoCompleteServerList = sList
            My.Settings.Save()
        End If
    End Sub

    Private Sub OnServerValidated(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.RememberServer(CType(sender, Control).Text)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each version's result is cached in its flag, so ValidateSSEnvironment runs only until it
    ''' first succeeds. When the version is not found, the user is asked: Yes tries to start the
    ''' text also shown in the message and returns False, No returns True. A version other than the
    ''' three checked takes the not-found path.
    ''' </summary>
    Private Function CheckSqlVersion(ByVal eVersionRequired As WrapperGlobalDef.enumSqlVersion) As Boolean
        'Description: This function checks the environment and validate if it has the SQL server, required version etc
        'Return Values: True (SQL server found) 
        '               False (SQL server not found)

        Dim bSqlServerFound As Boolean = False
        Dim sErrMessageTmp As String = StringTable.DecodeText134()

        If eVersionRequired = WrapperGlobalDef.enumSqlVersion.SQLServer2008 Then
            If Not Me._isSql2008Found Then
                bSqlServerFound = ValidateSSEnvironment(WrapperGlobalDef.enumSqlVersion.SQLServer2008, False, False)
                Me._isSql2008Found = bSqlServerFound
            Else
                Me._isSql2008Found = True
                bSqlServerFound = True
            End If
        ElseIf eVersionRequired = WrapperGlobalDef.enumSqlVersion.SQLServer2012 Then
            If Not Me._isSql2012Found Then
                bSqlServerFound = ValidateSSEnvironment(WrapperGlobalDef.enumSqlVersion.SQLServer2012, False, False)
                Me._isSql2012Found = bSqlServerFound
            Else
                bSqlServerFound = True
            End If
        ElseIf eVersionRequired = WrapperGlobalDef.enumSqlVersion.SQLServer2000 Then
            If Not Me._isSql2000Found Then
                bSqlServerFound = ValidateSSEnvironment(WrapperGlobalDef.enumSqlVersion.SQLServer2000, False, False)
                Me._isSql2000Found = bSqlServerFound
            Else
                bSqlServerFound = True
            End If
        End If


        If Not bSqlServerFound Then 'If none of the SQL server are not found..then display a message box and exit
            Dim sTmpErrorMessage As String
            If eVersionRequired = WrapperGlobalDef.enumSqlVersion.SQLServer2000 Then
                sTmpErrorMessage = StringTable.DecodeText135() & sErrMessageTmp & StringTable.DecodeText136()
            Else
                sTmpErrorMessage = StringTable.DecodeText137() & sErrMessageTmp & StringTable.DecodeText136()
            End If

            If MsgBox(sTmpErrorMessage, MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, StringTable.DecodeText138()) = MsgBoxResult.Yes Then
                Try
                    Process.Start(sErrMessageTmp)
                Catch ex As Exception
                End Try

                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function

    Private Function GetVersionString(Optional ByVal bShortVersion As Boolean = False) As String
        If bShortVersion Then
            Dim sTempVersionString(4) As String

            sTempVersionString(0) = CStr(My.Application.Info.Version.Major)
            sTempVersionString(1) = StringTable.DecodeText044()
            sTempVersionString(2) = CStr(My.Application.Info.Version.Minor)
            sTempVersionString(3) = StringTable.DecodeText044()
            sTempVersionString(4) = CStr(My.Application.Info.Version.Build)

            Return String.Concat(sTempVersionString)
        Else
            Dim sTempVersionString(6) As String
            sTempVersionString(0) = CStr(My.Application.Info.Version.Major)
            sTempVersionString(1) = StringTable.DecodeText044()
            sTempVersionString(2) = CStr(My.Application.Info.Version.Minor)
            sTempVersionString(3) = StringTable.DecodeText044()
            sTempVersionString(4) = CStr(My.Application.Info.Version.Build)
            sTempVersionString(5) = StringTable.DecodeText044()
            sTempVersionString(6) = CStr(My.Application.Info.Version.Revision)
            Return String.Concat(sTempVersionString)
        End If
    End Function

#End Region
End Class
