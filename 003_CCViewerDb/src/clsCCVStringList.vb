''' <summary>
''' Names of a profile or episode stored one row each (ProfileID, Column) in Table: the base of
''' clsCCVFeatures, clsCCVGenres and clsCCVSubtitles.
''' </summary>
Public MustInherit Class clsCCVStringList(Of T As {clsCCVStringList(Of T), New})
    Inherits List(Of String)

    Private ReadOnly mTable As String
    Private ReadOnly mColumn As String

    Protected Sub New(ByVal Table As String, ByVal Column As String)
        mTable = Table
        mColumn = Column
    End Sub

    Public Function ToList() As List(Of String)
        Return New List(Of String)(Me)
    End Function

    Friend Shared Function Load(ByVal ID As String) As T
        Dim oList As New T
        For Each row As DataRow In ModelQuery("SELECT " & oList.mColumn & " FROM " & oList.mTable & " WHERE ProfileID = ?", ID).Rows
            oList.Add(ModelStr(row, oList.mColumn))
        Next
        Return oList
    End Function

    Friend Sub Save(ByVal DB As clsCCVDB, ByVal ID As String)
        DB.ExecuteSQL("DELETE FROM " & mTable & " WHERE ProfileID = ?", ID)
        For Each strValue As String In Me
            DB.ExecuteSQL("INSERT INTO " & mTable & " (ProfileID, " & mColumn & ") VALUES (?, ?)", ID, strValue)
        Next
    End Sub
End Class
