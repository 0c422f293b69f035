''' <summary>A studio or, with Type "Media Company", a publisher.</summary>
Public Class clsCCVStudio
    Public Property Name As String = ""
    Public Property Type As String = ""
End Class
