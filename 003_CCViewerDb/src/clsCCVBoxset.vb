''' <summary>The child profiles of a boxset (table BoxSet, BoxSetID = the boxset's ProfileID).</summary>
Public Class clsCCVBoxset
    Inherits List(Of clsCCVProfile)

    Public Sub SortByTitle(ByVal UseOriginalTitle As Boolean, ByVal UseCustomTitle As Boolean)
        MyBase.Sort(Function(a As clsCCVProfile, b As clsCCVProfile) ModelCompareProfiles(a, b, UseOriginalTitle, UseCustomTitle))
    End Sub

    ''' <summary>Children of BoxSetID; the cached profiles are used, an ID not in Profiles gives a profile with IsInDatabase False.</summary>
    Friend Shared Function Load(ByVal BoxSetID As String) As clsCCVBoxset
        Dim oChilds As New clsCCVBoxset
        For Each row As DataRow In ModelQuery("SELECT ChildID FROM BoxSet WHERE BoxSetID = ?", BoxSetID).Rows
            Dim strID As String = ModelStr(row, "ChildID")
            Dim oChild As clsCCVProfile = CurrentDB.GetProfiles.ItemByID(strID)
            If oChild Is Nothing Then oChild = New clsCCVProfile(strID)
            oChilds.Add(oChild)
        Next
        Return oChilds
    End Function

    ''' <summary>Replaces the BoxSet rows of BoxSetID; each child's Parent becomes BoxSetID.</summary>
    Friend Sub Save(ByVal DB As clsCCVDB, ByVal BoxSetID As String)
        DB.ExecuteSQL("DELETE FROM BoxSet WHERE BoxSetID = ?", BoxSetID)
        For Each oChild As clsCCVProfile In Me
            DB.ExecuteSQL("DELETE FROM BoxSet WHERE ChildID = ?", oChild.ProfileID)
            DB.ExecuteSQL("INSERT INTO BoxSet (ChildID, BoxSetID) VALUES (?, ?)", oChild.ProfileID, BoxSetID)
            oChild.Parent = BoxSetID
        Next
    End Sub
End Class
