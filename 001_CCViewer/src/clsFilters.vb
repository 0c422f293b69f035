''' <summary>
''' The filter conditions chosen in frmFilter. ConditionAND = True means a profile must carry every
''' filter's tag; False means one matching tag is enough.
''' </summary>
Public Class clsFilters
    Inherits List(Of clsFilter)

    Private mConditionAND As Boolean = True

    Public Property ConditionAND() As Boolean
        Get
            Return mConditionAND
        End Get
        Set(ByVal value As Boolean)
            mConditionAND = value
        End Set
    End Property
End Class

''' <summary>
''' One filter condition. For enuTags the FilterValue is the fully qualified tag name, e.g.
''' "Genre/Drama", as used for the node names of the tag tree.
''' </summary>
Public Class clsFilter
    Public Enum enmFilterType
        enuTags
    End Enum

    Private mFilterType As enmFilterType = enmFilterType.enuTags
    Private mFilterValue As String = ""

    Public Sub New(ByVal FilterType As enmFilterType, ByVal FilterValue As String)
        mFilterType = FilterType
        mFilterValue = FilterValue
    End Sub

    Public Property FilterType() As enmFilterType
        Get
            Return mFilterType
        End Get
        Set(ByVal value As enmFilterType)
            mFilterType = value
        End Set
    End Property

    Public Property FilterValue() As String
        Get
            Return mFilterValue
        End Get
        Set(ByVal value As String)
            mFilterValue = value
        End Set
    End Property
End Class
