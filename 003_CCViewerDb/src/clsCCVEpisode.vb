''' <summary>
''' One TV episode (table Episodes). Its child rows share the profile tables, with the EpisodeID in
''' the ProfileID column; credits are in TVCastCrew. Lists load on first use; Nothing reloads.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)>
Partial Public Class clsCCVEpisode
    Inherits clsCCVMediaItem

    Private mParents As List(Of String)

    ''' <summary>A new, empty episode with a fresh ID.</summary>
    Public Sub New()
        EpisodeID = ModelNewID()
        NewChildLists()
    End Sub

    ''' <summary>Loads the episode EpisodeID from CurrentDB.</summary>
    Public Sub New(ByVal EpisodeID As String)
        Me.EpisodeID = EpisodeID
        Dim dt As DataTable = ModelQuery("SELECT * FROM Episodes WHERE EpisodeID = ?", EpisodeID)
        If dt.Rows.Count > 0 Then LoadFromRow(dt.Rows(0))
    End Sub

    Friend Sub New(ByVal Row As DataRow)
        LoadFromRow(Row)
    End Sub

    Private Sub LoadFromRow(ByVal row As DataRow)
        EpisodeID = ModelStr(row, "EpisodeID")
        EpisodeNumber = ModelInt(row, "EpisodeNo")
        Title = ModelStr(row, "EpisodeTitle")
        OriginalTitle = ModelStr(row, "EpisodeOriginalTitle")
        Season = ModelStr(row, "Season")
        Overview = ModelStr(row, "Overview")
        RunningTime = ModelInt(row, "Runtime")
        mRating.Rating = ModelStr(row, "Rating")
        mRating.RatingSystem = ModelStr(row, "RatingSystem")
        mRating.RatingDetails = ModelStr(row, "RatingDetails")
        AirDate = ModelDate(row, "Airdate")
        Notes = ModelStr(row, "Notes")
        SeriesID = ModelStr(row, "SeriesID")
        mIsInDatabase = True
    End Sub

    Public Property EpisodeID As String = ""
    Public Property SeriesID As String = ""
    Public Property Title As String = ""
    Public Property OriginalTitle As String = ""
    ''' <summary>Season name, e.g. "Season 1".</summary>
    Public Property Season As String = ""
    Public Property EpisodeNumber As Integer = 0
    Public Property RunningTime As Integer = 0
    Public Property AirDate As Date = ModelNoDate
    Public Property Overview As String = ""
    Public Property Notes As String = ""

    ''' <summary>Awards of the series whose EpisodeNameSongTitle is this episode's title.</summary>
    Public ReadOnly Property Awards() As clsCCVAwards
        Get
            Dim oAwards As New clsCCVAwards
            If CurrentDB Is Nothing OrElse Not CurrentDB.IsDBOpen Then Return oAwards
            Dim oShow As clsCCVTVShow = CurrentDB.GetTVShows.ItemByID(SeriesID)
            If oShow Is Nothing Then Return oAwards
            For Each oAward As clsCCVAward In CurrentDB.GetMovieAwards(If(oShow.OriginalTitle <> "", oShow.OriginalTitle, oShow.Title), 0)
                If oAward.EpisodeNameSongTitle <> "" And (oAward.EpisodeNameSongTitle = Title Or oAward.EpisodeNameSongTitle = OriginalTitle) Then
                    oAwards.AddAward(oAward)
                End If
            Next
            Return oAwards
        End Get
    End Property

    ''' <summary>IDs of the profiles this episode is assigned to (table Profile2Episodes).</summary>
    Public ReadOnly Property Parents() As List(Of String)
        Get
            If mParents Is Nothing Then
                mParents = New List(Of String)
                For Each row As DataRow In ModelQuery("SELECT ProfileID FROM Profile2Episodes WHERE EpisodeID = ?", EpisodeID).Rows
                    mParents.Add(ModelStr(row, "ProfileID"))
                Next
            End If
            Return mParents
        End Get
    End Property

    Protected Overrides Function GetItemID() As String
        Return EpisodeID
    End Function

    Protected Overrides Function IsEpisode() As Boolean
        Return True
    End Function

    Public Sub Save()
        CurrentDB.SaveToDB(Me)
    End Sub

    ''' <summary>Forgets the assigned profiles, so Parents is read again.</summary>
    Friend Sub ResetParents()
        mParents = Nothing
    End Sub

    ''' <summary>Writes the Episodes row and every loaded child list.</summary>
    Friend Sub SaveTo(ByVal DB As clsCCVDB)
        DB.ExecuteSQL("DELETE FROM Episodes WHERE EpisodeID = ?", EpisodeID)
        DB.ExecuteSQL("INSERT INTO Episodes (EpisodeID, EpisodeNo, EpisodeTitle, EpisodeOriginalTitle, Season, Overview, Runtime, Rating, Airdate, Notes, SeriesID, RatingSystem, RatingDetails) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                      EpisodeID, EpisodeNumber, Title, OriginalTitle, Season, Overview, RunningTime, mRating.Rating, AirDate, Notes, SeriesID,
                      mRating.RatingSystem, mRating.RatingDetails)
        SaveChildLists(DB)
        mIsInDatabase = True
    End Sub
End Class
