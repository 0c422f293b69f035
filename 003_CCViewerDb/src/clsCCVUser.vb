''' <summary>A user (table Users); Name is the UserID.</summary>
Public Class clsCCVUser
    Public Sub New()
    End Sub

    Public Sub New(ByVal Name As String)
        Me.Name = Name
    End Sub

    Public Property Name As String = ""
End Class
