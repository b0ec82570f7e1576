' Extends the standard ComboBox with up to four drop-down columns, custom colors for the border,
' arrow box, disabled state and drop-down list, a text casing option and a DataTable loading mode,
' all exposed as designer properties. Most appearance setters store the value and call Invalidate
' so the control repaints, while setters that change which options apply call
' TypeDescriptor.Refresh so the property grid rereads the component. Call order matters in two
' places. ColumnNum must be set before ColumnWidth, because the width text is split according to
' the current column count and may widen DropDownWidth. The source DataTable must be assigned
' before SourceDataString, so the names can be mapped to column positions.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing
Imports System.Windows.Forms


<Designer(GetType(MultiColumnComboBox.MultiColumnComboBoxDesigner))> _
Partial Public Class MultiColumnComboBox
    Inherits System.Windows.Forms.ComboBox

#Region " Variabili "

    Private _isTyping As Boolean = False
    ''' <summary>
    ''' Per-column widths kept as text. They are filled only by the ColumnWidth setter, so they stay
    ''' Nothing until that setter runs, and _columnWidthsRest is scratch space used while splitting.
    ''' </summary>
    Private _columnWidthsRest As String
    Private _columnWidth1 As String
    Private _columnWidth2 As String
    Private _columnWidth3 As String
    Private _columnWidth4 As String
    Private _borderColor As Color
    ''' <summary>
    ''' Declared WithEvents, and the constructor also attaches myTimer_Tick to Tick explicitly.
    ''' Dispose stops the timer if it is running.
    ''' </summary>
    Private WithEvents myTimer As New System.Windows.Forms.Timer
    Private _fastMoveTickCount As Integer = 12
    Private _dropDownOpened As Boolean = False
    Private _customBackColor As Color = Color.Empty
    Private _hoverBackColor As Color
    Private _hoverForeColor As Color
    Private _selectionBackColor As Color = SystemColors.Highlight
    Private _controlBackColor As Color = SystemColors.Control
    Private _textForeColor As Color = Color.Black
    Private _textBackColor As Color = Color.Black
    Private _drawBorder As Boolean = True
    ''' <summary>
    ''' A VB array declared with upper bound 4 has five slots (0 to 4). SourceDataString fills them
    ''' with DataTable column positions in the order the names were given.
    ''' </summary>
    Private _columnIndexes(4) As Integer
    Private _isMouseInside As Boolean = False
    Private _raiseSelectedIndexChanged As Boolean = True
    ''' <summary>
    ''' Window style bits ORed into CreateParams to make the native combo force upper or lower case.
    ''' They take effect only when the handle is created.
    ''' </summary>
    Const UpperCaseStyle As Integer = 8192
    Const LowerCaseStyle As Integer = 16384
    ''' <summary>
    ''' Refers to this same instance, so WithEvents handlers declared on mComboBox receive the
    ''' control's own events.
    ''' </summary>
    Private WithEvents mComboBox As System.Windows.Forms.ComboBox
    Private _columnCount As Integer = 1
    ''' <summary>
    ''' Field initializers run after the base constructor, so this captures the default ComboBox
    ''' width at construction as a single-column width text. It is not split until the ColumnWidth
    ''' setter is called.
    ''' </summary>
    Private _columnWidthsText As String = CStr(Me.Width)

    Private _arrowColor As Color = Color.Black
    Private _arrowBoxColor As Color = SystemColors.Control
    Private _disabledArrowBoxColor As Color = SystemColors.Control
    Private _disabledArrowColor As Color = Color.LightGray
    Private _normalBorderColor As Color = Color.Black

    Private _disabledBackColor As Color = SystemColors.Control
    Private _disabledForeColor As Color = SystemColors.GrayText
    Private _disabledBorderColor As Color = SystemColors.InactiveBorder

    Private _dropDownForeColor As Color = Color.Black
    ''' <summary>
    ''' These drop-down defaults match the values the BorderStyle setter restores when FlatXP is
    ''' chosen.
    ''' </summary>
    Private _dropDownBackColor As Color = Color.FromArgb(193, 210, 238)
    Private _dropDownArrowBackColor As Color = Color.FromArgb(136, 169, 223)

    Private _gridLineVertical As Boolean = False
    Private _gridLineHorizontal As Boolean = False
    Private _gridLineColor As Color = Color.LightGray

    Private _textCasing As System.Windows.Forms.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Private _borderStyle As TipiBordi = TipiBordi.FlatXP
    Private _highlightBorderColor As Color = Color.Blue
    Private _highlightOnMouseEvents As Boolean = True
    Private _sourceTable As DataTable
    Private _sourceColumnNames As String()
    Private _loadingType As CaricamentoCombo = CaricamentoCombo.ComboBoxItem
    Private _manageFastMouseMoving As Boolean = True
    Private _fastMouseMoveInterval As Integer = 30
    Private _dropDownStyle As CustomDropDownStyle = CustomDropDownStyle.DropDown
    Private _currentItem As MultiColumnComboBoxItem
    Private _associatedControl As ControlloAssociato = New ControlloAssociato("", "", False)
    Private _pendingText As String
    Private _controlNameCount As Integer = 0

    ''' <summary>
    ''' Shared fields, so every MultiColumnComboBox in the process sees the same owner form and name
    ''' array, whereas _controlNameCount is per instance.
    ''' </summary>
    Private Shared _ownerForm As Form
    Private Shared _controlNames As String()

    ''' <summary>
    ''' Win32 entry points declared with Integer handles and parameters, so callers pass handles as
    ''' Integer values.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32.dll" Alias _
        "SendMessageA" (ByVal hWnd As Integer, ByVal Msg As Integer, _
        ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Public Declare Function GetWindow Lib "user32" Alias _
       "GetWindow" (ByVal hwnd As Integer, ByVal wCmd As Integer) As Integer

    ''' <summary>
    ''' Shadows the base DrawItem event with one typed by this class's own handler delegate.
    ''' Subscribers through a base ComboBox reference still get the base event.
    ''' </summary>
    Public Shadows Event DrawItem As MultiColumnComboBox.DrawItemEventHandler

#End Region

#Region " Costruttore e DIspose del Controllo "

    ''' <summary>
    ''' Binds mComboBox to Me before anything else so its WithEvents handlers are live, then hooks
    ''' the timer tick.
    ''' </summary>
    Public Sub New()

        mComboBox = Me
        AddHandler myTimer.Tick, New System.EventHandler(AddressOf myTimer_Tick)

    End Sub

    ''' <summary>
    ''' Stops a running timer first so no Tick can arrive while tearing down. The base Dispose is
    ''' called only on the disposing path, and finalization is suppressed in both cases.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If myTimer.Enabled Then myTimer.Stop()
        If disposing Then MyBase.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    'MI GESTISCE IL CHARACTERCASING
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            ' Evaluated when the handle is created. The CharacterCasing setter calls
            ' RecreateHandle so a new casing choice reaches the native style bits. Normal adds
            ' neither bit.
            Dim cp As CreateParams = MyBase.CreateParams
            If Me.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower Then
                cp.Style = cp.Style Or LowerCaseStyle
            ElseIf Me.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper Then
                cp.Style = cp.Style Or UpperCaseStyle
            End If
            Return cp
        End Get
    End Property

#End Region

#Region " Proprietà del Combo "

    'MI PERMETTE DI IMPOSTARE IL COMPORTAMENTO DELLA DROPDOWNLIST SE COMBO O LISTA
    <DescriptionAttribute("When DropDownList, you can only select items in the combo")> _
    Public Shadows Property DropDownStyle() As CustomDropDownStyle
        Get
            Return _dropDownStyle
        End Get
        Set(ByVal Value As CustomDropDownStyle)

            ' Shadows the base DropDownStyle, so setting this stores the custom enum only and does
            ' not change the base ComboBox style by itself.
            _dropDownStyle = Value
            TypeDescriptor.Refresh(Me)

        End Set
    End Property


    <DescriptionAttribute("Set this property to 'True' if you want to manage the fast mouse moving over the combo while Highlighted")> _
    Public Property ManagingFastMouseMoving() As Boolean
        Get
            Return _manageFastMouseMoving
        End Get
        Set(ByVal Value As Boolean)
            _manageFastMouseMoving = Value
            TypeDescriptor.Refresh(Me)
        End Set
    End Property

    <DescriptionAttribute("Timer interval used in Fast Mouve Moving managament (in ms)")> _
    Public Property ManagingFastMouseMovingInterval() As Integer
        Get
            Return _fastMouseMoveInterval
        End Get
        Set(ByVal Value As Integer)
            ' Only stored, and the timer's Interval is not touched here. Unlike
            ' ManagingFastMouseMoving, it does not refresh the property grid.
            _fastMouseMoveInterval = Value
        End Set
    End Property


#Region "Freccia del DropDownList"

    <DescriptionAttribute("Arrow Color")> _
    Public Property ArrowColor() As Color
        Get
            Return _arrowColor
        End Get
        Set(ByVal Value As Color)
            ' Color setters in this region store the value and call Invalidate so the new color
            ' shows on the next paint.
            _arrowColor = Value
            Me.Invalidate()
        End Set
    End Property

    <DescriptionAttribute("Arrow Box Color")> _
    Public Property ArrowBoxColor() As Color
        Get
            Return _arrowBoxColor
        End Get
        Set(ByVal Value As Color)
            _arrowBoxColor = Value
            Me.Invalidate()
        End Set
    End Property

    <DescriptionAttribute("Arrow Box Color when Disabled")> _
    Public Property DisabledArrowBoxColor() As Color
        Get
            Return _disabledArrowBoxColor
        End Get
        Set(ByVal Value As Color)
            _disabledArrowBoxColor = Value
            Me.Invalidate()
        End Set
    End Property

    <DescriptionAttribute("Arrow Color when disabled")> _
    Public Property DisabledArrowColor() As Color
        Get
            Return _disabledArrowColor
        End Get
        Set(ByVal Value As Color)
            _disabledArrowColor = Value
            Me.Invalidate()
        End Set
    End Property

    <DescriptionAttribute("Border Color when the Combobox is not Highlighted")> _
    Public Property NormalBorderColor() As Color
        Get
            Return _normalBorderColor
        End Get
        Set(ByVal Value As Color)
            _normalBorderColor = Value
            Me.Invalidate()
        End Set
    End Property

    <DescriptionAttribute("Background color when disabled")> _
    Public Property DisabledBackColor() As Color
        Get
            Return _disabledBackColor
        End Get
        Set(ByVal value As Color)
            _disabledBackColor = value
            Me.Invalidate()
        End Set
    End Property

    <DescriptionAttribute("Forecolor when disabled")> _
    Public Property DisabledForeColor() As Color
        Get
            Return _disabledForeColor
        End Get
        Set(ByVal value As Color)
            _disabledForeColor = value
            Me.Invalidate()
        End Set
    End Property

    <DescriptionAttribute("Border Color when disabled")> _
    Public Property DisabledBorderColor() As Color
        Get
            Return _disabledBorderColor
        End Get
        Set(ByVal value As Color)
            _disabledBorderColor = value
            Me.Invalidate()
        End Set
    End Property

#End Region

#Region " Colori del dropDownlist "

    'TextColor of the dropdownlist
    <DescriptionAttribute("Text Color of the item selected in the DropDownList")> _
    Public Property DropDownForeColor() As Color
        Get
            Return _dropDownForeColor
        End Get
        Set(ByVal value As Color)
            ' The drop-down color setters below store the value only and request no repaint.
            _dropDownForeColor = value
        End Set
    End Property

    'Background color of the selected cells in the dropdownlist
    <DescriptionAttribute("Back Color of the item selected in the DropDownList")> _
    Public Property DropDownBackColor() As Color
        Get
            Return _dropDownBackColor
        End Get
        Set(ByVal value As Color)
            _dropDownBackColor = value
        End Set
    End Property

    'Background Color of the arrow when the drop-down list is opened
    <DescriptionAttribute("Background Color of the Arrow when the Dropdownlist is open")> _
    Public Property DropDownArrowBackColor() As Color
        Get
            Return _dropDownArrowBackColor
        End Get
        Set(ByVal value As Color)
            _dropDownArrowBackColor = value
        End Set
    End Property

#End Region

#Region " Colonne della DropDownList "

    <DescriptionAttribute("Columns number (max 4)")> _
    Public Property ColumnNum() As Integer
        Get
            Return _columnCount
        End Get
        Set(ByVal value As Integer)
            ' Clamps into 1 to 4, for example 7 becomes 4 and 0 or -3 become 1. Set this before
            ' ColumnWidth, since the width text is split by this count.
            If value > 4 Then _columnCount = 4 Else If value < 1 Then _columnCount = 1 Else _columnCount = value
        End Set
    End Property

    <DescriptionAttribute("Size of columns in pixel, splitted by ;"), _
RefreshProperties(RefreshProperties.All)> _
    Public Property ColumnWidth() As String
        Get
            Return _columnWidthsText
        End Get
        Set(ByVal Value As String)
            ' The whole text is kept as given. Each case below takes one width per column, with
            ' each width ending at the next ";" and the last column taking everything after the
            ' final separator. Widths must be integer text; CInt throws on anything else. If there
            ' are fewer separators than ColumnNum minus 1, InStr returns 0 and Strings.Left gets
            ' length -1, which throws an ArgumentException.
            _columnWidthsText = Value
            'Setto correttamente la dimensione delle colonne, a seconda che siano impostate o meno
            ' Column N's width goes in _columnWidthN.
            ' _columnWidthsRest only holds the text still to be split.
            Select Case Me.ColumnNum

                'Solo una colonna
                Case 1

                    Me._columnWidth1 = Me._columnWidthsText

                    ' DropDownWidth only grows, to the total of the column widths plus 20, so it
                    ' is never narrowed here. For example, "150" makes it at least 170.
                    If Me.DropDownWidth < (CInt(Me._columnWidth1) + 20) Then Me.DropDownWidth = CInt(Me._columnWidth1) + 20

                    '2 colonne
                Case 2

                    Me._columnWidthsRest = Me._columnWidthsText
                    ' For "100;50" InStr gives 4, so Left takes 3 characters ("100"), and Right
                    ' takes 6-3-1 = 2 characters ("50"). With extra separators such as
                    ' "100;50;80", column 2 becomes "50;80" and CInt fails.
                    Me._columnWidth1 = Strings.Left(Me._columnWidthsRest, InStr(Me._columnWidthsRest, ";") - 1)
                    Me._columnWidth2 = Strings.Right(Me._columnWidthsRest, Len(Me._columnWidthsRest) - Len(Me._columnWidth1) - 1)

                    If Me.DropDownWidth < (CInt(Me._columnWidth1) + CInt(Me._columnWidth2) + 20) Then Me.DropDownWidth = CInt(Me._columnWidth1) + CInt(Me._columnWidth2) + 20

                    '3 Colonne
                Case 3

                    ' Peels one width at a time off the front of the remaining text. For
                    ' "100;50;80": width1 "100", rest "50;80", width2 "50", width3 Right("50;80",
                    ' 5-2-1) = "80", so DropDownWidth becomes at least 250.
                    Me._columnWidthsRest = Me._columnWidthsText
                    Me._columnWidth1 = Strings.Left(Me._columnWidthsRest, InStr(Me._columnWidthsRest, ";") - 1)
                    Me._columnWidthsRest = Strings.Right(Me._columnWidthsRest, Len(Me._columnWidthsRest) - Len(Me._columnWidth1) - 1)
                    Me._columnWidth2 = Strings.Left(Me._columnWidthsRest, InStr(Me._columnWidthsRest, ";") - 1)
                    Me._columnWidth3 = Strings.Right(Me._columnWidthsRest, Len(Me._columnWidthsRest) - Len(Me._columnWidth2) - 1)

                    If Me.DropDownWidth < (CInt(Me._columnWidth1) + CInt(Me._columnWidth2) + CInt(Me._columnWidth3) + 20) Then Me.DropDownWidth = CInt(Me._columnWidth1) + CInt(Me._columnWidth2) + CInt(Me._columnWidth3) + 20

                    '4 Colonne
                Case 4

                    Me._columnWidthsRest = Me._columnWidthsText
                    Me._columnWidth1 = Strings.Left(Me._columnWidthsRest, InStr(Me._columnWidthsRest, ";") - 1)
                    Me._columnWidthsRest = Strings.Right(Me._columnWidthsRest, Len(Me._columnWidthsRest) - Len(Me._columnWidth1) - 1)
                    Me._columnWidth2 = Strings.Left(Me._columnWidthsRest, InStr(Me._columnWidthsRest, ";") - 1)
                    Me._columnWidthsRest = Strings.Right(Me._columnWidthsRest, Len(Me._columnWidthsRest) - Len(Me._columnWidth2) - 1)
                    Me._columnWidth3 = Strings.Left(Me._columnWidthsRest, InStr(Me._columnWidthsRest, ";") - 1)
                    ' After three peels the remainder holds the last two widths, and the fourth
                    ' column is whatever follows their separator. For example "10;20;30;40" gives
                    ' rest "30;40" and width4 "40".
                    Me._columnWidth4 = Strings.Right(Me._columnWidthsRest, Len(Me._columnWidthsRest) - Len(Me._columnWidth3) - 1)

                    ' The sum of all four widths plus 20 sets a minimum DropDownWidth, and a wider
                    ' existing value is kept.
                    If Me.DropDownWidth < (CInt(Me._columnWidth1) + CInt(Me._columnWidth2) + CInt(Me._columnWidth3) _
                        + CInt(Me._columnWidth4) + 20) _
                        Then Me.DropDownWidth = CInt(Me._columnWidth1) + CInt(Me._columnWidth2) + CInt(Me._columnWidth3) _
                        + CInt(Me._columnWidth4) + 20

            End Select

        End Set
    End Property

    <DescriptionAttribute("Set to true if you want the vertical line to divide every column in the Dropdownlist")> _
    Public Property GridLineVertical() As Boolean
        Get
            Return Me._gridLineVertical
        End Get
        Set(ByVal Value As Boolean)
            ' The grid line setters store their flags and color without invalidating.
            Me._gridLineVertical = Value
        End Set
    End Property

    <DescriptionAttribute("Set to true if you want the horizontal line to divide every column in the Dropdownlist")> _
    Public Property GridLineHorizontal() As Boolean
        Get
            Return Me._gridLineHorizontal
        End Get
        Set(ByVal Value As Boolean)
            Me._gridLineHorizontal = Value
        End Set
    End Property

    <DescriptionAttribute("Color of the gridlines in the Dropdownlist")> _
    Public Property GridLineColor() As Color
        Get
            Return Me._gridLineColor
        End Get
        Set(ByVal Value As Color)
            Me._gridLineColor = Value
        End Set
    End Property

#End Region

    'gestisce l'alfabeto del combo (normale, maiuscolo, minuscolo)
    <DescriptionAttribute("Combobox text style: Normal, Upper, Lower")> _
    Public Property CharacterCasing() As System.Windows.Forms.CharacterCasing
        Get
            Return _textCasing
        End Get
        Set(ByVal Value As System.Windows.Forms.CharacterCasing)
            ' Recreates the handle only on an actual change, which forces CreateParams to be read
            ' again with the new casing bits.
            If _textCasing <> Value Then
                _textCasing = Value
                RecreateHandle()
            End If
        End Set
    End Property


    'MI GESTISCE E RICHIAMA TUTTI I TIPI DI BORDI

    <DescriptionAttribute("Style of the Combobox Border")> _
    Public Property BorderStyle() As TipiBordi
        Get
            Return _borderStyle
        End Get
        Set(ByVal value As TipiBordi)
            _borderStyle = value
            ' Choosing FlatXP resets the back color, highlight flag and drop-down colors to the
            ' field defaults, overwriting any custom values. Other styles leave the colors as they
            ' are.
            If value = TipiBordi.FlatXP Then

                Me.BackColor = System.Drawing.SystemColors.Control
                Me.HighlightBorderOnMouseEvents = True
                Me.DropDownBackColor = System.Drawing.Color.FromArgb(193, 210, 238)
                Me.DropDownArrowBackColor = System.Drawing.Color.FromArgb(136, 169, 223)
                Me.DropDownForeColor = System.Drawing.Color.Black

            End If
            Me.Invalidate()
            TypeDescriptor.Refresh(Me)

        End Set
    End Property


    'MI GESTISCE IL TIPO DI CARICAMENTO DELLA COMBO
    <DescriptionAttribute("How to load the combobox: through the ComboboxItem or a DataTable")> _
    Public Property LoadingType() As MultiColumnComboBox.CaricamentoCombo
        Get
            Return _loadingType
        End Get
        Set(ByVal value As MultiColumnComboBox.CaricamentoCombo)

            _loadingType = value
            TypeDescriptor.Refresh(Me)

        End Set
    End Property

    <DescriptionAttribute("Color of the Border when the combo is focused or the mouse is over")> _
    Public Property HighlightBorderColor() As Color
        Get
            Return _highlightBorderColor
        End Get
        Set(ByVal value As Color)
            ' Stored only, and no repaint is requested.
            _highlightBorderColor = value
        End Set
    End Property

    <DescriptionAttribute("Set to true if you want to highlight the combobox on GotFocus and MouseEnter")> _
    Public Property HighlightBorderOnMouseEvents() As Boolean
        Get
            Return _highlightOnMouseEvents
        End Get
        Set(ByVal value As Boolean)
            _highlightOnMouseEvents = value
            TypeDescriptor.Refresh(Me)

        End Set
    End Property

    <DescriptionAttribute("ColumnNames of the Datatable passed through SourceDataTable Property to show in the Dropdownlist")> _
    Public Property SourceDataString() As String()
        Get
            Return _sourceColumnNames

        End Get
        Set(ByVal value As String())
            _sourceColumnNames = value

            ' count advances only for names found in the table, so missing names are skipped and
            ' the found positions are packed from slot 0. For table columns ID, Name, City and
            ' names {"city", "Foo", "id"}, the result is slot 0 = 2 and slot 1 = 0. Nothing is
            ' mapped if _sourceTable is not yet set.
            Dim count As Integer = 0
            If Not _sourceTable Is Nothing Then
                For Each colName As String In Me.SourceDataString
                    If _sourceTable.Columns.Contains(colName) Then

                        Dim There As Integer = 0
                        For Each col As DataColumn In _sourceTable.Columns
                            ' Compares upper-cased names, so the stored position does not depend
                            ' on letter case. There tracks the ordinal of the column being
                            ' scanned.
                            If col.ColumnName.ToUpper() = colName.ToUpper() Then
                                _columnIndexes(count) = There
                            End If

                            There += 1
                        Next

                        count += 1
                    End If
                Next
            End If
        End Set
    End Property


#End Region

End Class
