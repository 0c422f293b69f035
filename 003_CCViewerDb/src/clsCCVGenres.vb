''' <summary>The genres of a profile or episode (table Genres).</summary>
Public Class clsCCVGenres
    Inherits List(Of String)

    Public Function ToList() As List(Of String)
        Return New List(Of String)(Me)
    End Function

    Friend Shared Function Load(ByVal ID As String) As clsCCVGenres
        Dim oList As New clsCCVGenres
        For Each row As DataRow In ModelQuery("SELECT Genre FROM Genres WHERE ProfileID = ?", ID).Rows
            oList.Add(ModelStr(row, "Genre"))
        Next
        Return oList
    End Function

    Friend Sub Save(ByVal DB As clsCCVDB, ByVal ID As String)
        DB.ExecuteSQL("DELETE FROM Genres WHERE ProfileID = ?", ID)
        For Each strValue As String In Me
            DB.ExecuteSQL("INSERT INTO Genres (ProfileID, Genre) VALUES (?, ?)", ID, strValue)
        Next
    End Sub
End Class
