''' <summary>Region numbers of a profile (table Regions).</summary>
Public Class clsCCVRegions
    Inherits List(Of Integer)

    Friend Shared Function Load(ByVal ID As String) As clsCCVRegions
        Dim oRegions As New clsCCVRegions
        ' ORDER BY gives the list in ascending region order. Duplicate rows are kept as separate
        ' entries.
        For Each row As DataRow In ModelQuery("SELECT Region FROM Regions WHERE ProfileID = ? ORDER BY Region", ID).Rows
            oRegions.Add(ModelInt(row, "Region"))
        Next
        Return oRegions
    End Function

    Friend Sub Save(ByVal DB As clsCCVDB, ByVal ID As String)
        ' All rows for the profile are replaced by the list in its current order. An empty list
        ' leaves no Regions rows.
        DB.ExecuteSQL("DELETE FROM Regions WHERE ProfileID = ?", ID)
        For Each intRegion As Integer In Me
            DB.ExecuteSQL("INSERT INTO Regions (ProfileID, Region) VALUES (?, ?)", ID, intRegion)
        Next
    End Sub
End Class
