' Fills a multi-column combo box from a DataTable, selects rows by value, and handles keyboard and
' mouse input. Setting SourceDataTable maps the configured column names to positions in
' _columnIndexes, then appends one MultiColumnComboBoxItem per row. SelectedItem, SelectedValue
' and ItemSelect all select through SelectedIndex, and OnSelectedIndexChanged keeps _currentItem
' in step, passing the event on only while _raiseSelectedIndexChanged is True. OnKeyPress and
' OnKeyDown decide which keys are accepted, OnKeyUp completes the text against the list and resets
' _isTyping, and OnLeave commits the text to an exact match. Mouse handlers track _isMouseInside
' and redraw the flat border highlight.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.ComponentModel.Design.Serialization

Imports System.Drawing.Drawing2D
Imports ZENMEFEN.Common

Partial Public Class MultiColumnComboBox
  Inherits ComboBox

#Region "Designer Events - FINE"
  ''' <summary>
  ''' DataTable da usare come sorgente nella Combobox
  ''' </summary>
  <Description("DataTable used as source in the Combobox")> _
  Property SourceDataTable() As DataTable
    Get
      Return _sourceTable
    End Get
    Set(ByVal value As DataTable)
      ' The table is stored before anything is checked, so assigning Nothing clears the source but
      ' leaves the existing items in the list.
      _sourceTable = value
      If Not value Is Nothing Then
        Dim i As Integer = 0
        Dim indColumnIndex As Integer = 0

        'Seleziona le colonne da usare
        If Not (_sourceColumnNames Is Nothing OrElse _sourceColumnNames.Length <= 0) Then
          ' indColumnIndex advances only for names the table contains, so missing names are
          ' skipped and later names move up. With names {"A","X","C"}, X absent and table columns
          ' A,B,C, this gives _columnIndexes(0)=0 and _columnIndexes(1)=2.
          For Each Colonna As String In _sourceColumnNames
            'Trova la colonna selezionata nell'elenco delle colonne della DataTable
            If _sourceTable.Columns.Contains(Colonna) Then

              Dim indColumn As DataColumn
              i = 0

              ' The position is found by a linear scan that counts columns until the name compares
              ' equal.
              For Each indColumn In _sourceTable.Columns
                If indColumn.ColumnName = Colonna Then
                  ' Salva l'indice della colonna in un Array
                  'che definisce la sequenza delle colonne della ComboBox
                  _columnIndexes(indColumnIndex) = i
                End If
                i = i + 1
              Next

              indColumnIndex = indColumnIndex + 1
            End If

          Next
        Else
          ' With no column names configured, the first four table columns are used in order. The
          ' table then needs at least _columnCount columns for the row reads below.
          _columnIndexes(0) = 0
          _columnIndexes(1) = 1
          _columnIndexes(2) = 2
          _columnIndexes(3) = 3
        End If
      End If

      ' Inizializza le righe della ComboBox
      ' a seconda delle colonne selezionate
      If Not value Is Nothing Then
        Dim Riga As DataRow
        For Each Riga In value.Rows
          ' _columnCount decides how many columns each item fills, and the rest get "". A
          ' value outside 1 to 4 adds no rows. Rows are appended to the items already present.
          Select Case _columnCount
            Case 1
              Items.Add(New MultiColumnComboBoxItem(GetDisplayText(Riga(_columnIndexes(0))), "", "", ""))
            Case 2
              Items.Add(New MultiColumnComboBoxItem(GetDisplayText(Riga(_columnIndexes(0))), GetDisplayText(Riga(_columnIndexes(1))), "", ""))
            Case 3
              Items.Add(New MultiColumnComboBoxItem(GetDisplayText(Riga(_columnIndexes(0))), GetDisplayText(Riga(_columnIndexes(1))), GetDisplayText(Riga(_columnIndexes(2))), ""))
            Case 4
              Items.Add(New MultiColumnComboBoxItem(GetDisplayText(Riga(_columnIndexes(0))), GetDisplayText(Riga(_columnIndexes(1))), GetDisplayText(Riga(_columnIndexes(2))), GetDisplayText(Riga(_columnIndexes(3)))))
          End Select
        Next
      End If
    End Set
  End Property
  ''' <summary>
  ''' This is the Selected Item in the combobox
  ''' </summary>
  <Description("This is the Selected Item in the combobox")> _
  Public Shadows Property SelectedItem() As MultiColumnComboBoxItem
    Get
      Return MyBase.SelectedItem
    End Get
    Set(ByVal Value As MultiColumnComboBoxItem)
      ' The base selection and _currentItem are both written here. OnSelectedIndexChanged also
      ' sets _currentItem whenever the index actually changes.
      MyBase.SelectedItem = Value
      _currentItem = Value
    End Set
  End Property
  ''' <summary>
  ''' This is the Selected Value in the combobox 
  ''' </summary>
  <Description("This is the Selected Value in the combobox")> _
  Public Shadows Property SelectedValue() As String
    Get
      ' The value is always the first column of the selected item, or Nothing when nothing is
      ' selected.
      If Me.SelectedItem Is Nothing Then Return Nothing
      Return Me.SelectedItem.colonna1

    End Get
    Set(ByVal Value As String)
      ' The search checks all four columns and selects the first item that matches in any of them.
      ' If no item matches, the current selection is left unchanged. For example, setting "Rome"
      ' on the item ("10","Rome","","") selects it, but the getter then returns "10".
      Dim iIndex As Integer = 0
      For Each indItem As MultiColumnComboBoxItem In Me.Items
        If indItem.colonna1 = Value OrElse indItem.colonna3 = Value OrElse indItem.colonna2 = Value OrElse indItem.colonna4 = Value Then
          Me.SelectedIndex = iIndex
          Exit For
        End If

        iIndex += 1
      Next
    End Set
  End Property
#End Region
#Region "Metodi usati esternamente alla classe"
  ''' <summary>
  ''' Seleziona una riga nella ComboBox
  ''' </summary>
  Public Function ItemSelect(ByVal colNumber As Integer, ByVal value As String, Optional ByVal CaseSensitive As Boolean = False, Optional ByVal RaiseSelectedIndexChanged As Boolean = False) As Boolean
    ' Column 0 clears the selection. The flag set around the assignment lets the caller suppress
    ' SelectedIndexChanged, and it is put back to True afterwards.
    If colNumber = 0 Then
      ' Con la colonna 0 annulla la selezione della riga
      _raiseSelectedIndexChanged = RaiseSelectedIndexChanged
      Me.SelectedIndex = -1
      _raiseSelectedIndexChanged = True
      Return True
    ElseIf colNumber <= _columnCount Then
      Dim i As Integer
      Dim sItemValue As Object
      ' Ricerca il Valore richiesto all'interno della ComboBox
      For i = 0 To Me.Items.Count - 1
        ' Colonna1
        Select Case colNumber
          Case 1
            sItemValue = CType(Me.Items(i), MultiColumnComboBoxItem).colonna1
            ' Colonna2
          Case 2
            sItemValue = CType(Me.Items(i), MultiColumnComboBoxItem).colonna2
            ' Colonna3
          Case 3
            sItemValue = CType(Me.Items(i), MultiColumnComboBoxItem).colonna3
            ' Colonna4
          Case 4
            sItemValue = CType(Me.Items(i), MultiColumnComboBoxItem).colonna4
        End Select
        ' if must compare in case insensitive way hits comparison use upper
        If Not CaseSensitive Then
          ' A case-insensitive match uppercases both sides. The value is uppercased again on each
          ' pass, which gives the same result every time.
          sItemValue = UCase(sItemValue)
          value = UCase(value)
        End If
        'Controlla se la riga è quella cercata
        If sItemValue = value Then
          ' Seleziona la riga; l'evento SelectedIndexChanged è generato solo se richiesto
          _raiseSelectedIndexChanged = RaiseSelectedIndexChanged
          ' The first matching item wins, and the search stops there.
          Me.SelectedIndex = i
          _raiseSelectedIndexChanged = True
          Return True
        End If
      Next
      ' This returns False when no item matches, and column numbers above _columnCount also
      ' give False.
      Return False
    End If
    ' A negative colNumber also ends here with False.
    Return False
  End Function
