' Holds profiling results in two shapes: PackageData is a plain record that ProfilerData collects
' in a list, and ReportManager turns each row of a DataTable into a ProfilerObjects report line.
' ReportManager reads the first twenty columns by position, turns every cell into text, and passes
' them in order to the ProfilerObjects constructor, which parses only two of them into numbers.
' Both list getters hand back their internal list itself, so anything a caller adds or removes
' changes the stored data.
Imports System
Imports System.Collections.Generic
Imports System.Data.SqlClient

''' <summary>
''' A field-only record with no checks: numeric fields start at zero and string fields at Nothing
''' until a caller fills them.
''' </summary>
Public Class PackageData
    Public PackageName As String
    Public TaskName As String
    Public TaskType As String
    Public TotalConnections As Int32
    Public TotalTasks As Int32
    Public TotalEstHrs As Double
    Public TotalEstCost As Double
    Public TotalPackagesHavingThis As Int32
    Public PctPackagesHavingThis As Double
    Public OtherData1 As String
    Public OtherData2 As String
    Public OtherData3 As String
    Public TotalEstHrsDTSxChange As Double
    Public TotalEstCostDTSxChange As Double
    Public Location As String
    Public LocationType As String
End Class

Public Class ProfilerData
    ''' <summary>
    ''' Created in the constructor, so it is never Nothing; duplicates and Nothing entries are kept
    ''' as added, in insertion order.
    ''' </summary>
    Private packages As List(Of PackageData)

    Public Sub New()
        packages = New List(Of PackageData)
    End Sub

    ''' <summary>
    ''' The same list instance is returned on every call, so callers see later AddPackage calls and
    ''' can change the contents directly.
    ''' </summary>
    Public Function GetPackages() As List(Of PackageData)
        ' Return a list of packages from current Profile
        Return packages
    End Function

    Public Sub AddPackage(ByVal p As PackageData)
        packages.Add(p)
    End Sub

End Class

Public Class ReportManager
    Private datalist As List(Of ProfilerObjects)


    ''' <summary>
    ''' The table must have at least twenty columns in the order the ProfilerObjects constructor
    ''' expects, or reading row(19) throws. An empty table gives an empty list.
    ''' </summary>
    Public Sub New(ByVal dt As DataTable)
        ' build a new data list for reporting
        datalist = New List(Of ProfilerObjects)

        For Each row As DataRow In dt.Rows
            ' Column index maps to constructor parameter position: 0–3 are names and property
            ' values, 4–5 estimates, 6–10 counts and provider, 11–12 package totals, 13–15 other
            ' data, 16–17 the DTSxChange estimates, 18–19 location. A DBNull cell becomes empty
            ' text, which then fails the numeric conversion if it sits in column 11 or 12.
            datalist.Add( _
                New ProfilerObjects( _
                    row(0).ToString, row(1).ToString, row(2).ToString, row(3).ToString _
                    , row(4).ToString, row(5).ToString, row(6).ToString, row(7).ToString, row(8).ToString _
                    , row(9).ToString, row(10).ToString, row(11).ToString, row(12).ToString, row(13).ToString _
                    , row(14).ToString, row(15).ToString, row(16).ToString, row(17).ToString, row(18).ToString _
                    , row(19).ToString))
        Next

    End Sub

    ''' <summary>
    ''' Returns the list built in the constructor, not a copy; it never changes unless a caller
    ''' changes it.
    ''' </summary>
    Public Function GetProfilerObjects() As List(Of ProfilerObjects)
        Return datalist
    End Function

End Class

