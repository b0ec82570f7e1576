''' <summary>
''' An owner-drawn ComboBox whose ImageComboItem entries show ImageList.Images(ImageIndex) before
''' their text.
''' </summary>
Public Class ImageCombo
    Inherits ComboBox

    Private _imageList As ImageList

    Public Sub New()
        ' With OwnerDrawFixed, every entry is painted by OnDrawItem at one fixed height; without
        ' it no images would appear.
        Me.DrawMode = DrawMode.OwnerDrawFixed
    End Sub

    Public Property ImageList() As ImageList
        Get
            Return _imageList
        End Get
        Set(ByVal value As ImageList)
            _imageList = value
            ' Invalidate repaints at once, so a new or removed list shows without waiting for
            ' another redraw.
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        e.DrawBackground()
        ' Index is -1 when there is no item to draw, so only the background and focus rectangle
        ' are painted.
        If e.Index >= 0 Then
            Dim iLeft As Integer = e.Bounds.Left
            Dim oItem As ImageComboItem = TryCast(Me.Items(e.Index), ImageComboItem)
            ' The image is drawn only for an ImageComboItem with a list set and an ImageIndex
            ' inside the list; the default -1 or an index past the end gives text alone at the
            ' left edge.
            If oItem IsNot Nothing AndAlso _imageList IsNot Nothing AndAlso oItem.ImageIndex >= 0 AndAlso oItem.ImageIndex < _imageList.Images.Count Then
                _imageList.Draw(e.Graphics, iLeft, e.Bounds.Top, oItem.ImageIndex)
                ' Example: with 16-pixel-wide images the text starts at Bounds.Left + 18.
                iLeft += _imageList.ImageSize.Width + 2
            End If
            ' GetItemText falls back to ToString, so an ImageComboItem shows its Text.
            TextRenderer.DrawText(e.Graphics, Me.GetItemText(Me.Items(e.Index)), e.Font, New Point(iLeft, e.Bounds.Top), e.ForeColor)
        End If
        e.DrawFocusRectangle()
        MyBase.OnDrawItem(e)
    End Sub
End Class

''' <summary>
''' An ImageCombo entry: the image index, the text shown (ToString) and any object in Tag.
''' </summary>
Public Class ImageComboItem
    ''' <summary>
    ''' -1 means no image, which OnDrawItem treats as out of range.
    ''' </summary>
    Private _imageIndex As Integer = -1
    Private _text As String = ""
    Private _tag As Object

    Public Property ImageIndex() As Integer
        Get
            Return _imageIndex
        End Get
        Set(ByVal value As Integer)
            _imageIndex = value
        End Set
    End Property

    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
        End Set
    End Property

    Public Property Tag() As Object
        Get
            Return _tag
        End Get
        Set(ByVal value As Object)
            _tag = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return _text
    End Function
End Class
