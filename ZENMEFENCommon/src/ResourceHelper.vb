''' <summary>
''' Reads the alert list embedded in the assembly and returns an AlertInfo, with code, description
''' and kind, for each line whose description contains the filter text, in line order.
''' </summary>
Public Enum enumAlertType
    unknown
    ssisEvent
    sqlperf
End Enum

''' <summary>
''' A known alert: code, description and kind.
''' </summary>
Public Class AlertInfo
    Private _description As String
    Private _code As Integer
    Private _type As enumAlertType

    Public Sub New(ByVal sDescription As String, ByVal iCode As Integer, ByVal sOption3 As String, ByVal sOption4 As String, ByVal eType As enumAlertType)
        _description = sDescription
        _code = iCode
        _type = eType
    End Sub

    Public ReadOnly Property AlertDescription() As String
        Get
            Return _description
        End Get
    End Property

    Public ReadOnly Property AlertCode() As Integer
        Get
            Return _code
        End Get
    End Property

    Public ReadOnly Property AlertType() As enumAlertType
        Get
            Return _type
        End Get
    End Property
End Class

''' <summary>
''' Data shipped with the library.
''' </summary>
Public Class ResourceHelper
    ''' <summary>
    ''' The known alerts (SSISAlerts.txt: code;type;description a line) whose description contains
    ''' the filter text ("" for all).
    ''' </summary>
    Public Shared Function GetSSISAlertList(ByVal sFilter As String) As Collection(Of AlertInfo)
        Dim colAlerts As New Collection(Of AlertInfo)
        ' GetManifestResourceStream gives Nothing when no resource has this exact name, and the
        ' StreamReader constructor then throws ArgumentNullException.
        Using sr As New StreamReader(GetType(ResourceHelper).Assembly.GetManifestResourceStream("ZENMEFEN.Common.SSISAlerts.txt"))
            While sr.Peek() >= 0
                ' At most three fields are split off, so a semicolon inside the description stays
                ' in it: "12288;ssisEvent;a;b" gives the description "a;b". Lines with fewer than
                ' three fields are skipped.
                Dim asFields As String() = sr.ReadLine().Split(New Char() {";"c}, 3)
                ' Both sides are upper-cased, so the match ignores case; an empty filter is
                ' contained in every description, so every well-formed line passes.
                If asFields.Length = 3 AndAlso asFields(2).ToUpper().Contains(sFilter.ToUpper()) Then
                    ' A non-numeric code or a kind that is not an enumAlertType name throws and
                    ' ends the whole read.
                    colAlerts.Add(New AlertInfo(asFields(2), CInt(asFields(0)), "", "", CType([Enum].Parse(GetType(enumAlertType), asFields(1)), enumAlertType)))
                End If
            End While
        End Using
        Return colAlerts
    End Function
End Class
