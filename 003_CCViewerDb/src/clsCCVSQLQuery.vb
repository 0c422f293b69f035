''' <summary>A saved SQL query (table SQLQueries); IsFilter marks a query with a ProfileID column.</summary>
Public Class clsCCVSQLQuery
    Public Property Name As String = ""
    Public Property Statement As String = ""
    Public Property IsFilter As Boolean = False
End Class
