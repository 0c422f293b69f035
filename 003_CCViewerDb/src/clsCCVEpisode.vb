''' <summary>
''' One TV episode (table Episodes). Its child rows share the profile tables, with the EpisodeID in
''' the ProfileID column; credits are in TVCastCrew. Lists load on first use; Nothing reloads.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)>
Partial Public Class clsCCVEpisode
    Private mIsInDatabase As Boolean = False
    Private mRating As clsCCVRating = New clsCCVRating
    Private mCast As clsCCVCredits
    Private mCrew As clsCCVCredits
    Private mLocks As clsCCVLocks
    Private mFeatures As clsCCVFeatures
    Private mGenres As clsCCVGenres
    Private mSubtitles As clsCCVSubtitles
    Private mStudios As clsCCVStudios
    Private mAudioTracks As clsCCVAudioTracks
    Private mVideoFormat As clsCCVVideoFormat
    Private mAdditionalInfos As clsCCVInfos
    Private mMetaInfos As clsCCVInfos
    Private mEvents As clsCCVEvents
    Private mReview As clsCCVReview
    Private mTags As clsCCVTags
    Private mParents As List(Of String)

    ''' <summary>A new, empty episode with a fresh ID.</summary>
    Public Sub New()
        EpisodeID = ModelNewID()
        mCast = New clsCCVCredits(True)
        mCrew = New clsCCVCredits(False)
        mLocks = New clsCCVLocks
        mFeatures = New clsCCVFeatures
        mGenres = New clsCCVGenres
        mSubtitles = New clsCCVSubtitles
        mStudios = New clsCCVStudios
        mAudioTracks = New clsCCVAudioTracks
        mVideoFormat = New clsCCVVideoFormat
        mAdditionalInfos = New clsCCVInfos
        mMetaInfos = New clsCCVInfos
        mEvents = New clsCCVEvents
        mReview = New clsCCVReview
        mTags = New clsCCVTags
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

    Public Property Rating() As clsCCVRating
        Get
            Return mRating
        End Get
        Set(ByVal value As clsCCVRating)
            If value Is Nothing Then value = New clsCCVRating
            mRating = value
        End Set
    End Property

    Public Property Cast() As clsCCVCredits
        Get
            If mCast Is Nothing Then mCast = clsCCVCredits.Load(EpisodeID, True, True)
            Return mCast
        End Get
        Set(ByVal value As clsCCVCredits)
            mCast = value
        End Set
    End Property

    Public Property Crew() As clsCCVCredits
        Get
            If mCrew Is Nothing Then mCrew = clsCCVCredits.Load(EpisodeID, True, False)
            Return mCrew
        End Get
        Set(ByVal value As clsCCVCredits)
            mCrew = value
        End Set
    End Property

    Public ReadOnly Property Locks() As clsCCVLocks
        Get
            If mLocks Is Nothing Then mLocks = clsCCVLocks.Load(EpisodeID)
            Return mLocks
        End Get
    End Property

    Public Property Features() As clsCCVFeatures
        Get
            If mFeatures Is Nothing Then mFeatures = clsCCVFeatures.Load(EpisodeID)
            Return mFeatures
        End Get
        Set(ByVal value As clsCCVFeatures)
            mFeatures = value
        End Set
    End Property

    Public Property Genres() As clsCCVGenres
        Get
            If mGenres Is Nothing Then mGenres = clsCCVGenres.Load(EpisodeID)
            Return mGenres
        End Get
        Set(ByVal value As clsCCVGenres)
            mGenres = value
        End Set
    End Property

    Public Property Subtitles() As clsCCVSubtitles
        Get
            If mSubtitles Is Nothing Then mSubtitles = clsCCVSubtitles.Load(EpisodeID)
            Return mSubtitles
        End Get
        Set(ByVal value As clsCCVSubtitles)
            mSubtitles = value
        End Set
    End Property

    Public Property Studios() As clsCCVStudios
        Get
            If mStudios Is Nothing Then mStudios = clsCCVStudios.Load(EpisodeID)
            Return mStudios
        End Get
        Set(ByVal value As clsCCVStudios)
            mStudios = value
        End Set
    End Property

    Public Property AudioTracks() As clsCCVAudioTracks
        Get
            If mAudioTracks Is Nothing Then mAudioTracks = clsCCVAudioTracks.Load(EpisodeID)
            Return mAudioTracks
        End Get
        Set(ByVal value As clsCCVAudioTracks)
            mAudioTracks = value
        End Set
    End Property

    Public ReadOnly Property VideoFormat() As clsCCVVideoFormat
        Get
            If mVideoFormat Is Nothing Then mVideoFormat = clsCCVVideoFormat.Load(EpisodeID)
            Return mVideoFormat
        End Get
    End Property

    Public Property AdditionalInfos() As clsCCVInfos
        Get
            If mAdditionalInfos Is Nothing Then mAdditionalInfos = clsCCVInfos.LoadAdditional(EpisodeID)
            Return mAdditionalInfos
        End Get
        Set(ByVal value As clsCCVInfos)
            mAdditionalInfos = value
        End Set
    End Property

    Public ReadOnly Property MetaInfos() As clsCCVInfos
        Get
            If mMetaInfos Is Nothing Then mMetaInfos = clsCCVInfos.LoadMeta(EpisodeID)
            Return mMetaInfos
        End Get
    End Property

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

    Public Property Events() As clsCCVEvents
        Get
            If mEvents Is Nothing Then mEvents = clsCCVEvents.Load(EpisodeID)
            Return mEvents
        End Get
        Set(ByVal value As clsCCVEvents)
            mEvents = value
        End Set
    End Property

    Public ReadOnly Property Review() As clsCCVReview
        Get
            If mReview Is Nothing Then mReview = clsCCVReview.Load(EpisodeID)
            Return mReview
        End Get
    End Property

    Public ReadOnly Property Tags() As clsCCVTags
        Get
            If mTags Is Nothing Then mTags = clsCCVTags.Load(EpisodeID)
            Return mTags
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

    Public ReadOnly Property IsInDatabase() As Boolean
        Get
            Return mIsInDatabase
        End Get
    End Property

    Public Function GetFrontCoverPath() As String
        Return ModelCoverPath(EpisodeID, True)
    End Function

    Public Function GetBackCoverPath() As String
        Return ModelCoverPath(EpisodeID, False)
    End Function

    Public Function GetGalleryFolder() As String
        Return ModelGalleryFolder(EpisodeID)
    End Function

    Public Function GetGalleryImages() As Collection
        Return ModelGalleryImages(EpisodeID)
    End Function

    Public Sub Save()
        CurrentDB.SaveToDB(Me)
    End Sub

    ''' <summary>Forgets the assigned profiles, so Parents is read again.</summary>
    Friend Sub ResetParents()
        mParents = Nothing
    End Sub

    Friend Sub MarkRemoved()
        mIsInDatabase = False
    End Sub

    ''' <summary>Writes the Episodes row and every loaded child list.</summary>
    Friend Sub SaveTo(ByVal DB As clsCCVDB)
        DB.ExecuteSQL("DELETE FROM Episodes WHERE EpisodeID = ?", EpisodeID)
        DB.ExecuteSQL("INSERT INTO Episodes (EpisodeID, EpisodeNo, EpisodeTitle, EpisodeOriginalTitle, Season, Overview, Runtime, Rating, Airdate, Notes, SeriesID, RatingSystem, RatingDetails) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                      EpisodeID, EpisodeNumber, Title, OriginalTitle, Season, Overview, RunningTime, mRating.Rating, AirDate, Notes, SeriesID,
                      mRating.RatingSystem, mRating.RatingDetails)
        If mCast IsNot Nothing Then mCast.Save(DB, EpisodeID, True, True)
        If mCrew IsNot Nothing Then mCrew.Save(DB, EpisodeID, True, False)
        If mLocks IsNot Nothing Then mLocks.Save(DB, EpisodeID)
        If mFeatures IsNot Nothing Then mFeatures.Save(DB, EpisodeID)
        If mGenres IsNot Nothing Then mGenres.Save(DB, EpisodeID)
        If mSubtitles IsNot Nothing Then mSubtitles.Save(DB, EpisodeID)
        If mStudios IsNot Nothing Then mStudios.Save(DB, EpisodeID)
        If mAudioTracks IsNot Nothing Then mAudioTracks.Save(DB, EpisodeID)
        If mVideoFormat IsNot Nothing Then mVideoFormat.Save(DB, EpisodeID)
        If mAdditionalInfos IsNot Nothing Then mAdditionalInfos.SaveAdditional(DB, EpisodeID)
        If mMetaInfos IsNot Nothing Then mMetaInfos.SaveMeta(DB, EpisodeID)
        If mEvents IsNot Nothing Then mEvents.Save(DB, EpisodeID)
        If mReview IsNot Nothing Then mReview.Save(DB, EpisodeID)
        If mTags IsNot Nothing Then mTags.Save(DB, EpisodeID)
        mIsInDatabase = True
    End Sub
End Class
