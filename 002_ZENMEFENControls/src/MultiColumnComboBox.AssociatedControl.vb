' Lets the property grid edit a setting of MultiColumnComboBox that names another control on the
' owner form, along with a text value and a clear flag. ControlloAssociato holds the three values.
' Reading its Control property walks _ownerForm, then fills and sorts the _controlNames array, and
' ControlList offers that array as a fixed drop-down. AssociatedControlConverter makes the object
' expandable in the grid and turns it into a semicolon-separated string and back. The drop-down
' shows the form's controls only as of the latest Control read.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.ComponentModel.Design

Partial Public Class MultiColumnComboBox
    Inherits ComboBox



#Region "Classi needed for setting in designer-view of control"

    ''' <summary>
    ''' Supplies the drop-down for ControlloAssociato.Control from whatever _controlNames holds at
    ''' that moment.
    ''' </summary>
    Public Class ControlList
        Inherits StringConverter


        Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            ' Nothing is collected here, so the names are those left by the latest Control getter
            ' run.
            Return New TypeConverter.StandardValuesCollection(_controlNames)
        End Function


        Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function


        ''' <summary>
        ''' Returning True limits the grid to the listed names, so it rejects a typed name that is
        ''' not in the list.
        ''' </summary>
        Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function


    End Class



    <TypeConverter(GetType(AssociatedControlConverter)), Serializable()> _
    Public Class ControlloAssociato

        Private _controlName As String
        Private _textValue As String
        Private _clearFlag As Boolean

        Public Sub New(ByVal cnt As String, ByVal testo As String, ByVal clear As Boolean)
            _controlName = cnt
            _textValue = testo
            _clearFlag = clear
        End Sub

        ''' <summary>
        ''' Only these three types are descended into. TabPage inherits Panel, so tab pages are
        ''' entered too. The names of container controls themselves never reach the list.
        ''' </summary>
        Private Function IsContainerControl(ByVal ctrl As Control) As Boolean
            Dim risultato As Boolean = False

            If TypeOf ctrl Is TabControl Then risultato = True
            If TypeOf ctrl Is GroupBox Then risultato = True
            If TypeOf ctrl Is Panel Then risultato = True

            Return risultato

        End Function

        ''' <summary>
        ''' Walks depth-first and appends each non-container control's name at index _childCounter.
        ''' A Nothing control adds nothing.
        ''' </summary>
        Private Sub CollectChildren(ByVal ctrl As Control)
            If ctrl IsNot Nothing Then
                For i As Integer = 0 To ctrl.Controls.Count - 1
                    If IsContainerControl(ctrl.Controls.Item(i)) Then
                        CollectChildren(ctrl.Controls.Item(i))
                    Else
                        ' Resizing to upper bound _childCounter keeps earlier names and adds one
                        ' slot, so three leaf controls end in indices 0 to 2.
                        ReDim Preserve _controlNames(_childCounter)
                        _controlNames(_childCounter) = ctrl.Controls.Item(i).Name
                        _childCounter += 1
                    End If
                Next
            End If
        End Sub

        Dim _childCounter As Integer = 0

        <TypeConverter(GetType(ControlList))> Public Property Control() As String
            Get
                ' Resetting the counter makes each read rebuild the list from index 0 instead of
                ' appending to the previous walk.
                _childCounter = 0
                CollectChildren(_ownerForm)
                If _controlNames IsNot Nothing Then
                    ' Sorting after the whole walk puts the drop-down names in alphabetical order,
                    ' whatever their nesting on the form.
                    Array.Sort(_controlNames)
                End If
                Return _controlName
            End Get
            Set(ByVal value As String)
                _controlName = value
            End Set
        End Property

        Public Property Text() As String
            Get
                Return _textValue
            End Get
            Set(ByVal value As String)
                _textValue = value
            End Set
        End Property


        Public Property Clear() As Boolean
            Get
                Return _clearFlag
            End Get
            Set(ByVal value As Boolean)
                _clearFlag = value
            End Set
        End Property

    End Class

    Friend Class AssociatedControlConverter
        Inherits ExpandableObjectConverter


        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal sourceType As System.Type) As Boolean
            If sourceType Is GetType(String) Then
                Return True
            End If
            Return MyBase.CanConvertFrom(context, sourceType)
        End Function


        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            If destinationType Is GetType(String) Then
                Return True
            End If
            Return MyBase.CanConvertTo(context, destinationType)
        End Function


        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal cultureInfo As Globalization.CultureInfo, ByVal value As Object) As Object
            If TypeOf value Is String Then
                Dim v As String = CType(value, String)
                ' Each field is indexed directly, in the order ConvertTo writes them. Fewer than
                ' three parts, or a last part that is not "True" or "False", ends in the
                ' InvalidCastException below.
                Dim s As String() = v.Split(New Char() {";"c})


                Try
                    Return New ControlloAssociato(Convert.ToString(Trim(s(0))), Convert.ToString(Trim(s(1))), Boolean.Parse(s(2)))
                Catch
                    ' Any failure, from a missing index or from Boolean.Parse, surfaces as this
                    ' exception with the original text.
                    Throw New InvalidCastException("Can't convert " & value)
                End Try
            Else
                Return MyBase.ConvertFrom(context, cultureInfo, value)
            End If
        End Function


        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal cultureInfo As Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            If destinationType Is GetType(String) Then
                ' Produces, for example, "txtCity;Rome;True", which is the layout ConvertFrom
                ' splits. Value is late-bound, and reading value.Control here also refreshes the
                ' name list.
                Return String.Concat(CStr(value.Control), ";", CStr(value.Text), ";", CStr(value.Clear))
            Else
                Return MyBase.ConvertTo(context, cultureInfo, value, destinationType)
            End If
        End Function


        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributes() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            ' Ignores the attribute filter and returns every property of ControlloAssociato, so
            ' the grid row expands into Control, Text and Clear.
            Return TypeDescriptor.GetProperties(GetType(ControlloAssociato))
        End Function


        Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function
    End Class

#End Region


End Class
