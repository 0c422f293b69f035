Imports System.Drawing

''' <summary>
''' Browsing jobs of the main window (show a profile, series or episode, sort, go to, random,
''' filters, flags, tabs, covers, person info), run through frmMain's own handlers on the DVD
''' Profiler sample import plus a small TV series. Dialogs are answered from a timer.
''' </summary>
Public Class BrowseJobTests
    Inherits MainFormFixture

    ''' <summary>
    ''' Set from the show once SaveToDB has run; each episode takes it as its SeriesID, which ties
    ''' the three episodes to that show.
    ''' </summary>
    Private mSeriesID As String

    Public Sub New()
        MyBase.New("ccvbrowse_", "browse.db3")
        Directory.CreateDirectory(Path.Combine(mFolder, "Covers"))
        Directory.CreateDirectory(Path.Combine(mFolder, "Headshots"))
        ' CoverPath is given with a trailing "/" and HeadshotFolderPath without one; each keeps
        ' the form it is given here.
        mDB.CoverPath = Path.Combine(mFolder, "Covers") & "/"
        mDB.HeadshotFolderPath = Path.Combine(mFolder, "Headshots")
        ' The sample XML is found from the test binary folder by climbing three levels and then
        ' going into Data.
        mDB.ImportProfiler3XML(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "Data", "profiler-sample.xml"))
        ' Gives profile 0003 an original title, so that UseOriginalTitleRenamesTheRows can see its
        ' row switch between "Other Film" and "Autre Film".
        mDB.ExecuteSQL("UPDATE Profiles SET OriginalTitle = ? WHERE ProfileID = ?", "Autre Film", "0003")
        ' Profile 0001 is the boxset "Sample Box"; its Trivia info is what InfoNameShowsItsValue
        ' and the Personal tab checks read back.
        Dim oBox As New clsCCVProfile("0001")
        oBox.AdditionalInfos.AddOrUpdateInfo("Trivia", "Made in a week.")
        mDB.SaveToDB(oBox)
        ' SeriesID is read only after SaveToDB, because the show has been saved by then.
        Dim oShow As New clsCCVTVShow With {.Title = "Firefly", .SortTitle = "Firefly"}
        mDB.SaveToDB(oShow)
        mSeriesID = oShow.SeriesID
        ' ProductionYear 2002 puts this profile first when the list is sorted by year in
        ' descending order.
        Dim oProfile As New clsCCVProfile With {.Title = "Firefly Series", .SortTitle = "Firefly Series", .ProductionYear = 2002}
        For i As Integer = 1 To 3
            Dim oEpisode As New clsCCVEpisode With {.SeriesID = mSeriesID, .Season = "Season 1", .EpisodeNumber = i, .Title = "Episode " & i}
            ' Only episode 2 carries the "Best" tag, so an episode filter on that tag leaves a
            ' single episode.
            If i = 2 Then oEpisode.Tags.Add(New clsCCVTag With {.Name = "Best", .FullName = "Best"})
            ' Each episode is saved and then added to the profile, and the profile itself is saved
            ' only after all three are added.
            mDB.SaveToDB(oEpisode)
            oProfile.Episodes.AddEpisode(oEpisode)
        Next
        mDB.SaveToDB(oProfile)
        ' The statement holds a $Year$ placeholder, and the values after the semicolon go with it;
        ' the saved-filter test answers 1999, which leaves only "Other Film".
        mDB.SaveToDB(New clsCCVSQLQuery With {.Name = "By year", .IsFilter = True,
                     .Statement = "SELECT ProfileID FROM Profiles WHERE ProdYear = $Year$;$Year$=""2001|1999"""})
        ' One 20 by 30 image serves as the front cover of profile 0002 and as the headshot of the
        ' person with that name and year; the cover and cast tests check its size, its path and
        ' the "1950" text.
        Using bmp As New Bitmap(20, 30)
            bmp.Save(Path.Combine(mFolder, "Covers", "0002f.jpg"), Imaging.ImageFormat.Jpeg)
            bmp.Save(Path.Combine(mFolder, "Headshots", "John Q. Public(1950).jpg"), Imaging.ImageFormat.Jpeg)
        End Using
        ' The overview tab starts off; ProfileIsShownWithTheOverviewTab turns it on itself through
        ' the menu item.
        mDB.WriteDbInfo("ShowOverview", "0")
        ' The database is closed and reopened from mPath before the form is shown, so the form
        ' starts on the database as stored with every change above.
        mDB.Close()
        mDB.Open(mPath)
        ShowMainForm()
    End Sub

#Region "Helpers"
    ''' <summary>
    ''' The collection tabs, with pages keyed "All", "Owned", "TV_Shows", "Filtered" and
    ''' "FilteredTV".
    ''' </summary>
    Private ReadOnly Property Tabs As TabControl
        Get
            Return Find(Of TabControl)("tabColList")
        End Get
    End Property

    ''' <summary>A designer field of frmMain (also for tab pages and menu items not in Controls).</summary>
    Private Function Field(Of T)(ByVal Name As String) As T
        ' A WithEvents field X of a Visual Basic form is stored in a field named _X, so the
        ' leading underscore is added before the lookup.
        Return CType(GetType(CCViewer.frmMain).GetField("_" & Name, cFlags).GetValue(mFrm), T)
    End Function

    ''' <summary>What the detail panes show now (a profile, an episode).</summary>
    Private Function Shown() As Object
        ' The result is used late-bound, so the tests read ProfileID or Title from it directly.
        Return GetType(CCViewer.frmMain).GetField("mLastSelectedProfileOrEpisode", cFlags).GetValue(mFrm)
    End Function

    ''' <summary>
    ''' Each tab page is expected to hold its ListView as its first control.
    ''' </summary>
    Private Function SelectTab(ByVal Name As String) As ListView
        Tabs.SelectedTab = Tabs.TabPages(Name)
        Return CType(Tabs.SelectedTab.Controls(0), ListView)
    End Function

    ''' <summary>
    ''' Reads the row texts of a tab's list without switching to that tab.
    ''' </summary>
    Private Function Titles(ByVal TabName As String) As List(Of String)
        Return CType(Tabs.TabPages(TabName).Controls(0), ListView).Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList
    End Function

    ''' <summary>Clicks a row of a collection list, as the mouse does (focus, select, Click).</summary>
    Private Sub ClickRow(ByVal List As ListView, ByVal Title As String)
        ' First throws if no row has that title, so a missing row fails the test at this point.
        Dim oItem As ListViewItem = List.Items.Cast(Of ListViewItem).First(Function(i) i.Text = Title)
        List.FocusedItem = oItem
        oItem.Selected = True
        CallMain("ProfileClicked", List, EventArgs.Empty)
    End Sub

    ''' <summary>Ticks the tag nodes in frmFilter and presses OK.</summary>
    Private Shared Function TickTags(ByVal ParamArray Tags() As String) As Action(Of Form)
        ' The returned action is meant for AnswerDialogs; Nodes.Find searches every level by node
        ' Name, so a path such as "Genre/Drama" must be a node's key, and a missing key throws at
        ' (0).
        Return Sub(f)
                   Dim tv As TreeView = CType(f.Controls.Find("treeTags", True)(0), TreeView)
                   For Each strTag As String In Tags
                       tv.Nodes.Find(strTag, True)(0).Checked = True
                   Next
                   Press("btOK")(f)
               End Sub
    End Function
#End Region

    <Fact>
    Public Sub ClickedProfileFillsTheDetailPanes()
        Dim listAll As ListView = SelectTab("All")
        ' Boxsets are nested: the child row appears under its expanded parent.
        CallMain("AddChildProfilesToList", listAll.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "Sample Box"))
        ClickRow(listAll, "Sample Part One")

        ' Profile 0002 is "Sample Part One"; its cast, its disc IDs from the sample import and its
        ' cover written by the constructor are all checked.
        Assert.Equal("0002", Shown().ProfileID)
        Assert.Contains(Find(Of ListView)("listCast").Items.Cast(Of ListViewItem), Function(i) i.Text.Contains("Public"))
        Assert.Equal("ABC", CType(Find(Of DataGridView)("gridDiscs").DataSource, BindingSource)(0).DiscIDA)
        Assert.EndsWith("0002f.jpg", Find(Of PictureBox)("picFrontCover").ImageLocation)
        ClickRow(listAll, "Sample Box")
        ' A boxset lists its children; its events and infos fill the Personal tab.
        Assert.Equal("Sample Part One", Find(Of ListView)("listAppearances").Items(0).Text)
        ' The two events of the boxset come from the sample import.
        Assert.Equal(2, CType(Find(Of DataGridView)("gridEvents").DataSource, BindingSource).Count)
        Assert.Equal("Trivia", Find(Of ListView)("listInfoNames").Items(0).Text)
    End Sub

    <Fact>
    Public Sub ProfileIsShownWithTheOverviewTab()
        ' View > Tabs > Overview, as on a new database (the browser holds no document here).
        Field(Of ToolStripMenuItem)("mnuViewOverview").Checked = True
        ClickRow(SelectTab("All"), "Other Film")
        ' A tab page whose Parent is not Nothing is placed in a tab control, which means the tab
        ' is shown.
        Assert.NotNull(Field(Of TabPage)("tabOverview").Parent)
        Assert.Equal("0003", Shown().ProfileID)
    End Sub

    <Fact>
    Public Sub SelectedSeriesListsItsEpisodesAndShowsTheFirst()
        Dim listTV As ListView = SelectTab("TV_Shows")
        ' Selecting the first series runs the form's selection handling, with no explicit handler
        ' call.
        listTV.FocusedItem = listTV.Items(0)
        listTV.Items(0).Selected = True

        ' The three episodes created in the constructor.
        Assert.Equal(3, Field(Of ListView)("listEpisodes").Items.Count)
        Assert.Equal("Episode 1", Shown().Title)
    End Sub

    <Fact>
    Public Sub SelectedEpisodeIsShownWithItsProfile()
        Dim listTV As ListView = SelectTab("TV_Shows")
        listTV.FocusedItem = listTV.Items(0)
        listTV.Items(0).Selected = True
        Dim listEpisodes As ListView = Field(Of ListView)("listEpisodes")
        ' Tag holds the episode object and is read late-bound.
        Dim oItem As ListViewItem = listEpisodes.Items.Cast(Of ListViewItem).First(Function(i) i.Tag.Title = "Episode 3")
        listEpisodes.FocusedItem = oItem
        oItem.Selected = True

        Assert.Equal("Episode 3", Shown().Title)
        ' The profile that holds the episode is listed as its appearance.
        Assert.Equal("Firefly Series", Find(Of ListView)("listAppearances").Items(0).Text)
    End Sub

    <Fact>
    Public Sub SwitchedTabShowsItsFirstProfile()
        SelectTab("Owned")
        ' Setting SelectedTab is not enough here, so the tab's Click handler is also run directly.
        Click("tabColList_Click")
        Assert.Equal("Sample Box", Shown().Title)
    End Sub

    <Fact>
    Public Sub TwistyExpandsAndCollapsesTheBoxset()
        Dim listAll As ListView = SelectTab("All")
        Dim oBox As ListViewItem = listAll.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "Sample Box")
        ' x = 8 and two pixels below the row top lie at the left end of the boxset row; the same
        ' event is sent twice, so the first click expands the boxset and the second collapses it.
        Dim eTwisty As New MouseEventArgs(MouseButtons.Left, 1, 8, oBox.Bounds.Top + 2, 0)

        CallMain("ColList_MouseDown", listAll, eTwisty)
        Assert.Equal("Sample Part One", listAll.Items(oBox.Index + 1).Text)
        ' IndentCount 1 marks the row as a child of the boxset above it.
        Assert.Equal(1, listAll.Items(oBox.Index + 1).IndentCount)
        CallMain("ColList_MouseDown", listAll, eTwisty)
        Assert.DoesNotContain("Sample Part One", Titles("All"))
    End Sub

    <Fact>
    Public Sub ColumnClickSortsByCollectionNumberAndIsRemembered()
        Dim listAll As ListView = SelectTab("All")
        CallMain("ColList_ColumnClick", listAll, New ColumnClickEventArgs(1))
        Assert.Equal("Sample Box", listAll.Items(0).Text)
        ' The sort column and the sort order are stored per tab, under keys ending in "_All".
        Assert.Equal("1", mDB.ReadDbInfo("ProfilesSortColumn_All"))
        Assert.Equal(CInt(SortOrder.Descending).ToString, mDB.ReadDbInfo("ProfilesSortOrder_All"))
    End Sub

    <Fact>
    Public Sub SortByProductionYearOrdersTheListAndIsRemembered()
        SelectTab("All")
        Click("cmnuSortByProductionYearDescending_Click")
        ' Ordered by year from 2002 down; "Other Film" comes last, and the ascending sort then
        ' puts it first.
        Assert.Equal({"Firefly Series", "Sample Box", "Sample Part One", "Other Film"}, Titles("All").ToArray)
        Click("cmnuSortByProductionYearAscending_Click")
        Assert.Equal("Other Film", Titles("All")(0))
        Assert.Equal("ProductionYear", mDB.ReadDbInfo("ProfilesSortCategory_All"))
    End Sub

    <Fact>
    Public Sub SortingABoxsetWhoseChildSortsFirstEndsAndNestsItAgain()
        ' The child's sort title comes before its boxset's, so flattening inserts it above the boxset row.
        mDB.ExecuteSQL("UPDATE Profiles SET SortTitle = ? WHERE ProfileID = ?", "A Part One", "0002")
        mDB.ReloadDatabase()
        Dim listAll As ListView = SelectTab("All")
        Click("cmnuSortByProductionYearAscending_Click")
        ' Exactly one row: the child appears once, with no copy of it above the boxset row.
        Assert.Equal(1, Titles("All").Where(Function(t) t = "Sample Part One").Count)
        CallMain("ColList_ColumnClick", listAll, New ColumnClickEventArgs(0))
        Assert.DoesNotContain("Sample Part One", Titles("All"))
        ' After the column sort the boxset is folded again and shows its closed twisty.
        Assert.Equal("twisty_closed", listAll.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "Sample Box").ImageKey)
    End Sub

    <Fact>
    Public Sub UseOriginalTitleRenamesTheRows()
        Click("mnuUseOriginalTitle_Click")
        Assert.Contains("Autre Film", Titles("All"))
        ' The second toggle restores the plain titles.
        Click("mnuUseOriginalTitle_Click")
        Assert.Contains("Other Film", Titles("All"))
    End Sub

    <Fact>
    Public Sub NestBoxsetIsRemembered()
        Click("mnuNestBoxset_Click")
        ' The form is closed and reopened on the same file, so the menu state can only come from
        ' what was stored.
        mFrm.Close()
        mDB.Open(mPath)
        ShowMainForm()
        Assert.False(Field(Of ToolStripMenuItem)("mnuNestBoxset").Checked)
    End Sub

    <Fact>
    Public Sub GotoProfileFindsTitleAndUPC()
        AnswerDialogs(TypeIn("Sample Box"))
        Click("mnuGotoProfile_Click")
        Assert.Equal("0001", Shown().ProfileID)
        ' The second search is by UPC, which matches profile 0003.
        AnswerDialogs(TypeIn("678903"))
        Click("mnuGotoProfile_Click")
        Assert.Equal("0003", Shown().ProfileID)
    End Sub

    <Fact>
    Public Sub RandomProfileIsShown()
        Dim listAll As ListView = SelectTab("All")
        ' Clearing the shown item makes the NotNull below prove that the random pick set it.
        GetType(CCViewer.frmMain).GetField("mLastSelectedProfileOrEpisode", cFlags).SetValue(mFrm, Nothing)
        Click("mnuSelectRandomProfile_Click")
        Assert.NotNull(Shown())
        ' The focused row's Tag must be the very object now shown.
        Assert.Same(listAll.FocusedItem.Tag, Shown())
        Assert.True(listAll.FocusedItem.Selected)
    End Sub

    <Fact>
    Public Sub GotoChildAndParentShowTheProfiles()
        SelectTab("All")
        ' These handlers take the target profile ID from the sender's Tag.
        CallMain("GotoChildProfile_Click", New ToolStripMenuItem With {.Tag = "0002"}, EventArgs.Empty)
        Assert.Equal("0002", Shown().ProfileID)
        CallMain("cmnuGotoParent_Click", New ToolStripMenuItem With {.Tag = "0001"}, EventArgs.Empty)
        Assert.Equal("0001", Shown().ProfileID)
    End Sub

    <Fact>
    Public Sub FilterByTagsListsTheTaggedProfiles()
        AnswerDialogs(TickTags("Genre/Drama"))
        Click("mnuFilterByTags_Click")
        ' In the sample import only "Sample Part One" carries the Genre/Drama tag, and the result
        ' opens a "Filtered" tab that becomes the selected one.
        Assert.Equal({"Sample Part One"}, Titles("Filtered").ToArray)
        Assert.Equal("Filtered", Tabs.SelectedTab.Name)
    End Sub

    <Fact>
    Public Sub FilterEpisodesByTagsListsTheSeriesWithTheTaggedEpisode()
        AnswerDialogs(TickTags("Best"))
        Click("mnuFilterEpisodes_Click")
        Dim listTV As ListView = CType(Tabs.TabPages("FilteredTV").Controls(0), ListView)
        Dim oShow As clsCCVTVShow = Assert.Single(listTV.Items.Cast(Of ListViewItem)).Tag
        ' The listed series holds only its tagged episode, not all three.
        Assert.Equal("Episode 2", Assert.Single(oShow.Episodes).Title)
    End Sub

    <Fact>
    Public Sub SavedFilterAsksForItsVariableAndRemoveDropsTheTabs()
        ' Saved filters are added by name under the Filter Profiles menu.
        Dim mnuFilter As ToolStripItem = Field(Of ToolStripMenuItem)("mnuFilterProfiles").DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = "By year")
        AnswerDialogs(TypeIn("1999"))
        mnuFilter.PerformClick()
        Assert.Equal({"Other Film"}, Titles("Filtered").ToArray)

        Click("mnuRemoveFilteredList_Click")
        Assert.False(Tabs.TabPages.ContainsKey("Filtered"))
    End Sub

    <Fact>
    Public Sub SavedFilterScriptListsTheProfilesItChose()
        Directory.CreateDirectory(Path.Combine(mFolder, "Scripts"))
        ' The script's second line calls Add with an argument and no parentheses, the form that
        ' ScriptControlClass rewrites into a call with parentheses.
        File.WriteAllText(Path.Combine(mFolder, "Scripts", "Before 2000.ccv-s"), "For Each Profile In CCVDB.GetProfiles()" & vbLf &
                          "    If Profile.ProductionYear < 2000 Then CCVDB.FilteredProfileIDs.Add Profile.ProfileID" & vbLf & "Next")
        UseDocFolder(mFolder & "\")
        ' LoadFilters is run again so the script file written above appears in the menu.
        CallMain("LoadFilters")
        AnswerDialogs()
        Field(Of ToolStripMenuItem)("mnuFilterProfiles").DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = "Before 2000").PerformClick()
        Assert.Equal({"Other Film"}, Titles("Filtered").ToArray)
    End Sub

    <Fact>
    Public Sub FlagAllAndUnflagAll()
        Dim listAll As ListView = SelectTab("All")
        Click("mnuFlagAllProfiles_Click")
        Assert.Equal(listAll.Items.Count, listAll.CheckedItems.Count)
        Click("mnuUnflagAllProfiles_Click")
        Assert.Equal(0, listAll.CheckedItems.Count)
        ' Unflagging all also turns the list's check boxes off, and flagging one row turns them
        ' back on.
        Assert.False(listAll.CheckBoxes)
        listAll.FocusedItem = listAll.Items(0)
        Click("mnuFlagProfile_Click")
        Assert.True(Assert.Single(listAll.CheckedItems.Cast(Of ListViewItem)) Is listAll.Items(0))
    End Sub

    <Fact>
    Public Sub GalleryTabHidesAndComesBack()
        Dim mnuGallery As ToolStripMenuItem = Field(Of ToolStripMenuItem)("mnuViewGallery")
        Dim tabGallery As TabPage = Field(Of TabPage)("tabGallery")
        ' Unchecking the menu item takes the tab page out of its control, and checking it puts the
        ' page back into tabProfile.
        mnuGallery.Checked = False
        Assert.Null(tabGallery.Parent)
        mnuGallery.Checked = True
        Assert.Same(Field(Of TabControl)("tabProfile"), tabGallery.Parent)
    End Sub

    <Fact>
    Public Sub CoverClickShowsTheCoverFullSize()
        Dim listAll As ListView = SelectTab("All")
        CallMain("AddChildProfilesToList", listAll.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "Sample Box"))
        ClickRow(listAll, "Sample Part One")
        Dim szShown As Size
        ' The dialog answer records the size of the image it shows and then closes the window.
        AnswerDialogs(Sub(f)
                         szShown = CType(f.Controls(0), PictureBox).Image.Size
                         f.Close()
                     End Sub)
        CallMain("picFrontCover_MouseClick", Nothing, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.Equal(New Size(20, 30), szShown)
    End Sub

    <Fact>
    Public Sub CastClickShowsPersonInfoHeadshotAndAppearances()
        Dim listAll As ListView = SelectTab("All")
        CallMain("AddChildProfilesToList", listAll.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "Sample Box"))
        ClickRow(listAll, "Sample Part One")
        Dim listCast As ListView = Find(Of ListView)("listCast")
        listCast.FocusedItem = listCast.Items.Cast(Of ListViewItem).First(Function(i) i.Text.Contains("Public"))
        ' The handler works from listCast.FocusedItem, so no sender is passed.
        CallMain("listCast_MouseUp", Nothing, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))

        Assert.EndsWith("John Q. Public(1950).jpg", Find(Of PictureBox)("picHeadshot").ImageLocation)
        Assert.Contains("1950", Find(Of Label)("lblPersonInfo").Text)
        Assert.Equal("Sample Part One", Find(Of ListView)("listAppearances").Items(0).Text)
    End Sub

    <Fact>
    Public Sub InfoNameShowsItsValue()
        ClickRow(SelectTab("All"), "Sample Box")
        Dim listInfo As ListView = Find(Of ListView)("listInfoNames")
        ' Selecting the info name is enough to fill the value box.
        listInfo.Items(0).Selected = True
        Assert.Equal("Made in a week.", Find(Of TextBox)("textInfoValue").Text)
    End Sub

    <Fact>
    Public Sub AppearanceDoubleClickJumpsToTheProfile()
        ClickRow(SelectTab("All"), "Sample Box")
        Dim listApp As ListView = Find(Of ListView)("listAppearances")
        listApp.FocusedItem = listApp.Items(0)
        ' The handler jumps to the profile of the focused appearance and also selects its row in
        ' the All list.
        Click("listAppearances_DoubleClick")
        Assert.Equal("0002", Shown().ProfileID)
        Assert.True(CType(Tabs.TabPages("All").Controls(0), ListView).Items.Cast(Of ListViewItem).First(Function(i) i.Text = "Sample Part One").Selected)
    End Sub
End Class
