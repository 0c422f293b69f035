''' <summary>The features of a profile or episode (table Features).</summary>
Public Class clsCCVFeatures
    Inherits List(Of String)

    Public Function ToList() As List(Of String)
        Return New List(Of String)(Me)
    End Function

    Friend Shared Function Load(ByVal ID As String) As clsCCVFeatures
        Dim oList As New clsCCVFeatures
        For Each row As DataRow In ModelQuery("SELECT Feature FROM Features WHERE ProfileID = ?", ID).Rows
            oList.Add(ModelStr(row, "Feature"))
        Next
        Return oList
    End Function

    Friend Sub Save(ByVal DB As clsCCVDB, ByVal ID As String)
        DB.ExecuteSQL("DELETE FROM Features WHERE ProfileID = ?", ID)
        For Each strValue As String In Me
            DB.ExecuteSQL("INSERT INTO Features (ProfileID, Feature) VALUES (?, ?)", ID, strValue)
        Next
    End Sub
End Class