#End Region
#Region "Operazioni non visibili"
  ''' <summary>
  ''' A DBNull becomes an empty string, and any other value goes through VB's implicit conversion to
  ''' String.
  ''' </summary>
  Private Function GetDisplayText(ByVal value As Object) As String
    If IsDBNull(value) Then
      Return ""
    End If
    Return value
  End Function
  ''' <summary>
  ''' The method draws only when BorderStyle is FlatXP. GetControlBorders fills l, t, w and H by
  ''' reference.
  ''' </summary>
  Private Sub DrawFlatBorder(ByRef Grf As System.Drawing.Graphics _
      , ByVal bRemoveHighlight As Boolean)
    Dim l, t, w, H As Integer

    If BorderStyle = TipiBordi.FlatXP Then
      GetControlBorders(l, t, w, H)

      If Not bRemoveHighlight Then
        If SimpleHighlight Then
          ' SimpleHighlight draws on its own Graphics from CreateGraphics rather than on Grf, then
          ' exits early, so _drawBorder is not set on this path.
          Dim XGraph As Graphics = Me.CreateGraphics()
          Dim Bruxo As New SolidBrush(HiglightColor)
          ' X1 moves the fill left by the difference between the scroll bar width and w. For
          ' example, with a scroll bar width of 17 and w of 17, X1 is 0, so the fill starts at l
          ' and is 18 pixels wide.
          Dim X1 As Integer = SystemInformation.VerticalScrollBarWidth - w
          XGraph.FillRectangle(Bruxo, New Rectangle(l - X1, t - 1, SystemInformation.VerticalScrollBarWidth + 1, H + 2))
          Dim KOlorX As New Pen(HighlightBorderColor)
          XGraph.DrawRectangle(KOlorX, l - X1 - 1, t - 2, SystemInformation.VerticalScrollBarWidth + 2, H + 4)
          Bruxo.Dispose()
          KOlorX.Dispose()
          CheckOfGraphics(XGraph, False)
          XGraph.Dispose()
          Exit Sub
        End If
        If GradientHighLight Then
          Dim Bruxo As New SolidBrush(GradientEndingColor)
          Dim X1 As Integer = SystemInformation.VerticalScrollBarWidth - w
          Grf.FillRectangle(Bruxo, New Rectangle(l - X1, t - 1, SystemInformation.VerticalScrollBarWidth + 1, H + 2))
          Bruxo.Dispose()
        End If
      Else
        ' Removing the highlight repaints the whole border area, plus one pixel on each side, in
        ' GradientUpBorderColor.
        Dim Bruxo As New SolidBrush(GradientUpBorderColor)
        Grf.FillRectangle(Bruxo, l - 1, t - 1, w + 2, H + 2)
        Bruxo.Dispose()
      End If
      If PrimaGrafica Then CheckOfGraphics(Grf, False)
      _drawBorder = True
    End If
  End Sub