''' <summary>
''' One report line. Every value is kept as text except the package total and percentage, which are
''' parsed once at construction.
''' </summary>
Public Class ProfilerObjects
    Private m_PackageName As String
    Private m_TaskName As String
    Private m_PropertyName As String
    Private m_PropertyValue As String
    Private m_EstHrs As String
    Private m_EstPrice As String
    Private m_TaskTypeCount As String
    Private m_TotalTaskCount As String
    Private m_TotalConnectionCount As String
    Private m_ProviderName As String
    Private m_ProviderTypeCount As String
    Private m_TotalPackagesHavingThis As Int32
    Private m_PctPackagesHavingThis As Double
    Private m_OtherData1 As String
    Private m_OtherData2 As String
    Private m_OtherData3 As String
    Private m_EstHrsDTSxChange As String
    Private m_EstPriceDTSxChange As String
    Private m_Location As String
    Private m_LocationType As String

    ''' <summary>
    ''' The prefixes on the parameter names do not match their types: every parameter is String, and
    ''' only iTotalPackagesHavingThis and dPctPackagesHavingThis are converted.
    ''' </summary>
    Public Sub New( _
                    ByVal strPackageName As String _
                    , ByVal strTaskName As String _
                    , ByVal strPropertyName As String _
                    , ByVal strPropertyValue As String _
                    , ByVal iEstimateHrs As String _
                    , ByVal dEstimatePrice As String _
                    , ByVal strTaskTypeCount As String _
                    , ByVal strTotalTaskCount As String _
                    , ByVal strTotalConnectionCount As String _
                    , ByVal strProviderName As String _
                    , ByVal strProviderTypeCount As String _
                    , ByVal iTotalPackagesHavingThis As String _
                    , ByVal dPctPackagesHavingThis As String _
                    , ByVal sOtherData1 As String _
                    , ByVal sOtherData2 As String _
                    , ByVal sOtherData3 As String _
                    , ByVal iEstimateHrsDTSxChange As String _
                    , ByVal dEstimatePriceDTSxChange As String _
                    , ByVal sLocation As String _
                    , ByVal sLocationType As String _
                    )
        m_PackageName = strPackageName
        m_TaskName = strTaskName
        m_PropertyName = strPropertyName
        m_PropertyValue = strPropertyValue
        ' Assignments follow a different order than the parameter list, but each goes to its own
        ' field by name, so the order here has no effect.
        m_EstHrs = iEstimateHrs
        m_EstPrice = dEstimatePrice
        m_EstHrsDTSxChange = iEstimateHrsDTSxChange
        m_EstPriceDTSxChange = dEstimatePriceDTSxChange
        m_TaskTypeCount = strTaskTypeCount
        m_TotalTaskCount = strTotalTaskCount
        m_TotalConnectionCount = strTotalConnectionCount
        m_ProviderName = strProviderName
        m_ProviderTypeCount = strProviderTypeCount
        ' CType from String throws InvalidCastException for empty or non-numeric text. For
        ' example, "3" gives 3 and "abc" aborts the whole ReportManager build.
        m_TotalPackagesHavingThis = CType(iTotalPackagesHavingThis, Int32)
        ' Parsed with the same conversion rules as the total and stored without scaling or range
        ' checks, so "42.5" becomes 42.5 exactly.
        m_PctPackagesHavingThis = CType(dPctPackagesHavingThis, Double)
        m_OtherData1 = sOtherData1
        m_OtherData2 = sOtherData2
        m_OtherData3 = sOtherData3
        m_Location = sLocation
        m_LocationType = sLocationType
    End Sub

    Public Property PackageName() As String
        Get
            Return m_PackageName
        End Get
        Set(ByVal Value As String)
            m_PackageName = Value
        End Set
    End Property

    Public Property TaskName() As String
        Get
            Return m_TaskName
        End Get
        Set(ByVal Value As String)
            m_TaskName = Value
        End Set
    End Property

    Public Property PropertyName() As String
        Get
            Return m_PropertyName
        End Get
        Set(ByVal Value As String)
            m_PropertyName = Value
        End Set
    End Property

    Public Property PropertyValue() As String
        Get
            Return m_PropertyValue
        End Get
        Set(ByVal Value As String)
            m_PropertyValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the m_EstHrs field under a different name. The value is the raw cell text, so
    ''' callers must parse it before doing any arithmetic.
    ''' </summary>
    Public Property EstManHrs() As String
        Get
            Return m_EstHrs
        End Get
        Set(ByVal Value As String)
            m_EstHrs = Value
        End Set
    End Property

    Public Property EstPrice() As String
        Get
            Return m_EstPrice
        End Get
        Set(ByVal Value As String)
            m_EstPrice = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the column 16 estimate as text, kept apart from EstManHrs so the two estimates can be
    ''' reported side by side.
    ''' </summary>
    Public Property EstManHrsDTSxChange() As String
        Get
            Return m_EstHrsDTSxChange
        End Get
        Set(ByVal Value As String)
            m_EstHrsDTSxChange = Value
        End Set
    End Property

    Public Property EstPriceDTSxChange() As String
        Get
            Return m_EstPriceDTSxChange
        End Get
        Set(ByVal Value As String)
            m_EstPriceDTSxChange = Value
        End Set
    End Property

    ''' <summary>
    ''' The counts are kept as text, unlike TotalPackagesHavingThis, so sorting them compares
    ''' characters: "10" sorts before "9".
    ''' </summary>
    Public Property TaskTypeCount() As String
        Get
            Return m_TaskTypeCount
        End Get
        Set(ByVal Value As String)
            m_TaskTypeCount = Value
        End Set
    End Property

    Public Property TotalTaskCount() As String
        Get
            Return m_TotalTaskCount
        End Get
        Set(ByVal Value As String)
            m_TotalTaskCount = Value
        End Set
    End Property

    Public Property TotalConnectionCount() As String
        Get
            Return m_TotalConnectionCount
        End Get
        Set(ByVal Value As String)
            m_TotalConnectionCount = Value
        End Set
    End Property

    Public Property ProviderName() As String
        Get
            Return m_ProviderName
        End Get
        Set(ByVal Value As String)
            m_ProviderName = Value
        End Set
    End Property

    Public Property ProviderTypeCount() As String
        Get
            Return m_ProviderTypeCount
        End Get
        Set(ByVal Value As String)
            m_ProviderTypeCount = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting this property bypasses the constructor's parsing, so any Int32 value, including a
    ''' negative one, is accepted.
    ''' </summary>
    Public Property TotalPackagesHavingThis() As Int32
        Get
            Return m_TotalPackagesHavingThis
        End Get
        Set(ByVal Value As Int32)
            m_TotalPackagesHavingThis = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts any Double without bounds checks, including values above 100 or NaN.
    ''' </summary>
    Public Property PctPackagesHavingThis() As Double
        Get
            Return m_PctPackagesHavingThis
        End Get
        Set(ByVal Value As Double)
            m_PctPackagesHavingThis = Value
        End Set
    End Property

    Public Property OtherData1() As String
        Get
            Return m_OtherData1
        End Get
        Set(ByVal Value As String)
            m_OtherData1 = Value
        End Set
    End Property

    Public Property OtherData2() As String
        Get
            Return m_OtherData2
        End Get
        Set(ByVal Value As String)
            m_OtherData2 = Value
        End Set
    End Property

    Public Property OtherData3() As String
        Get
            Return m_OtherData3
        End Get
        Set(ByVal Value As String)
            m_OtherData3 = Value
        End Set
    End Property

    ''' <summary>
    ''' Location and LocationType come from the last two columns (18 and 19) and are stored
    ''' unchanged.
    ''' </summary>
    Public Property Location() As String
        Get
            Return m_Location
        End Get
        Set(ByVal Value As String)
            m_Location = Value
        End Set
    End Property

    Public Property LocationType() As String
        Get
            Return m_LocationType
        End Get
        Set(ByVal Value As String)
            m_LocationType = Value
        End Set
    End Property

End Class
