' Stands in for the library's hidden string table (ResourceLookup.StringTable) and for LImportServices.
' The hidden text is not part of this source and is not recovered: each member returns its own name.
Namespace Global.ResourceLookup
    ''' <summary>
    ''' Namespace Global.ResourceLookup puts this module at ResourceLookup.StringTable whatever the
    ''' project's root namespace is. Module members are promoted, so code that imports
    ''' ResourceLookup can call ReadEntry66() without naming the module.
    ''' </summary>
    Friend Module StringTable
        ''' <summary>
        ''' Every accessor takes no arguments, keeps no state and returns a string constant. Two
        ''' calls to the same member always give equal text, and the order of calls never matters.
        ''' </summary>
        Friend Function ReadEntry66() As String
            Return "ReadEntry66"
        End Function
        ''' <summary>
        ''' The returned text is never Nothing or empty, so callers that concatenate or compare it
        ''' need no null check.
        ''' </summary>
        Friend Function ReadEntry68() As String
            Return "ReadEntry68"
        End Function
        Friend Function ReadEntry75() As String
            Return "ReadEntry75"
        End Function
        Friend Function ReadEntry198() As String
            Return "ReadEntry198"
        End Function
        Friend Function ReadEntry237() As String
            Return "ReadEntry237"
        End Function
        Friend Function ReadEntry238() As String
            Return "ReadEntry238"
        End Function
        Friend Function ReadEntry239() As String
            Return "ReadEntry239"
        End Function
        Friend Function ReadEntry240() As String
            Return "ReadEntry240"
        End Function
        Friend Function ReadEntry241() As String
            Return "ReadEntry241"
        End Function
        Friend Function ReadEntry242() As String
            Return "ReadEntry242"
        End Function
        Friend Function ReadEntry243() As String
            Return "ReadEntry243"
        End Function
        Friend Function ReadEntry244() As String
            Return "ReadEntry244"
        End Function
        Friend Function ReadEntry245() As String
            Return "ReadEntry245"
        End Function
        Friend Function ReadEntry246() As String
            Return "ReadEntry246"
        End Function
        Friend Function ReadEntry247() As String
            Return "ReadEntry247"
        End Function
        Friend Function ReadEntry248() As String
            Return "ReadEntry248"
        End Function
        Friend Function ReadEntry249() As String
            Return "ReadEntry249"
        End Function
        Friend Function ReadEntry250() As String
            Return "ReadEntry250"
        End Function
        Friend Function ReadEntry251() As String
            Return "ReadEntry251"
        End Function
        Friend Function ReadEntry252() As String
            Return "ReadEntry252"
        End Function
        Friend Function ReadEntry253() As String
            Return "ReadEntry253"
        End Function
        Friend Function ReadEntry254() As String
            Return "ReadEntry254"
        End Function
        Friend Function ReadEntry274() As String
            Return "ReadEntry274"
        End Function
        Friend Function ReadEntry294() As String
            Return "ReadEntry294"
        End Function
        Friend Function ReadEntry295() As String
            Return "ReadEntry295"
        End Function
        Friend Function ReadEntry296() As String
            Return "ReadEntry296"
        End Function
        Friend Function ReadEntry297() As String
            Return "ReadEntry297"
        End Function
        Friend Function ReadEntry298() As String
            Return "ReadEntry298"
        End Function
        Friend Function ReadEntry299() As String
            Return "ReadEntry299"
        End Function
        Friend Function ReadEntry300() As String
            Return "ReadEntry300"
        End Function
        Friend Function ReadEntry301() As String
            Return "ReadEntry301"
        End Function
        Friend Function ReadEntry302() As String
            Return "ReadEntry302"
        End Function
        Friend Function ReadEntry303() As String
            Return "ReadEntry303"
        End Function
        Friend Function ReadEntry304() As String
            Return "ReadEntry304"
        End Function
        Friend Function ReadEntry305() As String
            Return "ReadEntry305"
        End Function
        Friend Function ReadEntry306() As String
            Return "ReadEntry306"
        End Function
        Friend Function ReadEntry307() As String
            Return "ReadEntry307"
        End Function
        Friend Function ReadEntry308() As String
            Return "ReadEntry308"
        End Function
        Friend Function ReadEntry309() As String
            Return "ReadEntry309"
        End Function
        Friend Function ReadEntry310() As String
            Return "ReadEntry310"
        End Function
        Friend Function ReadEntry311() As String
            Return "ReadEntry311"
        End Function
        Friend Function ReadEntry312() As String
            Return "ReadEntry312"
        End Function
        Friend Function ReadEntry313() As String
            Return "ReadEntry313"
        End Function
        Friend Function ReadEntry314() As String
            Return "ReadEntry314"
        End Function
        Friend Function ReadEntry315() As String
            Return "ReadEntry315"
        End Function
    End Module
End Namespace

Namespace Global
    ''' <summary>
    ''' The module is declared in the Global namespace itself, so ProgramName and GetMessageById can
    ''' be called unqualified from any code in this assembly. Friend keeps them out of other
    ''' assemblies.
    ''' </summary>
    Friend Module LImportServices
        ''' <summary>
        ''' The property is read-only with no setter, and every Get returns the same constant.
        ''' </summary>
        Friend ReadOnly Property ProgramName() As String
            Get
                Return "ProgramName"
            End Get
        End Property

        ''' <summary>
        ''' The &amp; operator converts id to its decimal text and appends it with no separator. For
        ''' example, id 42 gives "GetMessageById42" and id -7 gives "GetMessageById-7".
        ''' </summary>
        Friend Function GetMessageById(ByVal id As Integer) As String
            Return "GetMessageById" & id
        End Function
    End Module
End Namespace
