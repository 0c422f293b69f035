''' <summary>One event (Watched, Borrowed, Returned ...) of a profile or episode.</summary>
Public Class clsCCVEvent
    Public Property EventType As String = ""
    Public Property Timestamp As Date = Now
    Public Property User As clsCCVUser = Nothing
    Public Property Comment As String = ""

    ''' <summary>Name of User for the events grid; "" without a user.</summary>
    Public ReadOnly Property UserName() As String
        Get
            If User Is Nothing Then Return ""
            Return User.Name
        End Get
    End Property
End Class
