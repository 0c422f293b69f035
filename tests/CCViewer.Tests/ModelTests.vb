' The model reads and writes through the shared basCCViewerDB.CurrentDB, so test classes must not
' open databases at the same time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The object model: profiles, episodes and series saved to and read back from a database.
''' </summary>
Public Class ModelTests
    Inherits MainFormFixture

    ''' <summary>
    ''' Each test gets its own temporary folder (prefix "ccvmodel_") with a new model.db3, and the
    ''' fixture's Dispose deletes both.
    ''' </summary>
    Public Sub New()
        MyBase.New("ccvmodel_", "model.db3")
    End Sub

    ''' <summary>
    ''' The cast is added in a fixed order (Skerritt, the "[DivGroup]" divider, Weaver), and the
    ''' read-back test relies on that order by index: Cast(1) is the divider and Cast(2) is Weaver.
    ''' </summary>
    Private Function SaveSampleProfile() As clsCCVProfile
        Dim oProfile As New clsCCVProfile
        oProfile.Title = "Alien"
        oProfile.ProductionYear = 1979
        oProfile.Cast.AddCredit(New clsCCVCredit("Tom Skerritt", "Dallas"))
        oProfile.Cast.AddCredit(New clsCCVCredit("Crew of the Nostromo", "[DivGroup]"))
        Dim oCredit As New clsCCVCredit("Sigourney Weaver", "Ripley")
        ' Only this credit gets a BirthYear, so its survival through save and load can be checked
        ' on its own.
        oCredit.BirthYear = 1949
        oProfile.Cast.AddCredit(oCredit)
        oProfile.Crew.AddCredit(New clsCCVCredit("Ridley Scott", "Director"))
        Dim oEvent As New clsCCVEvent
        oEvent.EventType = "Watched"
        oEvent.Timestamp = New Date(2020, 5, 1, 20, 15, 0)
        oProfile.Events.AddEvent(oEvent)
        Dim oDisc As New clsCCVDisc
        oDisc.DescriptionA = "Main feature"
        oDisc.DualLayeredA = True
        oProfile.Discs.Add(oDisc)
        ' The callers read ProfileID after this save, so SaveToDB is expected to assign it.
        mDB.SaveToDB(oProfile)
        Return oProfile
    End Function

    <Fact>
    Public Sub ProfileIsReadBackWithItsLists()
        Dim strID As String = SaveSampleProfile().ProfileID

        ' The constructor with an ID loads from the database, so every assert below checks the
        ' stored data, not the object that was saved.
        Dim oLoaded As New clsCCVProfile(strID)
        Assert.True(oLoaded.IsInDatabase)
        Assert.Equal("Alien", oLoaded.Title)
        Assert.Equal(1979, oLoaded.ProductionYear)
        Assert.Equal(3, oLoaded.Cast.Count)
        Assert.Equal("[DivGroup]", oLoaded.Cast(1).Role)
        Assert.Equal("Sigourney Weaver", oLoaded.Cast(2).FullName)
        ' LastName is never set, yet the test expects "Weaver", taken from the FullName "Sigourney
        ' Weaver".
        Assert.Equal("Weaver", oLoaded.Cast(2).LastName)
        Assert.Equal(1949, oLoaded.Cast(2).BirthYear)
        Assert.True(oLoaded.Cast.IsCast)
        Assert.Equal("Director", oLoaded.Crew.Item(0).Role)
        Assert.Equal(1, oLoaded.Crew.Count)
        Assert.Equal("Watched", oLoaded.Events(0).EventType)
        Assert.Equal(New Date(2020, 5, 1, 20, 15, 0), oLoaded.Events(0).Timestamp)
        Assert.True(oLoaded.Discs(0).DualLayeredA)
        Assert.Equal("Main feature", oLoaded.Discs(0).DescriptionA)
        ' An unknown key yields a profile with IsInDatabase False rather than an exception.
        Assert.False(New clsCCVProfile("Key_missing").IsInDatabase)
    End Sub

    <Fact>
    Public Sub EpisodeBelongsToItsSeriesAndProfile()
        ' The show is saved first, so its SeriesID exists before the episode refers to it.
        Dim oShow As New clsCCVTVShow
        oShow.Title = "Firefly"
        mDB.SaveToDB(oShow)
        Dim oEpisode As New clsCCVEpisode
        oEpisode.SeriesID = oShow.SeriesID
        oEpisode.Season = "Season 1"
        oEpisode.EpisodeNumber = 2
        oEpisode.Title = "The Train Job"
        oEpisode.Cast.AddCredit(New clsCCVCredit("Nathan Fillion", "Mal"))
        mDB.SaveToDB(oEpisode)
        Dim oProfile As New clsCCVProfile
        oProfile.Title = "Firefly: The Complete Series"
        ' The profile links an episode that is already saved instead of owning a new one.
        oProfile.Episodes.AddEpisode(oEpisode)
        mDB.SaveToDB(oProfile)

        Dim oShowLoaded As clsCCVTVShow = mDB.GetTVShows.ItemByID(oShow.SeriesID)
        Assert.Equal("Firefly", oShowLoaded.Title)
        Assert.Equal("The Train Job", oShowLoaded.Episodes(0).Title)
        Assert.Equal(2, oShowLoaded.Episodes(0).EpisodeNumber)
        Assert.Equal("Mal", mDB.GetTVShows.GetEpisodeByID(oEpisode.EpisodeID).Cast(0).Role)
        Assert.Equal(oEpisode.EpisodeID, New clsCCVProfile(oProfile.ProfileID).Episodes(0).EpisodeID)
        ' Parents lists the IDs of the profiles that hold the episode; here there is only the one.
        Assert.Equal(oProfile.ProfileID, New clsCCVEpisode(oEpisode.EpisodeID).Parents(0))

        ' The removal must reach both links: the series' episode list and the profile's episode
        ' list are both expected empty afterwards.
        mDB.RemoveEpisode(oEpisode.EpisodeID)
        Assert.Equal(0, mDB.GetTVShows.ItemByID(oShow.SeriesID).Episodes.Count)
        Assert.Equal(0, New clsCCVProfile(oProfile.ProfileID).Episodes.Count)
    End Sub
End Class
