''' <summary>Studios and media companies of a profile or episode (table Studios).</summary>
Public Class clsCCVStudios
    Inherits List(Of clsCCVStudio)

    Public Sub AddStudio(ByVal Studio As clsCCVStudio)
        ' Does the same as Add; it adds no checks or duplicate handling.
        MyBase.Add(Studio)
    End Sub

    Friend Shared Function Load(ByVal ID As String) As clsCCVStudios
        Dim oStudios As New clsCCVStudios
        ' The brackets quote Type as a column name. No ORDER BY is given, so the order is whatever
        ' the database returns.
        For Each row As DataRow In ModelQuery("SELECT Studio, [Type] FROM Studios WHERE ProfileID = ?", ID).Rows
            Dim oStudio As New clsCCVStudio
            oStudio.Name = ModelStr(row, "Studio")
            oStudio.Type = ModelStr(row, "Type")
            oStudios.Add(oStudio)
        Next
        Return oStudios
    End Function

    Friend Sub Save(ByVal DB As clsCCVDB, ByVal ID As String)
        ' All rows are replaced by the list in its current order. An empty list removes every
        ' Studios row of the profile.
        DB.ExecuteSQL("DELETE FROM Studios WHERE ProfileID = ?", ID)
        For Each oStudio As clsCCVStudio In Me
            DB.ExecuteSQL("INSERT INTO Studios (ProfileID, Studio, [Type]) VALUES (?, ?, ?)", ID, oStudio.Name, oStudio.Type)
        Next
    End Sub
End Class
