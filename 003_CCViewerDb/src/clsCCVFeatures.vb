''' <summary>The features of a profile or episode (table Features).</summary>
Public Class clsCCVFeatures
    Inherits clsCCVStringList(Of clsCCVFeatures)

    Public Sub New()
        MyBase.New("Features", "Feature")
    End Sub
End Class
