''' <summary>A tag: Name is the leaf, FullName the slash path (e.g. "Genre/Drama").</summary>
Public Class clsCCVTag
    Public Property Name As String = ""
    Public Property FullName As String = ""
End Class
