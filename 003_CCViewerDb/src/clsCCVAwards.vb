''' <summary>A list of award entries.</summary>
Public Class clsCCVAwards
    Inherits List(Of clsCCVAward)

    Public Sub AddAward(ByVal Award As clsCCVAward)
        Add(Award)
    End Sub
End Class
