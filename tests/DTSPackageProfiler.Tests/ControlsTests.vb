Imports System.Windows.Forms
Imports ZENMEFEN.Common
Imports ZENMEFEN.Controls

''' <summary>
''' The controls of ZENMEFEN.Controls, shown on a form (Xvfb) so their list views and combos have
''' handles. Message boxes the controls raise are closed by a timer and counted.
''' </summary>
Public Class ControlsTests
    ''' <summary>
    ''' Shows the controls on a new form and pumps pending messages once, so handles exist before
    ''' the assertions; the caller's Using disposes the form.
    ''' </summary>
    Private Shared Function Host(ByVal ParamArray aControls() As Control) As Form
        Dim f As New Form
        f.Controls.AddRange(aControls)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Runs the action, closing every modal message box it opens; returns how many.</summary>
    Private Shared Function MessageBoxesShown(ByVal oAction As Action) As Integer
        ' A Windows Forms Timer ticks through the UI message loop, which a modal dialog keeps
        ' running, so ticks fire while oAction is still blocked. Every 50 ms each open modal form
        ' is closed and counted, and the Using stops the timer once oAction returns.
        Dim iClosed As Integer = 0
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       ' InvokeRequired skips forms owned by another thread,
                                       ' because Close must run on the owning thread.
                                       If f.Modal AndAlso Not f.InvokeRequired Then f.Close() : iClosed += 1
                                   Next
                               End Sub
            t.Start()
            oAction()
        End Using
        Return iClosed
    End Function

    ''' <summary>
    ''' Searches nested children depth-first. sName may match Name or Text, so buttons and check
    ''' boxes can be found by caption; Nothing matches the first T found.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal oParent As Control, Optional ByVal sName As String = Nothing) As T
        For Each c As Control In oParent.Controls
            If TypeOf c Is T AndAlso (sName Is Nothing OrElse c.Name = sName OrElse c.Text = sName) Then Return DirectCast(c, T)
            Dim oFound As T = Find(Of T)(c, sName)
            If oFound IsNot Nothing Then Return oFound
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Filtering must narrow the list view while checks already made stay with their items.
    ''' </summary>
    <Fact>
    Public Sub ListItemSearchFiltersByNameAndKeepsChecksAcrossFilters()
        Dim lis As New ListItemSearch
        Using f As Form = Host(lis)
            Dim oConn As New ConnectionInfo()
            For Each s As String In New String() {"Alpha.dts", "Beta.dts", "AlphaBeta.dts"}
                Dim li As New ListItem(s, s)
                ' GUID equals the name, so the delimited lists below show names.
                li.GUID = s
                li.ConnectionInfo = oConn
                lis.SearchItems.Add(li)
            Next
            lis.RefreshListItems(True)
            Dim lv As ListView = Find(Of ListView)(lis)
            Assert.Equal(3, lv.Items.Count)

            ' Checks by name from a ;-separated list; the checked item's Tag is expected to be its
            ' ConnectionInfo.
            lis.SetListItemCheckedFromDelimitedList("Beta.dts", True)
            Assert.Equal("Beta.dts", lis.GetDelimitedListFromCheckedItems())
            Assert.Same(oConn, lis.CheckedItems(0).Tag)

            ' Lowercase alpha still matches Alpha.dts and AlphaBeta.dts, so the filter ignores
            ' case and Beta.dts is hidden; the name sits in the second column.
            lis.SearchColumnValue = "alpha"
            lis.ApplyFilter()
            Assert.Equal({"Alpha.dts", "AlphaBeta.dts"}, lv.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
            ' Checks the rows shown; Beta.dts was checked earlier, is now hidden, and is expected
            ' to be missing from the checked list.
            lis.AllItemsChecked = True
            Assert.Equal("Alpha.dts;AlphaBeta.dts", lis.GetDelimitedListFromCheckedItems())

            lis.SearchColumnValue = ""
            lis.ApplyFilter()
            ' Beta.dts is checked again, and the two rows checked under the filter kept their
            ' checks, so all three are checked and listed in the list box.
            lis.SetListItemCheckedFromDelimitedList("Beta.dts", True)
            Assert.Equal(3, lv.CheckedItems.Count)
            Assert.Equal(3, Find(Of ListBox)(lis).Items.Count)
            ' Unchecking all must clear both the control's CheckedItems and the list view's
            ' checks.
            lis.AllItemsChecked = False
            Assert.Equal(0, lis.CheckedItems.Count)
            Assert.Equal(0, lv.CheckedItems.Count)
        End Using
    End Sub

    ''' <summary>
    ''' The up-down boxes limit the shown rows to an inclusive, 1-based range of SearchItems.
    ''' </summary>
    <Fact>
    Public Sub ListItemSearchShowsOnlyTheChosenRangeAndUncheckingRemovesFromTheSelection()
        Dim lis As New ListItemSearch
        Using f As Form = Host(lis)
            For i As Integer = 1 To 5
                lis.SearchItems.Add(New ListItem("p" & i, i))
            Next
            ' The first two NumericUpDown children set the start and end: 2 to 4 shows p2, p3 and
            ' p4.
            Dim oUpDowns = lis.Controls.OfType(Of NumericUpDown)().ToList()
            oUpDowns(0).Value = 2
            oUpDowns(1).Value = 4
            Dim lv As ListView = Find(Of ListView)(lis)
            Assert.Equal({"p2", "p3", "p4"}, lv.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))

            ' Checking a row adds its name to the list box; unchecking it removes the name and
            ' empties CheckedItems.
            lv.Items(0).Checked = True
            Dim lst As ListBox = Find(Of ListBox)(lis)
            Assert.Equal({"p2"}, lst.Items.Cast(Of String))
            lv.Items(0).Checked = False
            Assert.Empty(lst.Items)
            Assert.Equal(0, lis.CheckedItems.Count)

            ' The list shrinks below the range end: the rows stop at the last item and checks return.
            lv.Items(0).Checked = True
            ' p5 is removed before p4: index 4 goes first, so index 3 still points at p4, whereas
            ' the other order would ask for index 4 of a four-item list.
            lis.SearchItems.RemoveAt(4)
            lis.SearchItems.RemoveAt(3)
            lis.RefreshListItems(False, Nothing, Nothing, Nothing, True)
            Assert.Equal({"p2", "p3"}, lv.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
            Assert.True(lv.Items(0).Checked)
        End Using
    End Sub

    ''' <summary>
    ''' Checking Show jobs grows the list view from 2 to 6 columns and raises RequestJobDetail once
    ''' with a DataTable for the host; unchecking brings it back to 2.
    ''' </summary>
    <Fact>
    Public Sub ListItemSearchJobDetailBoxAddsTheJobColumnsAndAsksTheHostForJobs()
        Dim lis As New ListItemSearch
        Using f As Form = Host(lis)
            Dim iRequests As Integer = 0
            AddHandler lis.RequestJobDetail, Sub(dt As DataTable) iRequests += 1
            Dim lv As ListView = Find(Of ListView)(lis)
            Dim chkJobs As CheckBox = Find(Of CheckBox)(lis, "Show jobs")
            chkJobs.Checked = True
            Assert.Equal(6, lv.Columns.Count)
            Assert.Equal(1, iRequests)
            chkJobs.Checked = False
            Assert.Equal(2, lv.Columns.Count)
        End Using
    End Sub

    ''' <summary>
    ''' Three pages named page0 to page2; only the last one offers Finish.
    ''' </summary>
    Private Shared Function ThreePageWizard() As Wizard
        Dim wiz As New Wizard
        For i As Integer = 0 To 2
            wiz.WizardPanels.Add(New WizardPanel With {.Name = "page" & i})
        Next
        wiz.WizardPanels(2).HasFinishButton = True
        Return wiz
    End Function

    <Fact>
    Public Sub WizardMovesBetweenPagesAndACancelledMoveStays()
        Dim wiz As Wizard = ThreePageWizard()
        Using f As Form = Host(wiz)
            Dim sMoves As String = ""
            Dim bRefuse As Boolean = False
            ' Cancel is ByRef, so setting it True keeps the current page. Every attempted move is
            ' logged as from>to, refused ones included.
            AddHandler wiz.BeforeSwitchPages, Sub(ByVal sender As WizardPanel, ByVal id As WizardPanel, ByRef Cancel As Boolean, ByRef e As Integer)
                                                  sMoves &= sender.Name & ">" & id.Name & " "
                                                  Cancel = bRefuse
                                              End Sub
            ' Buttons are found by their captions, which are read from page 0's settings.
            Dim btnNext As Button = Find(Of Button)(wiz, wiz.WizardPanels(0).NextButtonText)
            Dim btnBack As Button = Find(Of Button)(wiz, wiz.WizardPanels(0).PreviousButtonText)
            Dim btnFinish As Button = Find(Of Button)(wiz, wiz.WizardPanels(0).FinishButtonText)
            ' On the first page, Back and Finish start disabled.
            Assert.False(btnBack.Enabled)
            Assert.False(btnFinish.Enabled)

            btnNext.PerformClick()
            btnNext.PerformClick()
            Assert.Equal(2, wiz.SelectedPanelIndex)
            Assert.True(wiz.WizardPanels(2).Visible)
            Assert.False(wiz.WizardPanels(0).Visible)
            ' On the last page Finish is enabled, because page 2 has HasFinishButton, and Next is
            ' disabled.
            Assert.True(btnFinish.Enabled)
            Assert.False(btnNext.Enabled)

            ' The refused move is still logged as page2>page1, but the index stays at 2.
            bRefuse = True
            btnBack.PerformClick()
            Assert.Equal(2, wiz.SelectedPanelIndex)
            Assert.Equal("page0>page1 page1>page2 page2>page1 ", sMoves)

            ' Turning off HasPreviousButton on the page being shown disables Back at once, without
            ' a page change.
            wiz.WizardPanels(2).HasPreviousButton = False
            Assert.False(btnBack.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' Jumps straight to page 2, where Finish is enabled; each button raises its own event, in
    ''' click order.
    ''' </summary>
    <Fact>
    Public Sub WizardCancelAndFinishButtonsRaiseTheirEvents()
        Dim wiz As Wizard = ThreePageWizard()
        Using f As Form = Host(wiz)
            Dim sClicks As String = ""
            AddHandler wiz.CancelClick, Sub() sClicks &= "cancel "
            AddHandler wiz.FinishClick, Sub() sClicks &= "finish "
            wiz.SelectedPanelIndex = 2
            Find(Of Button)(wiz, wiz.WizardPanels(2).CancelButtonText).PerformClick()
            Find(Of Button)(wiz, wiz.WizardPanels(2).FinishButtonText).PerformClick()
            Assert.Equal("cancel finish ", sClicks)
        End Using
    End Sub

    <Fact>
    Public Sub MultiColumnComboBoxLoadsATableAndSelectsByColumnValue()
        Dim dt As New DataTable
        dt.Columns.Add("Code")
        dt.Columns.Add("Country")
        dt.Rows.Add("IT", "Italy")
        dt.Rows.Add("FR", "France")
        ' Two columns; SourceDataString names Country first, so column 1 holds the country and
        ' column 2 the code.
        Dim cbo As New MultiColumnComboBox With {.ColumnNum = 2}
        cbo.SourceDataString = New String() {"Country", "Code"}
        cbo.SourceDataTable = dt
        Using f As Form = Host(cbo)
            Assert.Equal(2, cbo.Items.Count)
            ' Column 2 is the code, and fr matches FR, so matching ignores case unless the third
            ' argument is True. Column 3 does not exist and fails. SelectedValue reads column 1.
            Assert.True(cbo.ItemSelect(2, "fr"))
            Assert.Equal("France", cbo.SelectedValue)
            Assert.False(cbo.ItemSelect(2, "fr", True))
            Assert.False(cbo.ItemSelect(3, "IT"))
            ' Setting SelectedValue to a code selects the Italy row, whose colonna1 is expected to
            ' be Italy.
            cbo.SelectedValue = "IT"
            Assert.Equal("Italy", cbo.SelectedItem.colonna1)
            ' Column 0 with empty text returns True and leaves nothing selected.
            Assert.True(cbo.ItemSelect(0, ""))
            Assert.Null(cbo.SelectedValue)
            cbo.SelectedItem = CType(cbo.Items(1), MultiColumnComboBoxItem)
            Assert.Equal("France", cbo.SelectedValue)

            ' The bound control round-trips through its designer string.
            Dim oConverter As System.ComponentModel.TypeConverter = System.ComponentModel.TypeDescriptor.GetConverter(cbo.BindedControl)
            ' ConvertToString followed by ConvertFromString must give back the control name, the
            ' text and the Clear flag; Clear is compared as the string True.
            Dim oBound As MultiColumnComboBox.ControlloAssociato = CType(oConverter.ConvertFromString(oConverter.ConvertToString(New MultiColumnComboBox.ControlloAssociato("txtName", "abc", True))), MultiColumnComboBox.ControlloAssociato)
            Assert.Equal({"txtName", "abc", "True"}, {oBound.Control, oBound.Text, CStr(oBound.Clear)})
        End Using
    End Sub

    ''' <summary>
    ''' Subclass that reaches the protected OnKeyUp, so a test can set the text and then raise the
    ''' key-up that typing would.
    ''' </summary>
    Private Class TypingCombo
        Inherits MultiColumnComboBox
        Public Sub TypeKey(ByVal sText As String, ByVal oKey As Keys)
            Me.Text = sText
            Me.OnKeyUp(New KeyEventArgs(oKey))
        End Sub
    End Class

    <Fact>
    Public Sub MultiColumnComboBoxCompletesTypedTextAndEnterSelectsTheRow()
        Dim cbo As New TypingCombo
        cbo.Items.Add(New MultiColumnComboBoxItem("Milan", "MI", "", ""))
        cbo.Items.Add(New MultiColumnComboBoxItem("Rome", "RM", "", ""))
        Using f As Form = Host(cbo)
            ' Typing ro completes to Rome, and the caret stays after the two typed characters; the
            ' case of the result is not checked.
            cbo.TypeKey("ro", Keys.O)
            Assert.Equal("rome", cbo.Text, ignoreCase:=True)
            Assert.Equal(2, cbo.SelectionStart)
            ' Return selects the row whose text matches.
            cbo.TypeKey("rome", Keys.Return)
            Assert.Equal("Rome", cbo.SelectedValue)
            ' Text that matches no item clears the selection.
            cbo.TypeKey("rx", Keys.X)
            Assert.Null(cbo.SelectedItem)
        End Using
    End Sub

    ''' <summary>
    ''' A level is refused until a location is set: before that, the level reads Invalid.
    ''' </summary>
    <Fact>
    Public Sub PackageProtectionLevelOffersLevelsByLocationAndAsksForAPassword()
        Dim ppl As New PackageProtectionLevel
        Using f As Form = Host(ppl)
            ppl.ProtectionLevel = WrapperGlobalDef.enumProtectionLevel.WorstAntivirusScan
            Assert.Equal(WrapperGlobalDef.enumProtectionLevel.Invalid, ppl.ProtectionLevel)
            ppl.PackageLocation = WrapperGlobalDef.enumConnectionLocationType.LocalMachine
            ppl.ProtectionLevel = WrapperGlobalDef.enumProtectionLevel.WorstAntivirusScan
            Assert.Equal(WrapperGlobalDef.enumProtectionLevel.WorstAntivirusScan, ppl.ProtectionLevel)
            ' This level needs no password: the panel stays hidden and validation passes.
            Assert.False(ppl.PasswordPanelVisible)
            Assert.True(ppl.ValidatePassword())

            ppl.ProtectionLevel = WrapperGlobalDef.enumProtectionLevel.MaximumPassive
            Assert.True(ppl.PasswordPanelVisible)
        End Using
    End Sub

    ''' <summary>
    ''' Empty, unrepeated and mismatched passwords are refused with one message each; equal
    ''' non-empty passwords pass with none.
    ''' </summary>
    <Theory>
    <InlineData("", "", False)>
    <InlineData("abc", "", False)>
    <InlineData("abc", "abd", False)>
    <InlineData("abc", "abc", True)>
    Public Sub ValidatePasswordRefusesEmptyUnrepeatedOrMismatchedPasswords(ByVal sPass1 As String, ByVal sPass2 As String, ByVal bValid As Boolean)
        Dim ppl As New PackageProtectionLevel
        Using f As Form = Host(ppl)
            ppl.ProtectionLevel = WrapperGlobalDef.enumProtectionLevel.HighWithThreatlistExceptions
            ' Ordered by Left, so the first box gets sPass1 and the second gets sPass2.
            Dim boxes = ppl.Controls.OfType(Of TextBox)().OrderBy(Function(t) t.Left).ToList()
            boxes(0).Text = sPass1
            boxes(1).Text = sPass2
            Dim bResult As Boolean
            Dim iMessages As Integer = MessageBoxesShown(Sub() bResult = ppl.ValidatePassword())
            Assert.Equal(bValid, bResult)
            Assert.Equal(If(bValid, 0, 1), iMessages)
        End Using
    End Sub

    ''' <summary>
    ''' Alert codes go in and out as a delimited string in list order; a known code shows its
    ''' description, and an unknown one shows Unknown.
    ''' </summary>
    <Fact>
    Public Sub SSISAlertListRoundTripsItsCodesAndRefusesADuplicate()
        Dim al As New SSISAlertList
        Using f As Form = Host(al)
            al.AlertList(";") = "12288;777"
            Assert.Equal("12288;777", al.AlertList(";"))
            Dim lv As ListView = Find(Of ListView)(al)
            Assert.Equal("Package started", lv.Items(0).SubItems(1).Text)
            Assert.Equal("Unknown", lv.Items(1).SubItems(1).Text)

            Dim cbo As ImageCombo = Find(Of ImageCombo)(al)
            Dim btnAdd As Button = Find(Of Button)(al, "cmdAdd")
            ' 555, a typed code that is not in the combo, is added without a message.
            cbo.Text = "555"
            Assert.Equal(0, MessageBoxesShown(Sub() btnAdd.PerformClick()))
            ' 12291 is picked by its exact combo text. The first add passes silently; the second
            ' is a duplicate, raises one message and adds nothing, so 12291 appears once.
            cbo.SelectedIndex = cbo.FindStringExact("12291:Package failed")
            Assert.Equal(0, MessageBoxesShown(Sub() btnAdd.PerformClick()))
            Assert.Equal(1, MessageBoxesShown(Sub() btnAdd.PerformClick()))
            Assert.Equal("12288,777,555,12291", al.AlertList(","))

            ' Row 1 is 777; removing it leaves the other three in order.
            lv.Items(1).Selected = True
            Find(Of Button)(al, "cmdRemove").PerformClick()
            Assert.Equal("12288;555;12291", al.AlertList(";"))
        End Using
    End Sub
End Class
