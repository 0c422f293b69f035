''' <summary>Review marks 0-10 of a profile or episode (table Reviews).</summary>
Public Class clsCCVReview
    Public Property Film As Integer = 0
    Public Property Video As Integer = 0
    Public Property Audio As Integer = 0
    Public Property Extras As Integer = 0

    Friend Shared Function Load(ByVal ID As String) As clsCCVReview
        Dim oReview As New clsCCVReview
        ' Only the first row is used. With no row all four marks stay 0, which looks the same as a
        ' review of zeros.
        Dim dt As DataTable = ModelQuery("SELECT Film, Video, Audio, Extras FROM Reviews WHERE ProfileID = ?", ID)
        If dt.Rows.Count > 0 Then
            oReview.Film = ModelInt(dt.Rows(0), "Film")
            oReview.Video = ModelInt(dt.Rows(0), "Video")
            oReview.Audio = ModelInt(dt.Rows(0), "Audio")
            oReview.Extras = ModelInt(dt.Rows(0), "Extras")
        End If
        Return oReview
    End Function

    Friend Sub Save(ByVal DB As clsCCVDB, ByVal ID As String)
        ' Delete then insert replaces any earlier row. A row is written even when every mark is 0,
        ' so an unreviewed profile gets one on save.
        DB.ExecuteSQL("DELETE FROM Reviews WHERE ProfileID = ?", ID)
        DB.ExecuteSQL("INSERT INTO Reviews (ProfileID, Film, Video, Audio, Extras) VALUES (?, ?, ?, ?, ?)", ID, Film, Video, Audio, Extras)
    End Sub
End Class
