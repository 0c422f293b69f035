''' <summary>One additional or meta info: name/value with type ("Link" ...) and category.</summary>
Public Class clsCCVInfo
    Public Sub New()
    End Sub

    Public Sub New(ByVal Name As String, ByVal Value As String)
        Me.Name = Name
        Me.Value = Value
    End Sub

    Public Property Name As String = ""
    Public Property Value As String = ""
    Public Property Type As String = ""
    Public Property Category As String = ""
End Class
