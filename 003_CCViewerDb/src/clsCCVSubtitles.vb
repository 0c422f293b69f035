''' <summary>The subtitle languages of a profile or episode (table Subtitles).</summary>
Public Class clsCCVSubtitles
    Inherits List(Of String)

    Public Function ToList() As List(Of String)
        Return New List(Of String)(Me)
    End Function

    Friend Shared Function Load(ByVal ID As String) As clsCCVSubtitles
        Dim oList As New clsCCVSubtitles
        For Each row As DataRow In ModelQuery("SELECT Subtitle FROM Subtitles WHERE ProfileID = ?", ID).Rows
            oList.Add(ModelStr(row, "Subtitle"))
        Next
        Return oList
    End Function

    Friend Sub Save(ByVal DB As clsCCVDB, ByVal ID As String)
        DB.ExecuteSQL("DELETE FROM Subtitles WHERE ProfileID = ?", ID)
        For Each strValue As String In Me
            DB.ExecuteSQL("INSERT INTO Subtitles (ProfileID, Subtitle) VALUES (?, ?)", ID, strValue)
        Next
    End Sub
End Class
