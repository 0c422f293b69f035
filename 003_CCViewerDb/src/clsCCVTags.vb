''' <summary>Tags of a profile or episode (table Tags).</summary>
Public Class clsCCVTags
    Inherits List(Of clsCCVTag)

    ''' <summary>True when a tag with this full slash path is present.</summary>
    Public Overloads Function Contains(ByVal FullName As String) As Boolean
        ' Matches on the full slash path, not the leaf Name, so a list holding "Genre/Drama" gives
        ' False for "Drama".
        For Each oTag As clsCCVTag In Me
            If oTag.FullName = FullName Then Return True
        Next
        Return False
    End Function

    Public Sub RemoveByName(ByVal FullName As String)
        ' Compares FullName, not Name, and removes every tag with that path, duplicates included;
        ' with no match the list stays as it is.
        MyBase.RemoveAll(Function(oTag As clsCCVTag) oTag.FullName = FullName)
    End Sub

    Friend Shared Function Load(ByVal ID As String) As clsCCVTags
        Dim oTags As New clsCCVTags
        For Each row As DataRow In ModelQuery("SELECT TagName, FullyQualifiedName FROM Tags WHERE ProfileID = ?", ID).Rows
            Dim oTag As New clsCCVTag
            oTag.Name = ModelStr(row, "TagName")
            oTag.FullName = ModelStr(row, "FullyQualifiedName")
            oTags.Add(oTag)
        Next
        Return oTags
    End Function

    Friend Sub Save(ByVal DB As clsCCVDB, ByVal ID As String)
        ' Deleting all rows of the ID before inserting one row per tag makes the table mirror the
        ' list, so saving an empty list just clears the tags of that ID.
        DB.ExecuteSQL("DELETE FROM Tags WHERE ProfileID = ?", ID)
        For Each oTag As clsCCVTag In Me
            DB.ExecuteSQL("INSERT INTO Tags (ProfileID, TagName, FullyQualifiedName) VALUES (?, ?, ?)", ID, oTag.Name, oTag.FullName)
        Next
    End Sub
End Class
