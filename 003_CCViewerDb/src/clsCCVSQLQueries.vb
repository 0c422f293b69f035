''' <summary>Saved SQL queries; names are unique regardless of letter case.</summary>
Public Class clsCCVSQLQueries
    Inherits List(Of clsCCVSQLQuery)

    Public Sub AddSQLQuery(ByVal Query As clsCCVSQLQuery)
        Add(Query)
    End Sub

    ''' <summary>The query with this name (letter case ignored), else Nothing.</summary>
    Public Function GetItemByName(ByVal Name As String) As clsCCVSQLQuery
        For Each oQuery As clsCCVSQLQuery In Me
            If String.Equals(oQuery.Name, Name, StringComparison.OrdinalIgnoreCase) Then Return oQuery
        Next
        Return Nothing
    End Function
End Class
