''' <summary>A currency (table Currencies): ID such as "EUR", Symbol such as "€" and Name.</summary>
Public Class clsCCVCurrency
    Public Sub New()
    End Sub

    Public Sub New(ByVal ID As String, Optional ByVal Symbol As String = "", Optional ByVal Name As String = "")
        Me.ID = ID
        Me.Symbol = Symbol
        Me.Name = Name
    End Sub

    Public Property ID As String = ""
    Public Property Symbol As String = ""
    Public Property Name As String = ""
End Class
