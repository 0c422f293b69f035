Imports System.Drawing

''' <summary>
''' Editing jobs of the main window (profiles, episodes, series, cast and crew, tags, review,
''' events), run through frmMain's own handlers on a small database; each result is read back
''' from the database afterwards. Dialogs the handlers show are answered from a timer.
''' </summary>
Public Class EditJobTests
    Inherits MainFormFixture

    ''' <summary>
    ''' ID of the seeded "Alien" profile, filled in by SaveToDB in the constructor; most tests show
    ''' this profile or query its rows.
    ''' </summary>
    Private mProfileID As String
    ''' <summary>
    ''' ID of the seeded series "Space Show", which holds the one episode "Pilot"; ShowSeries finds
    ''' the series by it.
    ''' </summary>
    Private mSeriesID As String

    ''' <summary>
    ''' Seeds exactly one profile with one cast credit and one series with one episode carrying one
    ''' cast credit, one crew credit and one genre. Tests rely on these counts: removing the single
    ''' profile empties Profiles, removing the single credit leaves no CastCrew row, and the new
    ''' episode after "Pilot" gets number 2.
    ''' </summary>
    Public Sub New()
        MyBase.New("ccvedit_", "edit.db3")
        Dim oProfile As New clsCCVProfile With {.Title = "Alien", .SortTitle = "Alien", .ProductionYear = 1979}
        oProfile.Cast.AddCredit(New clsCCVCredit("Sigourney Weaver", "Ripley"))
        mDB.SaveToDB(oProfile)
        mProfileID = oProfile.ProfileID
        Dim oShow As New clsCCVTVShow With {.Title = "Space Show", .SortTitle = "Space Show"}
        mDB.SaveToDB(oShow)
        mSeriesID = oShow.SeriesID
        Dim oEpisode As New clsCCVEpisode With {.SeriesID = mSeriesID, .Title = "Pilot", .Season = "Season 1", .EpisodeNumber = 1, .AirDate = New Date(2001, 3, 5)}
        oEpisode.Cast.AddCredit(New clsCCVCredit("Ann Actor", "Captain"))
        oEpisode.Crew.AddCredit(New clsCCVCredit("Dan Director", "Director"))
        oEpisode.Genres.Add("Drama")
        mDB.SaveToDB(oEpisode)
        mDB.WriteDbInfo("ShowOverview", "0")
        ' Closing and reopening before the window is shown makes it load the stored rows, as a new
        ' session would, rather than the objects built above.
        mDB.Close()
        mDB.Open(mPath)
        ShowMainForm()
    End Sub

    ''' <summary>
    ''' intLoanPeriod is a shared field (it is set with a Nothing target), so the 14 that
    ''' AddBorrowedEventSetsLoanDue puts there would otherwise carry into later tests in the same
    ''' process; it is reset before the fixture tears down.
    ''' </summary>
    Public Overrides Sub Dispose()
        mGlobals.GetField("intLoanPeriod").SetValue(Nothing, 0)
        MyBase.Dispose()
    End Sub

#Region "Helpers"
    ''' <summary>Clicks Handler and answers its message box with Yes.</summary>
    Private Sub ClickAnsweringYes(ByVal Handler As String)
        ' The answer is queued before the click because the handler blocks in its modal box until
        ' the timer answers it; queued afterwards, it would never be reached.
        AnswerDialogs(Answer(DialogResult.Yes))
        Click(Handler)
    End Sub

    ''' <summary>Clicks Handler, answers Yes and checks that each query finds no row (for Value) in the reopened database.</summary>
    Private Sub AssertRemovedBy(ByVal Handler As String, ByVal Value As Object, ByVal ParamArray Queries() As String)
        ' Every query is run with the same single parameter, so each must have exactly one "?"
        ' placeholder that takes Value.
        ClickAnsweringYes(Handler)
        ' Counting only after a reopen checks what was written, not what the window holds in
        ' memory.
        Reopened()
        For Each strSQL As String In Queries
            Assert.Equal(0, Count(strSQL, Value))
        Next
    End Sub

    ''' <summary>Types Title into an edit dialog's title box and presses OK.</summary>
    Private Shared Function EnterTitle(ByVal Title As String) As Action(Of Form)
        ' A lambda is returned so AnswerDialogs can run it once the dialog is open; Find with True
        ' also searches nested containers, and index 0 throws if the dialog has no textTitle box.
        Return Sub(f)
                   CType(f.Controls.Find("textTitle", True)(0), TextBox).Text = Title
                   Press("btOK")(f)
               End Sub
    End Function

    ''' <summary>Lends the profile to Bob, 6 days overdue, runs Job and returns the list of the loan-due window it shows.</summary>
    Private Function OverdueList(ByVal Job As Action) As ListView
        ' The loan started 20 days ago and fell due 6 days ago, so the loan-due window reports 6
        ' overdue days, which ShowLoanDueListsTheOverdueTitle checks.
        Dim oProfile As clsCCVProfile = mDB.GetProfiles.ItemByID(mProfileID)
        oProfile.Events.AddEvent(New clsCCVEvent With {.EventType = "Borrowed", .Timestamp = Now.AddDays(-20), .User = New clsCCVUser("Bob")})
        oProfile.LoanInfo.LoanDue = Now.AddDays(-6)
        mDB.SaveToDB(oProfile)
        Dim oList As ListView = Nothing
        ' The answer takes the window's first control as its list and closes the window; if Job
        ' opens no window, oList stays Nothing and the caller fails on Items.
        AnswerDialogs(Sub(f)
                          oList = CType(f.Controls(0), ListView)
                          f.Close()
                      End Sub)
        Job()
        Return oList
    End Function

    Private Function FindMenuItem(ByVal Name As String) As ToolStripMenuItem
        ' VB backs each WithEvents field with a private field whose name has a leading underscore,
        ' so the item is read from that field on the form through reflection with cFlags.
        Return CType(GetType(CCViewer.frmMain).GetField("_" & Name, cFlags).GetValue(mFrm), ToolStripMenuItem)
    End Function

    ''' <summary>Focuses the first episode in the episode list (the series must be shown).</summary>
    Private Function FocusEpisode() As clsCCVEpisode
        ' Both focus and selection are set, then DoEvents lets the queued list events run before
        ' the caller clicks an episode handler.
        Dim oList As ListView = Find(Of ListView)("listEpisodes")
        oList.FocusedItem = oList.Items(0)
        oList.Items(0).Selected = True
        Application.DoEvents()
        ' Tag holds the episode object the list shows; returning it lets tests edit it in memory
        ' or read its EpisodeID.
        Return oList.Items(0).Tag
    End Function

    Private Function SelectTab(ByVal Name As String) As ListView
        ' The page is looked up by its key, and the list is taken as the page's first control; a
        ' missing page makes SelectedTab Nothing and the Controls call throws.
        Dim tabs As TabControl = Find(Of TabControl)("tabColList")
        tabs.SelectedTab = tabs.TabPages(Name)
        Return CType(tabs.SelectedTab.Controls(0), ListView)
    End Function

    ''' <summary>Focuses the profile in the All tab and shows it, as a click on it does.</summary>
    Private Function ShowProfile(ByVal ID As String) As clsCCVProfile
        Dim oList As ListView = SelectTab("All")
        ' Items whose Tag is not a profile are skipped; First throws if no profile has the ID, so
        ' a wrong ID fails here rather than later.
        Dim oItem As ListViewItem = oList.Items.Cast(Of ListViewItem)().First(Function(i) TypeOf i.Tag Is clsCCVProfile AndAlso i.Tag.ProfileID = ID)
        oList.FocusedItem = oItem
        oItem.Selected = True
        ' The handler is called directly with the list as sender, after focus and selection are
        ' set as a click would leave them.
        CallMain("ProfileClicked", oList, EventArgs.Empty)
        ' The returned object is the one the window shows, so a test can save changes through it
        ' or check later that a cancelled dialog left it untouched.
        Return oItem.Tag
    End Function

    ''' <summary>Shows the series in the TV tab and selects its first episode.</summary>
    Private Function ShowSeries() As clsCCVTVShow
        Dim oList As ListView = SelectTab("TV_Shows")
        ' Unlike ShowProfile there is no type check: every item in the TV tab must carry a Tag
        ' with a SeriesID, or the late-bound lookup throws.
        Dim oItem As ListViewItem = oList.Items.Cast(Of ListViewItem)().First(Function(i) i.Tag.SeriesID = mSeriesID)
        oList.FocusedItem = oItem
        oItem.Selected = True
        ' The show is loaded directly, and DoEvents then lets the episode list fill before
        ' FocusEpisode reads it.
        CallMain("LoadTVShow", CType(oItem.Tag, clsCCVTVShow))
        Application.DoEvents()
        Return oItem.Tag
    End Function

    ''' <summary>The database as a new session sees it.</summary>
    Private Function Reopened() As clsCCVDB
        ' Close and Open on the same mPath; returning mDB allows chaining, as in
        ' EditAddAndRemoveTVSeries.
        mDB.Close()
        mDB.Open(mPath)
        Return mDB
    End Function

    Private Function Count(ByVal SQL As String, ByVal ParamArray Values() As Object) As Integer
        ' The values bind to the "?" placeholders in order; only the number of returned rows is
        ' used.
        Return mDB.OpenRecordSet(SQL, Values).Rows.Count
    End Function
#End Region

    <Fact>
    Public Sub AddWatchedEventIsInEvents()
        ShowProfile(mProfileID)
        ' Only the comment is typed; the event type is left as the dialog offers it, and the test
        ' expects "Watched" to be stored.
        AnswerDialogs(Sub(f)
                          CType(f.Controls.Find("textComment", True)(0), TextBox).Text = "first time"
                          Press("btOK")(f)
                      End Sub)
        Click("cmnuAddEvent_Click")

        Reopened()
        Dim dt As DataTable = mDB.OpenRecordSet("SELECT EventType, Comment FROM Events WHERE ProfileID = ?", mProfileID)
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("Watched", dt.Rows(0)("EventType"))
        Assert.Equal("first time", dt.Rows(0)("Comment"))
    End Sub

    <Fact>
    Public Sub AddBorrowedEventSetsLoanDue()
        ' With a 14-day loan period, the Borrowed event at 2024-03-01 20:00 gives a due date of
        ' 2024-03-15 20:00, the value asserted below.
        mGlobals.GetField("intLoanPeriod").SetValue(Nothing, 14)
        ' Bob has to exist as a user so the dialog's user list has an item at index 0 to tick.
        mDB.AddUser("Bob", "", "")
        ShowProfile(mProfileID)
        AnswerDialogs(Sub(f)
                          ' Index 1 of the event type list is expected to be "Borrowed", as the
                          ' final assertion reads back.
                          CType(f.Controls.Find("comboEventType", True)(0), ComboBox).SelectedIndex = 1
                          CType(f.Controls.Find("dateTimestamp", True)(0), DateTimePicker).Value = New Date(2024, 3, 1, 20, 0, 0)
                          CType(f.Controls.Find("listUsers", True)(0), CheckedListBox).SetItemChecked(0, True)
                          Press("btOK")(f)
                      End Sub)
        Click("cmnuAddEvent_Click")

        Reopened()
        Dim dt As DataTable = mDB.OpenRecordSet("SELECT UserID, LoanedDue FROM LoanInfo WHERE ProfileID = ?", mProfileID)
        Assert.Equal("Bob", dt.Rows(0)("UserID"))
        Assert.Equal(New Date(2024, 3, 15, 20, 0, 0), CDate(dt.Rows(0)("LoanedDue")))
        Assert.Equal("Borrowed", mDB.OpenRecordSet("SELECT EventType FROM Events WHERE ProfileID = ?", mProfileID).Rows(0)("EventType"))
    End Sub

    <Fact>
    Public Sub RemoveEventDeletesIt()
        ' The two events and the loan are saved through the model before the profile is shown, so
        ' the events grid lists two rows.
        Dim oProfile As clsCCVProfile = mDB.GetProfiles.ItemByID(mProfileID)
        oProfile.Events.AddEvent(New clsCCVEvent With {.EventType = "Watched", .Timestamp = New Date(2020, 1, 1)})
        oProfile.Events.AddEvent(New clsCCVEvent With {.EventType = "Borrowed", .Timestamp = New Date(2020, 2, 1)})
        oProfile.LoanInfo.LoanDue = New Date(2020, 2, 15)
        mDB.SaveToDB(oProfile)
        ShowProfile(mProfileID)
        Dim grid As DataGridView = Find(Of DataGridView)("gridEvents")
        ' The last row: the grid's current row is then past the end of the shorter list.
        grid.CurrentCell = grid.Rows(1).Cells(0)
        ' The Borrowed event in the second row is removed, leaving one row in the grid and one
        ' Events row in the database.
        ClickAnsweringYes("cmnuRemoveEvent_Click")
        Assert.Equal(1, grid.Rows.Count)

        Reopened()
        Dim dt As DataTable = mDB.OpenRecordSet("SELECT EventType FROM Events WHERE ProfileID = ?", mProfileID)
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("Watched", dt.Rows(0)("EventType"))
        ' Removing the Borrowed event ends the loan.
        Assert.Equal(0, Count("SELECT ProfileID FROM LoanInfo WHERE ProfileID = ?", mProfileID))
    End Sub

    <Fact>
    Public Sub AddProfileSavesTheNewProfile()
        SelectTab("All")
        ' The new profile's dialog is answered with the title "Brazil"; a count of exactly 1 also
        ' shows the save ran once.
        AnswerDialogs(EnterTitle("Brazil"))
        Click("cmnuAddProfile_Click")

        Reopened()
        Assert.Equal(1, Count("SELECT ProfileID FROM Profiles WHERE Title = ?", "Brazil"))
    End Sub

    <Fact>
    Public Sub RemoveProfileDeletesItsRows()
        ShowProfile(mProfileID)
        ' Both the profile row and the CastCrew row of its seeded credit must be gone.
        AssertRemovedBy("cmnuRemoveProfile_Click", mProfileID, "SELECT ProfileID FROM Profiles WHERE ProfileID = ?", "SELECT ProfileID FROM CastCrew WHERE ProfileID = ?")
    End Sub

    <Fact>
    Public Sub QuickEditCollectionNumberByCaption()
        ShowProfile(mProfileID)
        AnswerDialogs(TypeIn("42"))
        ' A new Label that is not on the form is passed as sender; only its Tag names the field,
        ' and the test expects "42" to land in the collection number.
        CallMain("QuickEditLabel", New Label With {.Tag = "Collection Number"}, EventArgs.Empty)

        Reopened()
        ' Constructing a profile by ID loads it from the reopened database.
        Assert.Equal("42", New clsCCVProfile(mProfileID).CollectionNumber)
    End Sub

    <Fact>
    Public Sub EditIMDbLinkAndNamedLinkAreStored()
        ShowProfile(mProfileID)
        AnswerDialogs(TypeIn("tt0078748"))
        Click("cmnuEditIMDbLink_Click")
        Clipboard.Clear()
        ' The two answers go to the two prompts in order: the first names the link and the second
        ' gives its address, so the info "Homepage" holds the URL.
        AnswerDialogs(TypeIn("Homepage"), TypeIn("http://alien.example/"))
        Click("cmnuEditLink_Click")

        Reopened()
        Dim oInfos As clsCCVInfos = New clsCCVProfile(mProfileID).AdditionalInfos
        Assert.Equal("tt0078748", oInfos.InfoValueByName("IMDb", ""))
        Assert.Equal("http://alien.example/", oInfos.InfoValueByName("Homepage", ""))
    End Sub

    <Fact>
    Public Sub LockItemOfTheLocksMenuIsStored()
        ShowProfile(mProfileID)
        ' The sender is a new menu item whose Text and Tag are both "Title"; the test expects
        ' "Title" among the shown profile's locks.
        Dim oItem As New ToolStripMenuItem("Title") With {.Tag = "Title"}
        CallMain("LockItem_Clicked", oItem, EventArgs.Empty)

        Reopened()
        Assert.True(New clsCCVProfile(mProfileID).Locks.Contains("Title"))
    End Sub

    <Fact>
    Public Sub PasteCoverImageWritesTheFrontCover()
        ' Covers are written to a fresh folder under the test folder, created first so the paste
        ' has a place to write.
        mDB.CoverPath = Path.Combine(mFolder, "covers") & "/"
        Directory.CreateDirectory(mDB.CoverPath)
        Dim oProfile As clsCCVProfile = ShowProfile(mProfileID)
        ' A scan file copied in a file manager (Mono's clipboard here holds no bitmaps, only text and file lists).
        Dim strFile As String = Path.Combine(mFolder, "scan.jpg")
        ' The 20 by 30 scan is told apart by its height: 30 is asserted on the written front
        ' cover.
        Call New Bitmap(20, 30).Save(strFile, Imaging.ImageFormat.Jpeg)
        Dim colFiles As New Specialized.StringCollection
        colFiles.Add(strFile)
        Clipboard.SetFileDropList(colFiles)
        Dim oItem As ToolStripMenuItem = FindMenuItem("cmnuPasteCoverImage")
        Dim oMenu As ContextMenuStrip = CType(oItem.Owner, ContextMenuStrip)
        ' As a right click on the front cover opens the menu (Mono's Show(Control, Point) leaves SourceControl empty).
        Dim oPic As PictureBox = Find(Of PictureBox)("picFrontCover")
        ' SetSourceControl is not public, so reflection makes picFrontCover the menu's
        ' SourceControl before the handler runs.
        GetType(ContextMenuStrip).GetMethod("SetSourceControl", cFlags).Invoke(oMenu, {oPic})
        CallMain("cmnuPasteCoverImage_Click", oItem, EventArgs.Empty)

        Assert.True(File.Exists(oProfile.GetFrontCoverPath()))
        Assert.Equal(30, Image.FromFile(oProfile.GetFrontCoverPath()).Height)
    End Sub

    <Fact>
    Public Sub FlaggedProfilesGetCollectionTypeAndLock()
        Dim oList As ListView = SelectTab("All")
        ' Flagging uses the items' check boxes, so they are switched on before the first profile
        ' is ticked.
        oList.CheckBoxes = True
        oList.Items.Cast(Of ListViewItem)().First(Function(i) TypeOf i.Tag Is clsCCVProfile).Checked = True
        AnswerDialogs(Sub(f)
                          ' The locks dialog offers a combo of lockable fields; "Title" is chosen
                          ' and confirmed.
                          CType(f.Controls.Find("comboInput", True)(0), ComboBox).SelectedItem = "Title"
                          Press("btOK")(f)
                      End Sub)
        Click("mnuEditFlaggedLocks_Click")
        AnswerDialogs(TypeIn("Owned"))
        Click("mnuEditFlaggedCollectionType_Click")

        ' The new tab is keyed "Owned" and its caption adds the count of its one profile.
        Assert.Equal("Owned (1)", Find(Of TabControl)("tabColList").TabPages("Owned").Text)
        Reopened()
        Dim oProfile As New clsCCVProfile(mProfileID)
        Assert.Equal("Owned", oProfile.CollectionType)
        Assert.True(oProfile.Locks.Contains("Title"))
    End Sub

    <Fact>
    Public Sub RemoveFlaggedProfiles()
        Dim oList As ListView = SelectTab("All")
        oList.CheckBoxes = True
        oList.Items.Cast(Of ListViewItem)().First(Function(i) TypeOf i.Tag Is clsCCVProfile).Checked = True
        ClickAnsweringYes("mnuRemoveFlaggedProfiles_Click")

        Reopened()
        ' The seed has one profile, so removing the single flagged one must leave the table empty.
        Assert.Equal(0, Count("SELECT ProfileID FROM Profiles"))
    End Sub

    <Fact>
    Public Sub ReviewBarClickSetsTheRating()
        ShowProfile(mProfileID)
        Dim oBar As Control = Find(Of Control)("revFilm")
        ' The click lands at 70% of the bar's width, e.g. x = 70 on a 100-pixel bar, and the test
        ' expects a film rating of 7.
        CallMain("revFilm_MouseClick", oBar, New MouseEventArgs(MouseButtons.Left, 1, CInt(oBar.Width * 0.7), 2, 0))

        Reopened()
        Assert.Equal(7, New clsCCVProfile(mProfileID).Review.Film)
    End Sub

    <Fact>
    Public Sub TickedTagIsStored()
        ShowProfile(mProfileID)
        ' A top-level tag "Genre" is added first and then selected, so the child tag is added
        ' beneath it.
        AnswerDialogs(TypeIn("Genre"))
        Click("cmnuAddTag_Click")
        Dim oTree As TreeView = Find(Of TreeView)("treeTags")
        oTree.SelectedNode = oTree.Nodes("Genre")
        AnswerDialogs(TypeIn("Horror"))
        Click("cmnuAddChildTag_Click")
        ' The child node is keyed by its full path "Genre/Horror".
        Dim oNode As TreeNode = oTree.Nodes("Genre").Nodes("Genre/Horror")
        oNode.Checked = True
        ' The handler is called with a ByMouse action, as a user's tick would report; the test
        ' expects both the child and its parent "Genre" to be stored.
        CallMain("treeTags_AfterCheck", oTree, New TreeViewEventArgs(oNode, TreeViewAction.ByMouse))

        Reopened()
        Dim oTags As clsCCVTags = New clsCCVProfile(mProfileID).Tags
        Assert.True(oTags.Contains("Genre"))
        Assert.True(oTags.Contains("Genre/Horror"))
    End Sub

    <Fact>
    Public Sub LockEventsIsStored()
        ShowProfile(mProfileID)
        ' This handler shows no dialog, so no answer is queued.
        Click("cmnuLockEvents_Click")

        Reopened()
        Assert.True(New clsCCVProfile(mProfileID).Locks.Contains("Events"))
    End Sub

    <Fact>
    Public Sub ShowLoanDueListsTheOverdueTitle()
        ' SubItems(2) holds the borrower and SubItems(3) the overdue days, which are trimmed
        ' before the compare.
        Dim oList As ListView = OverdueList(Sub() Click("mnuShowLoanDue_Click"))

        Assert.Equal("Alien", oList.Items(0).Text)
        Assert.Equal("Bob", oList.Items(0).SubItems(2).Text)
        Assert.Equal("6", oList.Items(0).SubItems(3).Text.Trim)
    End Sub

    <Fact>
    Public Sub EditEpisodeSavesTheTitle()
        ShowSeries()
        Dim oEpisode As clsCCVEpisode = FocusEpisode()
        ' The episode dialog is answered with the new title and OK.
        AnswerDialogs(EnterTitle("Pilot, Part 1"))
        Click("cmnuEditEpisode_Click")

        Reopened()
        Assert.Equal("Pilot, Part 1", New clsCCVEpisode(oEpisode.EpisodeID).Title)
    End Sub

    <Fact>
    Public Sub AddEpisodeCopiesThePreviousOne()
        ShowSeries()
        FocusEpisode()
        ' OK is pressed unchanged, so the new episode keeps what was copied from "Pilot": number
        ' 2, "Season 1", an air date one week on (2001-03-05 to 2001-03-12), and the same cast,
        ' crew and genre.
        AnswerDialogs(Press("btOK"))
        Click("cmnuAddEpisode_Click")

        Reopened()
        Dim oShow As clsCCVTVShow = mDB.GetTVShows.ItemByID(mSeriesID)
        Assert.Equal(2, oShow.Episodes.Count)
        Dim oNew As clsCCVEpisode = oShow.Episodes.First(Function(ep) ep.EpisodeNumber = 2)
        Assert.Equal("Season 1", oNew.Season)
        Assert.Equal(New Date(2001, 3, 12), oNew.AirDate)
        Assert.Equal("Ann Actor", oNew.Cast(0).FullName)
        Assert.Equal("Dan Director", oNew.Crew(0).FullName)
        Assert.Contains("Drama", oNew.Genres)

        ' With no episode focused the new one follows the last episode of the last season.
        ShowSeries()
        ' Unfocusing the item leaves the list without a focused episode; the third add is then
        ' expected to take number 3, after the highest existing one.
        Find(Of ListView)("listEpisodes").FocusedItem.Focused = False
        AnswerDialogs(Press("btOK"))
        Click("cmnuAddEpisode_Click")
        Reopened()
        Assert.Equal({1, 2, 3}, mDB.GetTVShows.ItemByID(mSeriesID).Episodes.Select(Function(ep) ep.EpisodeNumber).OrderBy(Function(n) n).ToArray)
    End Sub

    <Fact>
    Public Sub RemoveEpisodeDeletesIt()
        ShowSeries()
        Dim oEpisode As clsCCVEpisode = FocusEpisode()
        ' The episode row and its TVCastCrew rows are both checked by the episode's ID.
        AssertRemovedBy("cmnuRemoveEpisode_Click", oEpisode.EpisodeID, "SELECT EpisodeID FROM Episodes WHERE EpisodeID = ?", "SELECT EpisodeID FROM TVCastCrew WHERE EpisodeID = ?")
    End Sub

    <Fact>
    Public Sub EpisodeLinkAndLockAreStored()
        ShowSeries()
        Dim oEpisode As clsCCVEpisode = FocusEpisode()
        AnswerDialogs(TypeIn("tt0000001"))
        Click("cmnuEditIMDbLinkEpisode_Click")
        ' A lock clicked while an episode is focused is expected on the episode, not on any
        ' profile.
        CallMain("LockItem_Clicked", New ToolStripMenuItem("Title") With {.Tag = "Title"}, EventArgs.Empty)

        Reopened()
        Dim oLoaded As New clsCCVEpisode(oEpisode.EpisodeID)
        Assert.Equal("tt0000001", oLoaded.AdditionalInfos.InfoValueByName("IMDb", ""))
        Assert.True(oLoaded.Locks.Contains("Title"))
    End Sub

    <Fact>
    Public Sub CopySeasonCastCrewAndEpisodeList()
        ShowSeries()
        FocusEpisode()
        ' The three copies run in turn, each read from the clipboard before the next overwrites
        ' it.
        Click("cmnuCopyClipboardSeasonCast_Click")
        Dim strCast As String = Clipboard.GetText
        Click("cmnuCopyClipboardSeasonCrew_Click")
        Dim strCrew As String = Clipboard.GetText
        Click("cmnuCopyClipboardEpisodeList_Click")
        Dim strList As String = Clipboard.GetText

        Assert.Contains("Ann Actor", strCast)
        ' The season cast text also names the episodes, as "number. title".
        Assert.Contains("1. Pilot", strCast)
        Assert.Contains("Dan Director", strCrew)
        Assert.DoesNotContain("Ann Actor", strCrew)
        ' The episode list opens with the season heading, then one line per episode, with CRLF
        ' line ends.
        Assert.StartsWith("Season 1" & vbCrLf & "1. Pilot" & vbCrLf, strList)
    End Sub

    <Fact>
    Public Sub EditAddAndRemoveTVSeries()
        ' With no series focused, as in an empty list, a series is still added.
        Dim oTVList As ListView = SelectTab("TV_Shows")
        ' Clearing the focus leaves no series focused before the add.
        If oTVList.FocusedItem IsNot Nothing Then oTVList.FocusedItem.Focused = False
        AnswerDialogs(EnterTitle("First Show"))
        Click("cmnuAddTVShow_Click")
        ' Counted without a reopen, through the connection the window also uses.
        Assert.Equal(1, Count("SELECT SeriesID FROM TVSeries WHERE Title = ?", "First Show"))

        ShowSeries()
        AnswerDialogs(EnterTitle("Space Show II"))
        Click("cmnuEditTVShow_Click")
        AnswerDialogs(EnterTitle("Other Show"))
        Click("cmnuAddTVShow_Click")
        ' Reopened returns the database, so the query is chained onto it.
        Assert.Equal("Space Show II", Reopened().OpenRecordSet("SELECT Title FROM TVSeries WHERE SeriesID = ?", mSeriesID).Rows(0)(0))
        Assert.Equal(1, Count("SELECT SeriesID FROM TVSeries WHERE Title = ?", "Other Show"))

        ShowSeries()
        ' Removing the series must also remove its episodes.
        AssertRemovedBy("cmnuRemoveTVSeries_Click", mSeriesID, "SELECT SeriesID FROM TVSeries WHERE SeriesID = ?", "SELECT EpisodeID FROM Episodes WHERE SeriesID = ?")
    End Sub

    <Fact>
    Public Sub CopiedCastPastesOverAnotherProfile()
        ShowSeries()
        ' The birth year is set only on the episode object in memory; seeing 1960 on the profile
        ' shows that the copy takes the shown object, not a reload.
        FocusEpisode().Cast(0).BirthYear = 1960
        Click("cmnuCopyCastToClipboard_Click")
        ShowProfile(mProfileID)
        ' The first paste replaces the cast with the copied one and the second appends it again,
        ' so the profile ends with Ann Actor twice: two credits, the second one "Captain" born
        ' 1960.
        ClickAnsweringYes("mnuPasteCastFromClipboard_Click")
        ClickAnsweringYes("cmnuPastAppendCast_Click")

        Reopened()
        Dim oCast As clsCCVCredits = New clsCCVProfile(mProfileID).Cast
        Assert.Equal(2, oCast.Count)
        Assert.Equal("Ann Actor", oCast(0).FullName)
        Assert.Equal("Captain", oCast(1).Role)
        Assert.Equal(1960, oCast(1).BirthYear)
    End Sub

    <Fact>
    Public Sub CommonNameIsStoredAsAlias()
        ShowProfile(mProfileID)
        Dim oList As ListView = Find(Of ListView)("listCast")
        ' The focused cast row is "Sigourney Weaver"; the prompt gives her common name, stored
        ' with birth year 0.
        oList.FocusedItem = oList.Items(0)
        AnswerDialogs(TypeIn("Susan Weaver"))
        Click("cmnuEditCommonNameCast_Click")

        Reopened()
        Assert.Equal("Susan Weaver", mDB.GetCommonName("Sigourney Weaver", 0))

        ' A name that is itself linked to another is refused as a common name.
        Dim oProfile As clsCCVProfile = ShowProfile(mProfileID)
        oProfile.Cast.AddCredit(New clsCCVCredit("S. Weaver", "Ripley"))
        mDB.SaveToDB(oProfile)
        ShowProfile(mProfileID)
        ' ShowProfile refills the same list, so index 1 is now the added "S. Weaver".
        oList.FocusedItem = oList.Items(1)
        Dim lstMessages As New List(Of String)
        ' The box is answered with OK and its text collected, so the refusal message can be
        ' compared word for word.
        AnswerDialogs(TypeIn("Sigourney Weaver"), ButtonAnswer("OK", lstMessages))
        Click("cmnuEditCommonNameCast_Click")
        Assert.Equal({"Sigourney Weaver is already linked to Susan Weaver"}, lstMessages.ToArray)
        ' Because the link was refused, "S. Weaver" still resolves to itself.
        Assert.Equal("S. Weaver", Reopened().GetCommonName("S. Weaver", 0))
    End Sub

    <Fact>
    Public Sub CrosslinksEditorRewritesAliases()
        ' One alias row for birth year 1949 is inserted directly, so the editor lists "Sigourney
        ' Weaver" as a common name.
        mDB.ExecuteSQL("INSERT INTO Alias (AliasName, CommonName, BirthYear) VALUES (?, ?, ?)", "Siggy", "Sigourney Weaver", 1949)
        AnswerDialogs(Sub(f)
                          Dim oList As ListView = CType(f.Controls.Find("listCommonNames", True)(0), ListView)
                          oList.FocusedItem = oList.Items(0)
                          oList.Items(0).Selected = True
                          ' The answer for the alias prompt is queued inside this dialog's answer,
                          ' before the button that opens the prompt.
                          AnswerDialogs(TypeIn("S. Weaver"))
                          Press("btAddAlias")(f)
                          Press("btOK")(f)
                      End Sub)
        Click("mnuEditCrosslinks_Click")

        Reopened()
        ' "Siggy" and the new "S. Weaver" both point to Sigourney Weaver with 1949; the new alias
        ' takes the birth year of the selected common name.
        Assert.Equal(2, Count("SELECT AliasName FROM Alias WHERE CommonName = ? AND BirthYear = ?", "Sigourney Weaver", 1949))
        Assert.Equal("Sigourney Weaver", mDB.GetCommonName("S. Weaver", 1949))
    End Sub

    <Fact>
    Public Sub PersonClickListsAppearances()
        ShowProfile(mProfileID)
        Dim oList As ListView = Find(Of ListView)("listCast")
        oList.FocusedItem = oList.Items(0)
        ' The mouse-up handler is called directly with a left click at (2, 2) on the focused
        ' credit.
        CallMain("listCast_MouseUp", oList, New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))

        Dim oAppearances As ListView = Find(Of ListView)("listAppearances")
        Assert.Contains("Alien", oAppearances.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
    End Sub

    <Fact>
    Public Sub EditCastAddsAndMovesCredits()
        ShowProfile(mProfileID)
        AnswerDialogs(Sub(f)
                          Dim grid As DataGridView = CType(f.Controls.Find("gridCredits", True)(0), DataGridView)
                          ' Steps: the row after Sigourney Weaver is added, named "Tom Skerritt"
                          ' and given the role "Dallas", then moved up, so the stored order is Tom
                          ' Skerritt, then Sigourney Weaver.
                          grid.CurrentCell = grid.Rows(0).Cells(0)
                          Press("btAdd")(f)
                          ' The add opens the name cell's editor: type into it.
                          grid.EditingControl.Text = "Tom Skerritt"
                          grid.EndEdit()
                          grid.CurrentRow.Cells(1).Value = "Dallas"
                          Press("btMoveUp")(f)
                          Press("btOK")(f)
                      End Sub)
        Click("cmnuEditCast_Click")

        Reopened()
        Dim oCast As clsCCVCredits = New clsCCVProfile(mProfileID).Cast
        Assert.Equal({"Tom Skerritt", "Sigourney Weaver"}, oCast.Select(Function(c) c.FullName).ToArray)
        Assert.Equal("Dallas", oCast(0).Role)
    End Sub

    <Fact>
    Public Sub EditCastRemoveDropsTheCredit()
        ShowProfile(mProfileID)
        AnswerDialogs(Sub(f)
                          Dim grid As DataGridView = CType(f.Controls.Find("gridCredits", True)(0), DataGridView)
                          grid.CurrentCell = grid.Rows(0).Cells(0)
                          ' The only credit is removed, so no CastCrew row of the profile should
                          ' remain.
                          Press("btRemove")(f)
                          Press("btOK")(f)
                      End Sub)
        Click("cmnuEditCast_Click")

        Reopened()
        Assert.Equal(0, Count("SELECT ProfileID FROM CastCrew WHERE ProfileID = ?", mProfileID))
    End Sub

    <Fact>
    Public Sub EditAdditionalInfoAddsAnInfo()
        ShowProfile(mProfileID)
        AnswerDialogs(Sub(f)
                          ' The answer for the info-name prompt is queued before the button that
                          ' opens it.
                          AnswerDialogs(TypeIn("Shelf"))
                          Press("btAddInfo")(f)
                          CType(f.Controls.Find("textValue", True)(0), TextBox).Text = "B3"
                          Press("btOK")(f)
                      End Sub)
        Click("cmnuEditAdditionalInfo_Click")

        Reopened()
        Assert.Equal("B3", New clsCCVProfile(mProfileID).AdditionalInfos.InfoValueByName("Shelf", ""))
    End Sub

    <Fact>
    Public Sub EditAdditionalInfoCancelKeepsTheValue()
        Dim oShown As clsCCVProfile = ShowProfile(mProfileID)
        ' Shelf is stored as "A1"; the dialog then types "B3" and cancels, so "A1" must survive
        ' the save that follows.
        oShown.AdditionalInfos.AddOrUpdateInfo("Shelf", "A1")
        mDB.SaveToDB(oShown)
        AnswerDialogs(Sub(f)
                          Dim oList As ListView = CType(f.Controls.Find("listInfoNames", True)(0), ListView)
                          oList.FocusedItem = oList.Items(0)
                          CType(f.Controls.Find("textValue", True)(0), TextBox).Text = "B3"
                          Press("btCancel")(f)
                      End Sub)
        Click("cmnuEditAdditionalInfo_Click")
        ' A later save of the profile writes its infos.
        AnswerDialogs(TypeIn("tt0078748"))
        Click("cmnuEditIMDbLink_Click")

        Reopened()
        Assert.Equal("A1", New clsCCVProfile(mProfileID).AdditionalInfos.InfoValueByName("Shelf", ""))
    End Sub

    <Fact>
    Public Sub AssignEpisodeToProfile()
        ShowProfile(mProfileID)
        AnswerDialogs(Sub(f)
                          ' The first show and its first available episode are selected and
                          ' assigned, which should give exactly one Profile2Episodes row.
                          Dim oShows As ListView = CType(f.Controls.Find("listTVShows", True)(0), ListView)
                          oShows.FocusedItem = oShows.Items(0)
                          oShows.Items(0).Selected = True
                          Dim oAvailable As ListView = CType(f.Controls.Find("listAvailableEpisodes", True)(0), ListView)
                          oAvailable.Items(0).Selected = True
                          Press("btAssign")(f)
                          Press("btOK")(f)
                      End Sub)
        Click("cmnuAssignEpisodes_Click")

        Reopened()
        Assert.Equal(1, Count("SELECT EpisodeID FROM Profile2Episodes WHERE ProfileID = ?", mProfileID))
    End Sub

    <Fact>
    Public Sub CrewMappingEditorStoresANewRole()
        AnswerDialogs(Sub(f)
                          AnswerDialogs(TypeIn("Stunts"))
                          ' This Click overload runs the handler on the dialog form f rather than
                          ' on the main window.
                          Click("cmnuAddCategory_Click", f)
                          Dim oTree As TreeView = CType(f.Controls.Find("treeCrewMap", True)(0), TreeView)
                          ' The new category node is keyed by its name, and selecting it puts the
                          ' new role under it.
                          oTree.SelectedNode = oTree.Nodes("Stunts")
                          AnswerDialogs(TypeIn("Stunt Double"))
                          Click("cmnuAddCrewRole_Click", f)
                          ' The answer is queued before Close, so a box raised while closing is
                          ' answered Yes.
                          AnswerDialogs(Answer(DialogResult.Yes))
                          f.Close()
                      End Sub)
        Click("mnuEditCrewMapping_Click")

        Reopened()
        ' The mapping is stored as "role=category" pairs joined by "|" under the CrewMapping key.
        Assert.Contains("Stunt Double=Stunts", mDB.ReadDbInfo("CrewMapping").Split("|"c))
        Assert.Equal("Stunts", mDB.CrewMapping("Stunt Double"))
    End Sub

    <Fact>
    Public Sub RemoveTagRemovesItEverywhere()
        ShowProfile(mProfileID)
        AnswerDialogs(TypeIn("Old"))
        Click("cmnuAddTag_Click")
        Dim oTree As TreeView = Find(Of TreeView)("treeTags")
        oTree.Nodes("Old").Checked = True
        CallMain("treeTags_AfterCheck", oTree, New TreeViewEventArgs(oTree.Nodes("Old"), TreeViewAction.ByMouse))
        ' The tick must have stored a Tags row first; otherwise the removal check below would pass
        ' without doing anything.
        Assert.Equal(1, Count("SELECT ProfileID FROM Tags WHERE ProfileID = ?", mProfileID))
        oTree.SelectedNode = oTree.Nodes("Old")
        AssertRemovedBy("cmnuRemoveTag_Click", mProfileID, "SELECT ProfileID FROM Tags WHERE ProfileID = ?")
    End Sub

    ''' <summary>Fills the tabs of frmEditProfile beyond the title: personal, details, regions, discs, audio, infos, locks.</summary>
    Private Sub FillEditProfileTabs(ByVal f As Form)
        Dim tabs As TabControl = CType(f.Controls.Find("tabMain", True)(0), TabControl)
        ' Each tab is selected before its controls are set; DoEvents lets the personal tab finish
        ' loading.
        tabs.SelectedTab = tabs.TabPages("tabPersonal")
        Application.DoEvents()
        ' Decimals are set here; the test reads them back as 12.5 and 19.99.
        CType(f.Controls.Find("numPrice", True)(0), NumericUpDown).Value = 12.5D
        CType(f.Controls.Find("datePurchase", True)(0), DateTimePicker).Value = New Date(2020, 5, 6)
        CType(f.Controls.Find("numSRPValue", True)(0), NumericUpDown).Value = 19.99D
        tabs.SelectedTab = tabs.TabPages("tabDetails")
        CType(f.Controls.Find("comboGenres", True)(0), ComboBox).Text = "Horror"
        Press("btAddGenre")(f)
        CType(f.Controls.Find("comboFeatures", True)(0), ComboBox).Text = "Commentary"
        Press("btAddFeature")(f)
        CType(f.Controls.Find("comboSubtitle", True)(0), ComboBox).Text = "French"
        Press("btAddSubtitle")(f)
        ' The studio is added first, then its name typed; Studios(0).Name is expected to be "Fox".
        Press("btAddStudio")(f)
        CType(f.Controls.Find("comboStudioNames", True)(0), ComboBox).Text = "Fox"
        ' The item at index 2 is expected to store region 2.
        CType(f.Controls.Find("listRegions", True)(0), CheckedListBox).SetItemChecked(2, True)
        CType(f.Controls.Find("comboRatingSystem", True)(0), ComboBox).Text = "MPAA"
        CType(f.Controls.Find("comboRating", True)(0), ComboBox).Text = "R"
        ' Rows go in through the grids' binding sources (Mono's grid throws on a first row added under its new-row line).
        tabs.SelectedTab = tabs.TabPages("tabDiscs")
        CType(f.Controls.Find("gridDiscs", True)(0), DataGridView).AllowUserToAddRows = False
        ' The binding source is the form's private WithEvents field, read by its underscore name
        ' through reflection.
        CType(f.GetType().GetField("_gridDiscsSource", cFlags).GetValue(f), BindingSource).Add(New clsCCVDisc With {.DescriptionA = "Main feature"})
        tabs.SelectedTab = tabs.TabPages("tabAudioVideo")
        CType(f.Controls.Find("gridAudio", True)(0), DataGridView).AllowUserToAddRows = False
        CType(f.GetType().GetField("_gridAudioSource", cFlags).GetValue(f), BindingSource).Add(New clsCCVAudioTrack With {.Language = "English"})
        CType(f.Controls.Find("chkWidescreen", True)(0), CheckBox).Checked = True
        tabs.SelectedTab = tabs.TabPages("tabAdditionalInfos")
        ' The answer for the info-name prompt is queued before the button that opens it.
        AnswerDialogs(TypeIn("Shelf"))
        Press("btAddInfo")(f)
        CType(f.Controls.Find("textValue", True)(0), TextBox).Text = "B3"
        ' This box is expected to add "Genres" to the profile's locks.
        CType(f.Controls.Find("chkLockGenres", True)(0), CheckBox).Checked = True
    End Sub

    <Fact>
    Public Sub EditProfileTabsAreSavedOnOK()
        ShowProfile(mProfileID)
        AnswerDialogs(Sub(f)
                          FillEditProfileTabs(f)
                          Press("btOK")(f)
                      End Sub)
        Click("cmnuEditProfile_Click")

        Reopened()
        Dim oProfile As New clsCCVProfile(mProfileID)
        ' Each assertion reads back one filled tab, in the order FillEditProfileTabs set them.
        Assert.Equal(12.5, oProfile.PurchaseInfo.Price)
        Assert.Equal(New Date(2020, 5, 6), oProfile.PurchaseInfo.PurchaseDate.Date)
        Assert.Equal(19.99, oProfile.SRPInfo.SRPValue)
        Assert.Contains("Horror", oProfile.Genres)
        Assert.Contains("Commentary", oProfile.Features)
        Assert.Contains("French", oProfile.Subtitles)
        Assert.Equal("Fox", oProfile.Studios(0).Name)
        Assert.Contains(2, oProfile.Regions)
        Assert.Equal("R", oProfile.Rating.Rating)
        Assert.Equal("Main feature", oProfile.Discs(0).DescriptionA)
        Assert.Equal("English", oProfile.AudioTracks(0).Language)
        Assert.True(oProfile.VideoFormat.Widescreen)
        Assert.Equal("B3", oProfile.AdditionalInfos.InfoValueByName("Shelf", ""))
        Assert.True(oProfile.Locks.Contains("Genres"))
    End Sub

    <Fact>
    Public Sub EditProfileCancelDropsTheEdits()
        Dim oShown As clsCCVProfile = ShowProfile(mProfileID)
        AnswerDialogs(Sub(f)
                          FillEditProfileTabs(f)
                          Press("btCancel")(f)
                      End Sub)
        Click("cmnuEditProfile_Click")

        ' Neither the database nor the profile the main window shows keep the edits.
        Assert.Equal(0, oShown.Discs.Count)
        Assert.Equal(0, oShown.AudioTracks.Count)
        Reopened()
        Dim oProfile As New clsCCVProfile(mProfileID)
        ' The seed profile has no genres, so zero means "Horror" was not stored.
        Assert.Equal(0, oProfile.Genres.Count)
        Assert.Equal(0, oProfile.Discs.Count)
        Assert.Equal(0, oProfile.AudioTracks.Count)
        Assert.Equal(0.0, oProfile.PurchaseInfo.Price)
        Assert.False(oProfile.Locks.Contains("Genres"))
    End Sub

    <Fact>
    Public Sub FindAppearancesListsTheTitles()
        ' The menu item is also expected to carry Ctrl+F as its shortcut.
        Assert.Equal(Keys.Control Or Keys.F, FindMenuItem("mnuFindAppearances").ShortcutKeys)
        AnswerDialogs(TypeIn("Ann Actor"))
        Click("mnuFindAppearances_Click")

        Dim oAppearances As ListView = Find(Of ListView)("listAppearances")
        ' The item texts are joined with "|", so the check passes if any item's text contains
        ' "Space Show".
        Assert.Contains("Space Show", String.Join("|", oAppearances.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text)))
    End Sub

    <Fact>
    Public Sub LoanDueIsShownAtStartUp()
        ' The setting is written before the reload, so the loan-due window is expected to open at
        ' start-up.
        mDB.WriteDbInfo("ShowLoanDueOnStartUp", "1")
        Dim oList As ListView = OverdueList(Sub() mFrm.ReloadDatabase())

        Assert.Equal("Alien", oList.Items(0).Text)
    End Sub

    Private Shared Function ImageHeight(ByVal FilePath As String) As Integer
        ' The bytes are read into memory first because Image.FromFile keeps the file locked until
        ' the image is disposed, which would block later renames of headshot files.
        Using oImage As Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(FilePath)))
            Return oImage.Height
        End Using
    End Function

    ''' <summary>Points the headshot folder at "heads_1" (a folder name like an alternate's suffix) in the test folder and writes Name.jpg there, 10 pixels high.</summary>
    Private Function HeadshotFile(ByVal Name As String) As String
        mDB.HeadshotFolderPath = Path.Combine(mFolder, "heads_1")
        Directory.CreateDirectory(mDB.HeadshotFolderPath)
        Dim strBase As String = Path.Combine(mDB.HeadshotFolderPath, Name & ".jpg")
        ' The base headshot is 10 pixels high; alternates get other heights so the files can be
        ' told apart.
        Call New Bitmap(10, 10).Save(strBase, Imaging.ImageFormat.Jpeg)
        Return strBase
    End Function

    <Fact>
    Public Sub HeadshotsBrowseMakePrimaryAndAddFromFile()
        Dim strBase As String = HeadshotFile("Sigourney Weaver")
        ' The alternate "_1" is 20 pixels high.
        Call New Bitmap(10, 20).Save(strBase.Replace(".jpg", "_1.jpg"), Imaging.ImageFormat.Jpeg)
        ShowProfile(mProfileID)
        Dim oList As ListView = Find(Of ListView)("listCast")
        oList.FocusedItem = oList.Items(0)
        CallMain("listCast_MouseUp", oList, New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
        Dim oPic As PictureBox = Find(Of PictureBox)("picHeadshot")
        ' Only the base file is shown at first.
        Assert.Equal(strBase, oPic.ImageLocation)

        ' A left click shows the alternate; Make primary swaps it with the base file.
        CallMain("picHeadshot_MouseDown", oPic, New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
        Assert.EndsWith("_1.jpg", oPic.ImageLocation)
        Click("cmnuMakePrimaryHeadshot_Click")
        ' After the swap the base file holds the 20-pixel image and "_1" holds the 10-pixel one.
        Assert.Equal(20, ImageHeight(strBase))
        Assert.Equal(10, ImageHeight(strBase.Replace(".jpg", "_1.jpg")))

        ' Add from a file path: it becomes the next alternate.
        Dim strFile As String = Path.Combine(mFolder, "new.jpg")
        Call New Bitmap(10, 30).Save(strFile, Imaging.ImageFormat.Jpeg)
        ' A local path is typed into the prompt; it becomes "_2", the next free alternate, 30
        ' pixels high.
        AnswerDialogs(TypeIn(strFile))
        Click("cmnuDownloadHeadshot_Click")
        Assert.Equal(strBase.Replace(".jpg", "_2.jpg"), oPic.ImageLocation)
        Assert.Equal(30, ImageHeight(oPic.ImageLocation))
    End Sub

    <Fact>
    Public Sub ManageHeadshotsRemovesDuplicatesAndFillsGaps()
        Dim strBase As String = HeadshotFile("Ann Actor")
        ' "_1" is a byte copy of the base, so it is a duplicate; "_2" is a different image, 40
        ' pixels high.
        File.Copy(strBase, strBase.Replace(".jpg", "_1.jpg"))
        Call New Bitmap(10, 40).Save(strBase.Replace(".jpg", "_2.jpg"), Imaging.ImageFormat.Jpeg)
        Dim intListed As Integer
        AnswerDialogs(Sub(f)
                          intListed = CType(f.Controls.Find("listFiles", True)(0), ListBox).Items.Count
                          ' An answer with no argument is queued for the box the removal shows.
                          AnswerDialogs(Answer())
                          Press("btRemoveDuplicates")(f)
                          f.Close()
                      End Sub)
        Click("mnuManageHeadshots_Click")

        Assert.Equal(3, intListed)
        Assert.Equal({"Ann Actor.jpg", "Ann Actor_1.jpg"}, Directory.GetFiles(mDB.HeadshotFolderPath).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray)
        ' The duplicate "_1" is deleted and "_2" moves into the gap, so "_1" now holds the
        ' 40-pixel image.
        Assert.Equal(40, ImageHeight(strBase.Replace(".jpg", "_1.jpg")))
    End Sub

    <Fact>
    Public Sub EditCreditsDividerAndSeriesCredits()
        ShowSeries()
        Dim oEpisode As clsCCVEpisode = FocusEpisode()
        AnswerDialogs(Sub(f)
                          Dim tabs As TabControl = CType(f.Controls.Find("tabMain", True)(0), TabControl)
                          ' The cast tab is selected, and DoEvents lets it load, before its user
                          ' control is searched.
                          tabs.SelectedTab = tabs.TabPages("tabCast")
                          Application.DoEvents()
                          Dim oCtl As Control = f.Controls.Find("ctlEditCast", True)(0)
                          Dim grid As DataGridView = CType(oCtl.Controls.Find("gridCredits", True)(0), DataGridView)
                          grid.CurrentCell = grid.Rows(0).Cells(0)
                          CType(oCtl.Controls.Find("comboDivider", True)(0), ComboBox).SelectedIndex = 1
                          ' The button is found through the form that holds the cast control,
                          ' which is f.
                          Press("btAddDivider")(oCtl.FindForm)
                          grid.EditingControl.Text = "Bridge"
                          grid.EndEdit()
                          Press("btListSeriesCredits")(f)
                          ' The window the button opened is taken as the last open form.
                          Dim oCredits As Form = Application.OpenForms.Cast(Of Form)().Last()
                          CType(oCredits.Controls(0), ListView).Items(0).Selected = True
                          ' The first series credit is selected before closing; the stored cast
                          ' shows that closing appends it.
                          oCredits.Close()
                          Press("btOK")(f)
                      End Sub)
        Click("cmnuEditEpisode_Click")

        Reopened()
        Dim oCast As clsCCVCredits = New clsCCVEpisode(oEpisode.EpisodeID).Cast
        Assert.Equal({"Ann Actor", "Bridge", "Ann Actor"}, oCast.Select(Function(c) c.FullName).ToArray)
        ' The divider is stored as a credit named as typed, "Bridge", with the role "[DivGroup]",
        ' between the two Ann Actor credits.
        Assert.Equal({"Captain", "[DivGroup]", "Captain"}, oCast.Select(Function(c) c.Role).ToArray)
    End Sub
End Class