#End Region
#Region "Override degli eventi"
  Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
    Debug.WriteLine(ResourceLookup.StringTable.ReadEntry254() & Me.Text)
    Dim sText As String
    Dim iFound, iLength, iStart As Integer
    Dim sNewText As String
    Dim lSeparator As Long
    Dim sPlainText As String
    ' In DropDown style, any key is passed through. Backspace with all the text selected clears
    ' the selection, and Enter is marked handled.
    If DropDownStyle = CustomDropDownStyle.DropDown Then
      _isTyping = True
      If Asc(e.KeyChar) = 8 Then
        If Me.Text = Me.SelectedText Then Me.SelectedIndex = -1
      End If
      If Asc(e.KeyChar) = 13 Then e.Handled = True
    Else
      If Asc(e.KeyChar) = 8 Then
        If Me.Text = Me.SelectedText Then
          _isTyping = True
          Me.SelectedIndex = -1
          Exit Sub
        End If
      End If
      ' In other styles, this works out the text the key would produce: selected text is replaced
      ' by the key, otherwise the key is inserted at the caret.
      If Me.SelectionLength > 0 Then
        iStart = Me.SelectionStart
        iLength = Me.SelectionLength
        sText = Me.Text.ToString
        ' If the separator string is present, sPlainText drops the single character at its
        ' position before the comparison below.
        lSeparator = InStr(Me.Text, ResourceLookup.StringTable.ReadEntry251(), CompareMethod.Binary)
        If lSeparator > 0 Then
          sPlainText = Strings.Left(Me.Text, CInt(lSeparator - 1)) & Strings.Right(Me.Text, CInt(Len(Me.Text) - lSeparator))
        Else
          sPlainText = Me.Text
        End If
        If UCase(sPlainText) = UCase(Me.SelectedText.ToString) Then sText = Me.Text
        sText = sText.Remove(iStart, iLength)
        sText = sText.Insert(iStart, e.KeyChar.ToString)
        sNewText = sText
      Else
        iStart = Me.SelectionStart
        sNewText = Me.Text.Insert(iStart, e.KeyChar.ToString)
      End If
      ' FindString is a prefix search. A key that leaves no item starting with the new text is
      ' rejected. For example, with items "Rome" and "Riga", typing "x" after "R" gives "Rx",
      ' which matches nothing, so the key is dropped.
      iFound = Me.FindString(sNewText)
      If iFound >= 0 Then
        _isTyping = True
      Else
        e.Handled = True
      End If
    End If
    MyBase.OnKeyPress(e)
  End Sub
  Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
    Debug.WriteLine(ResourceLookup.StringTable.ReadEntry253() & Me.Text)
    ' In DropDownList style, Delete is allowed only when all the text is selected, and then it
    ' clears the selection.
    If DropDownStyle = CustomDropDownStyle.DropDownList AndAlso e.KeyCode = Keys.Delete Then
      If Not (Me.Text = Me.SelectedText) Then
        e.Handled = True
      Else
        Me.SelectedIndex = -1
      End If
    End If
    If DropDownStyle = CustomDropDownStyle.DropDown AndAlso e.KeyCode = Keys.Delete Then
      If Me.Text = Me.SelectedText Then Me.SelectedIndex = -1
    End If
    MyBase.OnKeyDown(e)
  End Sub
  Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
    Debug.WriteLine(ResourceLookup.StringTable.ReadEntry252() & Me.Text)
    Dim iIndex As Integer
    Dim oItem As Object
    Dim sRest, sItemText, sTyped As String
    If AutoComplete Then
      Select Case e.KeyCode
        Case Keys.End, Keys.Home, Keys.Left, Keys.Up, Keys.Right, Keys.Down, Keys.Delete
          ' Navigation keys exit before completion runs, so _isTyping is not reset on this path.
          Exit Sub
      End Select
      sTyped = Me.Text
      If Not (e.KeyCode = Keys.Back) Then
        iIndex = Me.FindString(sTyped)
      Else
        ' Backspace uses an exact match so that the suggestion the user just deleted is not
        ' completed again.
        iIndex = Me.FindStringExact(sTyped)
      End If
      If iIndex >= 0 AndAlso Me.Text <> "" Then
        oItem = Me.Items(iIndex)
        sItemText = Me.GetItemText(oItem)
        ' The untyped remainder of the matching item is appended and selected, so the next
        ' keystroke replaces it. For example, typing "Ro" against "Rome" gives the text "Rome"
        ' with SelectionStart 2 and SelectionLength 2.
        sRest = sItemText.Substring(sTyped.Length)
        Me.Text = sTyped & sRest
        Me.SelectionStart = sTyped.Length
        Me.SelectionLength = sRest.Length
        ' Enter commits the completed text by selecting its exact match.
        If e.KeyCode = Keys.Return Then
          iIndex = Me.FindStringExact(Me.Text)
          Me.SelectedIndex = iIndex
          Debug.WriteLine(ResourceLookup.StringTable.ReadEntry75())
          e.Handled = True
        End If
      Else
        ' When the text is empty or matches nothing, the selection is cleared at both this level
        ' and the base level.
        Me.SelectedIndex = -1
        MyBase.SelectedItem = Nothing
      End If
    End If
    _isTyping = False
  End Sub
  Protected Overrides Sub OnLeave(ByVal e As EventArgs)
    Dim sText As String = Me.Text.ToString
    Dim iIndex As Integer
    Dim lSeparator As Long = InStr(Me.Text, ResourceLookup.StringTable.ReadEntry251(), CompareMethod.Binary)
    Dim sPlainText As String
    If lSeparator > 0 Then
      sPlainText = Strings.Left(Me.Text, CInt(lSeparator - 1)) & Strings.Right(Me.Text, CInt(Len(Me.Text) - lSeparator))
    Else
      sPlainText = Me.Text
    End If
    If UCase(sPlainText) = UCase(Me.SelectedText.ToString) Then sText = Me.Text
    ' On leaving, the text must match an item exactly, or the index becomes -1 and the base item
    ' is cleared.
    iIndex = Me.FindStringExact(sText)
    Me.SelectedIndex = iIndex
    If iIndex = -1 Then MyBase.SelectedItem = Nothing
    MyBase.OnLeave(e)
  End Sub
  Protected Overrides Sub OnCreateControl()
    ' Owner-draw fixed mode hands item painting to the class's drawing code. The border colour
    ' starts as the background colour.
    Me.Text = ResourceLookup.StringTable.ReadEntry250()
    Me.DrawMode = DrawMode.OwnerDrawFixed
    _borderColor = Me.BackColor
    MyBase.OnCreateControl()
  End Sub
  Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
    MyBase.OnHandleCreated(e)
    If Me.DesignMode Then
      ' In the designer, the control's name is added as an item so that something is visible.
      Me.Items.Add(Me.Name)
      Me.Parent.Invalidate()
    End If
  End Sub
  Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
    MyBase.OnFontChanged(e)
    Try
      ' The new font's handle goes straight through the control's own WndProc so the native
      ' control picks it up. A Win32Exception is only logged.
      Me.WndProc(Message.Create(Me.Handle, 48, Me.Font.ToHfont(), IntPtr.Zero))
    Catch ex As Win32Exception
      Debug.WriteLine(ResourceLookup.StringTable.ReadEntry249())
    End Try
  End Sub
  Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
    MyBase.OnMouseEnter(e)
    ' The border highlight is drawn only when the control is not focused.
    If HighlightBorderOnMouseEvents AndAlso Not Me.Focused Then
      _borderColor = HighlightBorderColor
      Dim XGraph As Graphics = Graphics.FromHwnd(Me.Handle)
      DrawDropDownButton(XGraph, Me.ClientRectangle)
      DrawFlatBorder(XGraph, False)
      XGraph.Dispose()
    End If
    _isMouseInside = True
    ' When fast-mouse handling is on, the timer restarts on each entry with the configured
    ' interval.
    If ManagingFastMouseMoving Then myTimer.Interval = ManagingFastMouseMovingInterval : myTimer.Start()
  End Sub
  Protected Overrides Sub OnMouseHover(ByVal e As EventArgs)
    MyBase.OnMouseHover(e)
    _isMouseInside = True
  End Sub
  Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
    ' _currentItem is read from Items at the new index, or set to Nothing when the selection is
    ' cleared.
    If Not (Me.SelectedIndex = -1) Then
      _currentItem = CType(Me.Items(Me.SelectedIndex), MultiColumnComboBoxItem)
    Else
      _currentItem = Nothing
    End If
    ' _currentItem follows every index change, but SelectedIndexChanged handlers only hear of it
    ' while _raiseSelectedIndexChanged is True.
    If _raiseSelectedIndexChanged Then MyBase.OnSelectedIndexChanged(e)
  End Sub
  Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
    MyBase.OnMouseLeave(e)
    Dim XGraph As Graphics
    ' While the control has focus, the highlight stays and _isMouseInside is left True.
    If Not Me.Focused Then
      If HighlightBorderOnMouseEvents AndAlso Me.Enabled Then
        XGraph = Graphics.FromHwnd(Me.Handle)
        DrawDropDownButton(XGraph, Me.ClientRectangle)
        DrawFlatBorder(XGraph, True)
        XGraph.Dispose()
      End If
      _isMouseInside = False
    End If
  End Sub
  Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
    MyBase.OnMouseMove(e)
    ' Any mouse move over the control marks the pointer as inside, even if the enter event was
    ' missed.
    _isMouseInside = True
  End Sub
#End Region
End Class
