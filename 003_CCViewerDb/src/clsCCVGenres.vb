''' <summary>The genres of a profile or episode (table Genres).</summary>
Public Class clsCCVGenres
    Inherits clsCCVStringList(Of clsCCVGenres)

    Public Sub New()
        MyBase.New("Genres", "Genre")
    End Sub
End Class
