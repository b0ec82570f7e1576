''' <summary>
''' A separator: a 3-D line of LineStyle across the control, with an optional header text at its
''' left, LineSpacing pixels from the line.
''' </summary>
Public Class Line
    Inherits Control

    Private _headerText As String = ""
    Private _lineStyle As Border3DStyle = Border3DStyle.Etched
    Private _lineSpacing As Integer

    Public Sub New()
        ' ResizeRedraw is needed because the line's length and vertical position depend on Width
        ' and Height; double buffering keeps repaints from flickering.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        Me.TabStop = False
    End Sub

    Public Property HeaderText() As String
        Get
            Return _headerText
        End Get
        Set(ByVal value As String)
            _headerText = value
            Me.Invalidate()
        End Set
    End Property

    Public Property LineStyle() As Border3DStyle
        Get
            Return _lineStyle
        End Get
        Set(ByVal value As Border3DStyle)
            _lineStyle = value
            Me.Invalidate()
        End Set
    End Property

    Public Property LineSpacing() As Integer
        Get
            Return _lineSpacing
        End Get
        Set(ByVal value As Integer)
            _lineSpacing = value
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim iLeft As Integer = 0
        If Not String.IsNullOrEmpty(_headerText) Then
            ' The measured size serves twice: to centre the text vertically and to start the line
            ' just past it.
            Dim oSize As Size = TextRenderer.MeasureText(_headerText, Me.Font)
            TextRenderer.DrawText(e.Graphics, _headerText, Me.Font, New Point(0, (Me.Height - oSize.Height) \ 2), Me.ForeColor)
            ' Example: text 60 pixels wide with LineSpacing 4 starts the line at x = 64.
            iLeft = oSize.Width + _lineSpacing
        End If
        ' The 2-pixel line is centred: Height 20 gives a top of 9, and Max keeps it at 0 when
        ' Height is under 2.
        Dim iTop As Integer = Math.Max(0, (Me.Height - 2) \ 2)
        ' Only the top edge of this 2-pixel rectangle is drawn, giving one line; the width is held
        ' at 0 when the text is wider than the control.
        ControlPaint.DrawBorder3D(e.Graphics, New Rectangle(iLeft, iTop, Math.Max(0, Me.Width - iLeft), 2), _lineStyle, Border3DSide.Top)
    End Sub
End Class
