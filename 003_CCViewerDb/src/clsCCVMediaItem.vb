''' <summary>
''' What a profile and an episode share: the rating and the child lists kept in the profile tables
''' under the item's ID (an episode's credits are in TVCastCrew). Lists load on first use; Nothing reloads.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)>
Public MustInherit Class clsCCVMediaItem
    ''' <summary>
    ''' Protected, so only derived classes can set it to True; MarkRemoved sets it back to False.
    ''' </summary>
    Protected mIsInDatabase As Boolean = False
    ''' <summary>
    ''' The only child created at once. Because the setter swaps Nothing for a new rating, Rating
    ''' does not give Nothing through this class's members.
    ''' </summary>
    Protected mRating As clsCCVRating = New clsCCVRating
    ''' <summary>
    ''' Each list field from here on is Nothing until its first read or NewChildLists. Nothing means
    ''' two things: "load from the database on the next get" and "skip in SaveChildLists".
    ''' </summary>
    Protected mCast As clsCCVCredits
    Protected mCrew As clsCCVCredits
    Protected mLocks As clsCCVLocks
    Protected mFeatures As clsCCVFeatures
    Protected mGenres As clsCCVGenres
    Protected mSubtitles As clsCCVSubtitles
    Protected mStudios As clsCCVStudios
    Protected mAudioTracks As clsCCVAudioTracks
    Protected mVideoFormat As clsCCVVideoFormat
    Protected mAdditionalInfos As clsCCVInfos
    Protected mMetaInfos As clsCCVInfos
    Protected mEvents As clsCCVEvents
    Protected mReview As clsCCVReview
    Protected mTags As clsCCVTags

    ''' <summary>The ID the child rows are kept under (ProfileID or EpisodeID).</summary>
    Protected MustOverride Function GetItemID() As String

    ''' <summary>True for an episode: its credits are in TVCastCrew.</summary>
    Protected MustOverride Function IsEpisode() As Boolean

    ''' <summary>Gives the shared child lists of a new item empty lists.</summary>
    Protected Sub NewChildLists()
        ' Without these empty lists, the first get on a new item would query the database for an
        ' ID with no rows, and SaveChildLists would skip every list never read. True marks the
        ' cast list and False the crew list, matching the flags Cast and Crew pass to Load and
        ' Save.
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

    Public Property Rating() As clsCCVRating
        Get
            Return mRating
        End Get
        Set(ByVal value As clsCCVRating)
            ' Replaces Nothing with an empty rating, so a caller can clear the rating without the
            ' getter ever returning Nothing.
            If value Is Nothing Then value = New clsCCVRating
            mRating = value
        End Set
    End Property

    Public Property Cast() As clsCCVCredits
        Get
            ' IsEpisode decides whether the credits come from TVCastCrew; the last True asks for
            ' cast rather than crew.
            If mCast Is Nothing Then mCast = clsCCVCredits.Load(GetItemID(), IsEpisode(), True)
            Return mCast
        End Get
        Set(ByVal value As clsCCVCredits)
            ' Setting Nothing makes the next get reload the stored credits and stops
            ' SaveChildLists from writing the cast.
            mCast = value
        End Set
    End Property

    Public Property Crew() As clsCCVCredits
        Get
            If mCrew Is Nothing Then mCrew = clsCCVCredits.Load(GetItemID(), IsEpisode(), False)
            Return mCrew
        End Get
        Set(ByVal value As clsCCVCredits)
            mCrew = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only: the loaded list is changed in place, and no setter exists to reset it from
    ''' outside.
    ''' </summary>
    Public ReadOnly Property Locks() As clsCCVLocks
        Get
            If mLocks Is Nothing Then mLocks = clsCCVLocks.Load(GetItemID())
            Return mLocks
        End Get
    End Property

    Public Property Features() As clsCCVFeatures
        Get
            If mFeatures Is Nothing Then mFeatures = clsCCVFeatures.Load(GetItemID())
            Return mFeatures
        End Get
        Set(ByVal value As clsCCVFeatures)
            mFeatures = value
        End Set
    End Property

    Public Property Genres() As clsCCVGenres
        Get
            If mGenres Is Nothing Then mGenres = clsCCVGenres.Load(GetItemID())
            Return mGenres
        End Get
        Set(ByVal value As clsCCVGenres)
            mGenres = value
        End Set
    End Property

    Public Property Subtitles() As clsCCVSubtitles
        Get
            If mSubtitles Is Nothing Then mSubtitles = clsCCVSubtitles.Load(GetItemID())
            Return mSubtitles
        End Get
        Set(ByVal value As clsCCVSubtitles)
            mSubtitles = value
        End Set
    End Property

    Public Property Studios() As clsCCVStudios
        Get
            If mStudios Is Nothing Then mStudios = clsCCVStudios.Load(GetItemID())
            Return mStudios
        End Get
        Set(ByVal value As clsCCVStudios)
            mStudios = value
        End Set
    End Property

    Public Property AudioTracks() As clsCCVAudioTracks
        Get
            If mAudioTracks Is Nothing Then mAudioTracks = clsCCVAudioTracks.Load(GetItemID())
            Return mAudioTracks
        End Get
        Set(ByVal value As clsCCVAudioTracks)
            mAudioTracks = value
        End Set
    End Property

    Public ReadOnly Property VideoFormat() As clsCCVVideoFormat
        Get
            If mVideoFormat Is Nothing Then mVideoFormat = clsCCVVideoFormat.Load(GetItemID())
            Return mVideoFormat
        End Get
    End Property

    Public Property AdditionalInfos() As clsCCVInfos
        Get
            ' Each get makes a new copy, so two reads give two separate lists. Changes reach
            ' mAdditionalInfos only through AddOrUpdateInfo on a copy or by assigning a list back
            ' through the setter.
            If mAdditionalInfos Is Nothing Then mAdditionalInfos = clsCCVInfos.LoadAdditional(GetItemID())
            ' A copy: the editors change the infos they are handed, and a Cancel must not keep that.
            Return mAdditionalInfos.Copy()
        End Get
        Set(ByVal value As clsCCVInfos)
            ' The given list is stored as it is and SaveChildLists writes it. A copy handed out
            ' earlier still sends its AddOrUpdateInfo calls to the list that was replaced.
            mAdditionalInfos = value
        End Set
    End Property

    Public ReadOnly Property MetaInfos() As clsCCVInfos
        Get
            ' Unlike AdditionalInfos, this returns the loaded list itself, so changes to it are
            ' kept and saved.
            If mMetaInfos Is Nothing Then mMetaInfos = clsCCVInfos.LoadMeta(GetItemID())
            Return mMetaInfos
        End Get
    End Property

    Public Property Events() As clsCCVEvents
        Get
            ' clsCCVEvents.Load returns the events oldest first.
            If mEvents Is Nothing Then mEvents = clsCCVEvents.Load(GetItemID())
            Return mEvents
        End Get
        Set(ByVal value As clsCCVEvents)
            mEvents = value
        End Set
    End Property

    Public ReadOnly Property Review() As clsCCVReview
        Get
            If mReview Is Nothing Then mReview = clsCCVReview.Load(GetItemID())
            Return mReview
        End Get
    End Property

    Public ReadOnly Property Tags() As clsCCVTags
        Get
            If mTags Is Nothing Then mTags = clsCCVTags.Load(GetItemID())
            Return mTags
        End Get
    End Property

    ''' <summary>False for an item that is not (or no longer) stored, e.g. a dangling boxset child.</summary>
    Public ReadOnly Property IsInDatabase() As Boolean
        Get
            Return mIsInDatabase
        End Get
    End Property

    Public Function GetFrontCoverPath() As String
        ' True asks for the front cover and False (in GetBackCoverPath) for the back; both depend
        ' only on the item's ID.
        Return ModelCoverPath(GetItemID(), True)
    End Function

    Public Function GetBackCoverPath() As String
        Return ModelCoverPath(GetItemID(), False)
    End Function

    Public Function GetGalleryFolder() As String
        Return ModelGalleryFolder(GetItemID())
    End Function

    ''' <summary>File names (without folder) of the images in the gallery folder.</summary>
    Public Function GetGalleryImages() As Collection
        ' Collection is the Visual Basic Collection, whose items are numbered from 1.
        Return ModelGalleryImages(GetItemID())
    End Function

    Friend Sub MarkRemoved()
        ' Only the flag changes; the loaded lists and the stored rows stay as they are.
        mIsInDatabase = False
    End Sub

    ''' <summary>Writes every shared child list that is loaded; a list never read is left as it is.</summary>
    Protected Sub SaveChildLists(ByVal DB As clsCCVDB)
        ' Lists set to Nothing through a setter, or never read, are skipped, so their stored rows
        ' keep their old content.
        Dim strID As String = GetItemID()
        If mLocks IsNot Nothing Then mLocks.Save(DB, strID)
        If mFeatures IsNot Nothing Then mFeatures.Save(DB, strID)
        If mGenres IsNot Nothing Then mGenres.Save(DB, strID)
        If mSubtitles IsNot Nothing Then mSubtitles.Save(DB, strID)
        If mStudios IsNot Nothing Then mStudios.Save(DB, strID)
        ' Cast and crew are written with the same episode and cast flags they were loaded with, so
        ' each goes back to the rows it came from.
        If mCast IsNot Nothing Then mCast.Save(DB, strID, IsEpisode(), True)
        If mCrew IsNot Nothing Then mCrew.Save(DB, strID, IsEpisode(), False)
        If mAudioTracks IsNot Nothing Then mAudioTracks.Save(DB, strID)
        If mVideoFormat IsNot Nothing Then mVideoFormat.Save(DB, strID)
        ' Saves the stored list, not one of the copies the getter hands out. Edits made on such a
        ' copy by any means other than AddOrUpdateInfo are not saved unless the copy is assigned
        ' back.
        If mAdditionalInfos IsNot Nothing Then mAdditionalInfos.SaveAdditional(DB, strID)
        If mMetaInfos IsNot Nothing Then mMetaInfos.SaveMeta(DB, strID)
        If mEvents IsNot Nothing Then mEvents.Save(DB, strID)
        If mReview IsNot Nothing Then mReview.Save(DB, strID)
        If mTags IsNot Nothing Then mTags.Save(DB, strID)
    End Sub
End Class
