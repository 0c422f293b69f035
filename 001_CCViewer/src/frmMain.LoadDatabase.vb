' Loads, shows and closes the collection database in the main form, and saves the window layout on
' exit. LoadDatabase is the entry point: it sets _LoadingDatabase, hands Globals.mDB to the tools,
' builds the tabs, restores per-database settings from the Info table, fills the collection lists,
' and then restores the last selection. Closing runs the other way: FormClosing calls
' CloseDatabase, which writes those settings back through SaveDatabaseSettings before closing the
' database. The Info values are strings. Booleans are written with CInt, and lists of names are
' joined with "|".
Imports System.IO
Imports CCViewerDb
Imports CCViewerUI
Imports System.Text
Imports Microsoft.WindowsAPICodePack.Taskbar
Imports System.Media

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub frmMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A close request is cancelled outright while a load or form initialization is under way,
        ' so shutdown never runs against half-built lists.
        If _LoadingDatabase Or mFormInitializing Then
            e.Cancel = True
            Exit Sub
        End If

        ' CancelAsync only asks the gallery worker to stop; the form does not wait for it to
        ' finish.
        If ThreadGallery.IsBusy Then ThreadGallery.CancelAsync()

        ' The shutdown script runs before CloseDatabase, so the database is still open while it
        ' runs.
        mScriptControl.Run("OnShutDown")

        ' The database settings are saved here from the current menu and tab state, before the
        ' state is cleared by ClearAllControls.
        CloseDatabase()

        ' Check window state and save it to settings
        If Not Me.WindowState = FormWindowState.Minimized Then
            ' A minimized state is never stored, so the last saved non-minimized state is kept.
            My.Settings.MainWindowState = Me.WindowState
        End If

        ' Size and location are saved only in Normal state, so maximized bounds do not overwrite
        ' the restored size.
        If Me.WindowState = FormWindowState.Normal Then
            ' Save window size and location
            My.Settings.MainWindowSize = Me.Size
            My.Settings.MainWindowLocation = Me.DesktopLocation

        End If

        My.Settings.castNameWidth = clnCastName.Width
        My.Settings.castRoleWidth = clnCastRole.Width
        My.Settings.crewNameWidth = clnCrewName.Width
        My.Settings.crewRoleWidth = clnCrewRole.Width
        My.Settings.listepisodesNrWidth = clnEpisodeNumber.Width
        My.Settings.splitMain = splitMain.SplitterDistance
        My.Settings.splitAwards = splitAwards.SplitterDistance
        My.Settings.splitCreditsLists = splitCreditsLists.SplitterDistance
        My.Settings.splitCreditsMain = splitCreditsMain.SplitterDistance
        My.Settings.splitProfile = splitProfile.SplitterDistance
        My.Settings.splitGeneralCredits = splitGeneralCredits.SplitterDistance
        My.Settings.splitPersonal = splitPersonal.SplitterDistance
        My.Settings.splitPersonalWidth = splitPersonal.Width
        My.Settings.splitDiscs = splitDiscs.SplitterDistance
        My.Settings.splitDiscsWidth = splitDiscs.Width
        My.Settings.Save()


        'Delete the Temp dir on exit
        Try
            ' Any failure while deleting the temp folder, such as a locked file or a missing
            ' folder, is ignored so the form still closes.
            System.IO.Directory.Delete(Globals.TempFolder, True)
        Catch ex As Exception
        End Try

        Globals.mDB = Nothing
    End Sub

    ''' <summary>
    ''' Close the opened database
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CloseDatabase()
        ' With no database object or no open database there is nothing to save or close.
        If Globals.mDB Is Nothing Then Exit Sub
        If Globals.mDB.IsDBOpen Then

            SaveDatabaseSettings()

            ' Translation is switched off and the form is passed through TranslateForm while the
            ' database is still open, before Close and before the controls are cleared.
            Globals.mDB.UseTranslation = False
            Globals.mDB.TranslateForm(Me, True)
            Globals.mDB.Close()
            ClearAllControls()
        End If
    End Sub

    ''' <summary>
    ''' True puts the web skin panel in front of the profile tabs; False puts the movie panel in
    ''' front of the skin panel.
    ''' </summary>
    Private Sub EnableSkin(ByVal bValue As Boolean)
        If bValue Then
            panelWebSkin.BringToFront()
            tabProfile.SendToBack()
        Else
            panelMovie.BringToFront()
            panelWebSkin.SendToBack()
        End If
    End Sub

    ''' <summary>
    ''' Load all settings and informations out of the DB-Table 'Info'
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadDatabaseSettings()

        ' The menu check state is restored first and the global flag then copies it, so the two
        ' start out equal.
        mnuUseOriginalTitle.Checked = Globals.LoadReadBoolDatabaseSetting("UseOriginalTitle")
        Globals.bUseOriginalTitle = mnuUseOriginalTitle.Checked

        mnuUseCustomTitle.Checked = Globals.LoadReadBoolDatabaseSetting("UseCustomTitle")
        Globals.bUseCustomTitle = mnuUseCustomTitle.Checked

        mnuAppendEdition.Checked = Globals.LoadReadBoolDatabaseSetting("AppendEdition", True)
        Globals.bUseEdition = mnuAppendEdition.Checked

        mnuNestBoxset.Checked = Globals.LoadReadBoolDatabaseSetting("NestBoxsets", True)

        Globals.bAutoExpandBoxsets = Globals.LoadReadBoolDatabaseSetting("AutoExpandBoxsets")

        ' LoanDue defaults to "0"; CType throws if the stored text is not a whole number.
        Globals.intLoanPeriod = CType(Globals.mDB.ReadDbInfo("LoanDue", "0"), Integer)

        'SKin Settings
        Globals.CurrentSkin = Globals.mDB.ReadDbInfo("CurrentSkin")
        ' LastSkin falls back to the current skin when it has not been stored.
        mLastSkin = Globals.mDB.ReadDbInfo("LastSkin", Globals.CurrentSkin)
        ' An empty CurrentSkin means no skin, so the plain movie panel is shown.
        If Globals.CurrentSkin = "" Then
            EnableSkin(False)
        Else
            EnableSkin(True)
        End If

        ' The key "UserUserDefinedStrings" must match the key used in SaveDatabaseSettings.
        mnuUseTranslation.Checked = Globals.LoadReadBoolDatabaseSetting("UserUserDefinedStrings")
        Globals.bShowMediaTypeIcon = Globals.LoadReadBoolDatabaseSetting("ShowMediaIcon", True)

        Globals.mDB.UseTranslation = mnuUseTranslation.Checked
        If Globals.mDB.UseTranslation Then
            Globals.mDB.TranslateForm(Me, True)
        End If

        Globals.bIncludeAwardsInProfilerExport = Globals.LoadReadBoolDatabaseSetting("AwardsInProfilerExport")
        Globals.bIncludeAdditionalInfosInProfilerExport = Globals.LoadReadBoolDatabaseSetting("AdditionalInfosInProfilerExport")
        Globals.bIncludeEpisodesInProfilerExport = Globals.LoadReadBoolDatabaseSetting("EpisodesInProfilerExport")
        Globals.bIncludeCoversInExport = Globals.LoadReadBoolDatabaseSetting("CoversInExport")
        Globals.bLastNameFirst = Globals.LoadReadBoolDatabaseSetting("ReverseCreditName")
        Globals.bIncludeMovieData = Globals.LoadReadBoolDatabaseSetting("IncludeMovies", True)
        Globals.bIncludeTVData = Globals.LoadReadBoolDatabaseSetting("IncludeTV", True)
        Globals.bIncludeAssignedEpisodes = Globals.LoadReadBoolDatabaseSetting("IncludeAssignedEpisodesOnly")
        Globals.bIncludeBYinAwardsSearch = Globals.LoadReadBoolDatabaseSetting("IncludeBYinAwardsSearch")
        Globals.bShowCollectionCount = Globals.LoadReadBoolDatabaseSetting("ShowCollectionCount", True)

        Globals.strFontName = Globals.mDB.ReadDbInfo("FontName", "Arial")
        ' The size is stored with "." as the decimal mark and swapped for the local separator
        ' before CDbl, e.g. "8.25" becomes "8,25" where the separator is a comma.
        Globals.decFontSize = CDbl(Globals.mDB.ReadDbInfo("FontSize", "8.25").Replace(".", Globals.DecSeperator))
        ChangeFont()

        Globals.strDisplayCurrency = Globals.mDB.ReadDbInfo("DisplayCurrency", "")

        ' SelectedSkins holds names joined by "|", e.g. "A|B". An empty value splits to one empty
        ' entry, so only a skin with empty text could match it.
        Dim strSkins As String = Globals.mDB.ReadDbInfo("SelectedSkins", "")
        Dim lSkins As List(Of String) = strSkins.Split("|"c).ToList
        For Each lviSkin As ListViewItem In listSkins.Items
            If lSkins.Contains(lviSkin.Text) Then
                lviSkin.Checked = True
            Else
                lviSkin.Checked = False
            End If
        Next

        Dim bTemp As Boolean = Globals.LoadReadBoolDatabaseSetting("ShowOverview", True)
        ' The menu's Checked property is written only when the stored value differs from its
        ' current state.
        If Not bTemp = mnuViewOverview.Checked Then
            mnuViewOverview.Checked = bTemp
        End If

        bTemp = Globals.LoadReadBoolDatabaseSetting("ShowGallery", True)
        If Not bTemp = mnuViewGallery.Checked Then
            mnuViewGallery.Checked = bTemp
        End If

        bTemp = Globals.LoadReadBoolDatabaseSetting("ShowSkins", True)
        If Not bTemp = mnuViewSkins.Checked Then
            mnuViewSkins.Checked = bTemp
        End If

        ' TranslateForm is called after the menu states are set.
        Globals.mDB.TranslateForm(Me)

        Dim strTabs As String = Globals.mDB.ReadDbInfo("SkinTabs", "")
        Dim lTabs As List(Of String) = strTabs.Split("|"c).ToList
        For Each tsItem As ToolStripItem In mnuTabs.DropDownItems
            ' Only items with an empty Name are skin tab entries, matched by their Text.
            ' SaveDatabaseSettings stores the texts of the profile tab pages that have an empty
            ' Name.
            If tsItem.Name = "" Then
                Dim ttabitem = CType(tsItem, ToolStripMenuItem)
                If lTabs.Contains(ttabitem.Text) Then
                    ttabitem.Checked = True
                Else
                    ttabitem.Checked = False
                End If
            End If
        Next

        ' Both menu items stay hidden unless AndroidSupport is set, since it defaults to False.
        bTemp = Globals.LoadReadBoolDatabaseSetting("AndroidSupport", False)
        mnuImportAndroidChangesFile.Visible = bTemp
        mnuExportTVAndroid.Visible = bTemp

    End Sub

    ''' <summary>
    ''' Save Settings to the table 'Info'
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveDatabaseSettings()

        ' CInt turns True into -1 and False into 0, and that is what gets stored.
        Globals.mDB.WriteDbInfo("UseOriginalTitle", CInt(mnuUseOriginalTitle.Checked))
        Globals.mDB.WriteDbInfo("UseCustomTitle", CInt(mnuUseCustomTitle.Checked))
        Globals.mDB.WriteDbInfo("AppendEdition", CInt(mnuAppendEdition.Checked))
        Globals.mDB.WriteDbInfo("NestBoxsets", CInt(mnuNestBoxset.Checked))

        Globals.mDB.WriteDbInfo("CurrentSkin", Globals.CurrentSkin)
        Globals.mDB.WriteDbInfo("LastSkin", mLastSkin)

        Globals.mDB.WriteDbInfo("UserUserDefinedStrings", CInt(mnuUseTranslation.Checked))

        ' LastSelectedItem holds either a profile ID or "SeriesID|EpisodeID". SelectLastProfile
        ' tells the two apart by the "|". If nothing is selected, the key is left unchanged.
        Dim oProfileOrEpisode = GetCurrentlySelectedProfileOrEpisode()
        If TypeOf oProfileOrEpisode Is clsCCVProfile Then
            Globals.mDB.WriteDbInfo("LastSelectedItem", oProfileOrEpisode.ProfileID)
        ElseIf TypeOf oProfileOrEpisode Is clsCCVEpisode Then
            Globals.mDB.WriteDbInfo("LastSelectedItem", oProfileOrEpisode.SeriesID & "|" & oProfileOrEpisode.EpisodeID)
        End If
        Globals.mDB.WriteDbInfo("LastColTab", tabColList.SelectedTab.Name)
        Globals.mDB.WriteDbInfo("LastProfileTab", tabProfile.SelectedTab.Name)

        Dim lSkins As New List(Of String)
        For Each lviSkin As ListViewItem In listSkins.CheckedItems
            lSkins.Add(lviSkin.Text)
        Next
        ' Only checked skins are stored, in list order, joined by "|".
        Globals.mDB.WriteDbInfo("SelectedSkins", String.Join("|", lSkins.ToArray))
        ' LoadDatabase reads GalleryWidth back into the slider, defaulting to 200.
        Globals.mDB.WriteDbInfo("GalleryWidth", iGalleryWidth.ToString)

        Globals.mDB.WriteDbInfo("ShowOverview", CInt(mnuViewOverview.Checked))
        Globals.mDB.WriteDbInfo("ShowGallery", CInt(mnuViewGallery.Checked))
        Globals.mDB.WriteDbInfo("ShowSkins", CInt(mnuViewSkins.Checked))

        Dim lTabs As New List(Of String)
        ' Pages with an empty Name are the skin tabs. They are saved by their Text.
        For Each tPage As TabPage In tabProfile.TabPages
            If tPage.Name = "" Then
                lTabs.Add(tPage.Text)
            End If
        Next
        Globals.mDB.WriteDbInfo("SkinTabs", String.Join("|", lTabs.ToArray))

    End Sub

    ''' <summary>
    ''' ShowDBError adds the exception message; ShowDBErrorMessage shows only the translated
    ''' message. Both take their text from ProgressEventArgs.
    ''' </summary>
    Private Sub ShowDBError(ByVal sender As Object, ByVal e As ProgressEventArgs)
        MsgBox(Globals.GetString(e.Message, e.MessageArguments) & vbNewLine & vbNewLine & e.ex.Message, MsgBoxStyle.Exclamation, Globals.GetString("Error in DB-Handler"))
    End Sub
    Private Sub ShowDBErrorMessage(ByVal sender As Object, ByVal e As ProgressEventArgs)
        MsgBox(Globals.GetString(e.Message, e.MessageArguments), MsgBoxStyle.Exclamation, Globals.GetString("Error in DB-Handler"))
    End Sub

    ''' <summary>
    ''' This overload has an event-handler signature so it can be wired to events; it forwards to
    ''' the parameterless ReloadDatabase.
    ''' </summary>
    Public Sub ReloadDatabase(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ReloadDatabase()
    End Sub

    Public Sub ReloadDatabase()
        LoadDatabase()
    End Sub

    ''' <summary>
    ''' Load the Database
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadDatabase()
        ' The flag stops FormClosing from running while the lists are being rebuilt, and it is
        ' cleared at the end.
        _LoadingDatabase = True

        Globals.mTools.CCVDB = Globals.mDB

        ' The order matters. The collection tabs must exist before the profiles are added to them,
        ' the settings (title flags, nesting, icons) must be loaded before the lists are sorted,
        ' and the counts need the filled lists.
        LoadColTabs()
        LoadDatabaseSettings()
        ListAllProfiles()
        ListAllTVShows()
        UpdateCollectionCount()
        LoadFilters()

        Globals.DisplayTagsTree(treeTags) 'Display all Tags from the DB in the TreeView
        ' If the last item cannot be shown, the first item of the selected tab's list is shown
        ' instead. Nothing is shown when that list is empty.
        If Not SelectLastProfile() Then
            Dim lView As ListView
            lView = CType(tabColList.SelectedTab.Controls(0), ListView)
            If lView.Items.Count <> 0 Then
                Dim lVi = lView.Items(0)
                DisplayColItemByObject(lVi.Tag)
            End If
        End If
        sliderGallery.Value = Convert.ToInt32(Globals.mDB.ReadDbInfo("GalleryWidth", "200"))
        ' The default "0" converts to False. "True" or a nonzero numeric string makes the loan-due
        ' list appear at startup.
        If CType(Globals.mDB.ReadDbInfo("ShowLoanDueOnStartUp", "0"), Boolean) = True Then
            ShowLoanDue(False)
        End If

        _LoadingDatabase = False
    End Sub

    ''' <summary>
    ''' The column tab, then the item, then the profile tab are restored. The return value comes
    ''' only from DisplayColItem.
    ''' </summary>
    Private Function SelectLastProfile() As Boolean
        Dim Result As Boolean = False

        Dim ColTabName As String = Globals.mDB.ReadDbInfo("LastColTab")
        If tabColList.TabPages.ContainsKey(ColTabName) Then
            tabColList.SelectedTab = tabColList.TabPages(ColTabName)
        End If

        ' Two parts mean an episode (series ID, episode ID). Anything else is treated as a profile
        ' ID. An unset value gives a single entry, strID(0).
        Dim strID As String() = Globals.mDB.ReadDbInfo("LastSelectedItem").Split("|"c)
        If strID.Count = 2 Then
            Result = DisplayColItem(strID(0), strID(1))
        Else
            Result = DisplayColItem(strID(0))
        End If

        Dim ProfileTabName As String = Globals.mDB.ReadDbInfo("LastProfileTab")
        If tabProfile.TabPages.ContainsKey(ProfileTabName) Then
            tabProfile.SelectedTab = tabProfile.TabPages(ProfileTabName)
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Lists all movies on the mainform
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ListAllProfiles()
        ' The profiles are sorted by title here, using the title flags loaded in
        ' LoadDatabaseSettings.
        Dim CollProfiles As clsCCVProfiles = Globals.mDB.GetProfiles()
        CollProfiles.SortByTitle(Globals.bUseOriginalTitle, Globals.bUseCustomTitle)

        Me.Cursor = Cursors.WaitCursor

        Dim lView As ListView

        For Each tPage As TabPage In tabColList.TabPages
            ' Every list except TV_Shows is cleared and gets BeginUpdate. The second loop uses the
            ' same test to call EndUpdate on the same lists.
            If Not tPage.Name = "TV_Shows" Then
                lView = CType(tPage.Controls(0), ListView)
                lView.BeginUpdate()
                lView.Items.Clear()
            End If
        Next

        'Status- and ProgressBar update
        progressStatusBar.Maximum = CollProfiles.Count
        progressStatusBar.Value = 0

        ' The owned-type list is read once here for the whole loop, whereas the one-argument
        ' InitProfile reads it again on every call.
        Dim lOwnedTypes As List(Of String) = Globals.mDB.ReadDbInfo("IncludeInOwned", "").Split("|"c).ToList

        For Each CCVProfile As clsCCVProfile In CollProfiles
            InitProfile(CCVProfile, lOwnedTypes.Contains(CCVProfile.CollectionType))

            progressStatusBar.Increment(1)
            If TaskbarManager.IsPlatformSupported Then
                TaskbarManager.Instance.SetProgressValue(progressStatusBar.Value, progressStatusBar.Maximum)
            End If
            ' DoEvents keeps the UI painting during a long load. Close requests that arrive
            ' meanwhile are cancelled by the _LoadingDatabase check.
            Application.DoEvents()
        Next

        If TaskbarManager.IsPlatformSupported Then
            TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress)
        End If

        '#4012: Sort by sort title only sorts the first loaded type then
        'add the items from the other tabs and everything gets messed up
        'so do the sort last after all items are loaded
        For Each tPage As TabPage In tabColList.TabPages
            If Not tPage.Name = "TV_Shows" Then
                lView = CType(tPage.Controls(0), ListView)
                GroupListItems(lView, 2)

                If mnuNestBoxset.Checked Or Globals.bShowMediaTypeIcon Then
                    lView.SmallImageList = imagesListCollection
                End If
                ' Each list is first sorted ascending by column 2, and then re-sorted by the saved
                ' column and order.
                Globals.mTools.ListViewColumnSort(lView, 2, System.Windows.Forms.SortOrder.Ascending, True)
                lView.EndUpdate()

                'sort by saved column index
                Dim SortColumnIndex As Integer = CInt(Globals.mDB.ReadDbInfo("ProfilesSortColumn_" & tPage.Name, "2"))
                ' A saved index beyond the existing columns falls back to 2, e.g. a saved 7 on a
                ' list with 5 columns becomes 2.
                If lView.Columns.Count <= SortColumnIndex Then SortColumnIndex = 2
                ' The default "1" is SortOrder.Ascending.
                Dim SortOrder As System.Windows.Forms.SortOrder = CInt(Globals.mDB.ReadDbInfo("ProfilesSortOrder_" & tPage.Name, "1"))

                Dim SortBy As String = Globals.mDB.ReadDbInfo("ProfilesSortCategory_" & tPage.Name, "CollectionNumber")
                ' Column 1 is sorted by the saved category (default CollectionNumber); any other
                ' column goes through ColList_Sort.
                If SortColumnIndex = 1 Then
                    SortCollectionBy(lView, SortBy, SortOrder)
                Else
                    ColList_Sort(lView, SortColumnIndex, SortOrder)
                End If
            End If

        Next

        Me.Cursor = Cursors.Default

        progressStatusBar.Value = 0

    End Sub
    Private Sub UpdateCollectionCount()
        ' With the count display off, the tab captions are left as they are.
        If Not Globals.bShowCollectionCount Then Exit Sub
        For Each tPage As TabPage In tabColList.TabPages
            Dim lView As ListView
            lView = CType(tPage.Controls(0), ListView)

            If tPage.Name = "TV_Shows" Then
                tPage.Text = Globals.GetString("TV Series") & " (" & lView.Items.Count & ")"
            ElseIf tPage.Name = "FilteredTV" Then
                tPage.Text = Globals.GetString("Filtered (TV)") & " (" & lView.Items.Count & ")"
            Else
                ' Each movie tab sums CountAs over its items. For an item showing the closed
                ' twisty, its BoxsetChilds are added recursively, e.g. a boxset with CountAs 1 and
                ' two children of 1 each adds 3.
                Dim Count As Integer = 0
                For Each lvMovieItem As ListViewItem In lView.Items
                    Dim CCVProfile As clsCCVProfile = CType(lvMovieItem.Tag, clsCCVProfile)
                    Count += CCVProfile.CountAs
                    If lvMovieItem.ImageKey = "twisty_closed" Then
                        AddChildCounts(CCVProfile, Count)
                    End If
                Next
                tPage.Text = Globals.GetString(tPage.Name) & " (" & Count & ")"
            End If
        Next
    End Sub

    ''' <summary>
    ''' The children of each child are added too, so nested boxsets count at every depth. The
    ''' running total is passed back through ByRef Count.
    ''' </summary>
    Private Sub AddChildCounts(ByRef CCVProfile As clsCCVProfile, ByRef Count As Integer)
        For Each ChildProfile As clsCCVProfile In CCVProfile.BoxsetChilds
            Count += ChildProfile.CountAs
            AddChildCounts(ChildProfile, Count)
        Next
    End Sub
    ''' <summary>
    ''' Inits a clsCCVMovie to TreeNode
    ''' </summary>
    ''' <param name="CCVProfile">the clsCCVMovie thats added to the Treenode</param>
    ''' <remarks></remarks>
    Private Sub InitProfile(ByRef CCVProfile As clsCCVProfile)
        ' The IncludeInOwned list is read from the database on each call.
        Dim lOwnedTypes As List(Of String) = Globals.mDB.ReadDbInfo("IncludeInOwned", "").Split("|"c).ToList
        InitProfile(CCVProfile, lOwnedTypes.Contains(CCVProfile.CollectionType))
    End Sub
    ''' <summary>
    ''' Same as InitProfile, but it regroups each list right after the profile is added.
    ''' </summary>
    Private Sub InitProfileAndGroup(ByRef CCVProfile As clsCCVProfile)
        Dim lOwnedTypes As List(Of String) = Globals.mDB.ReadDbInfo("IncludeInOwned", "").Split("|"c).ToList
        InitProfile(CCVProfile, lOwnedTypes.Contains(CCVProfile.CollectionType), True)
    End Sub

    ''' <summary>
    ''' The profile always goes into All, then into the tab named by its collection type. It goes
    ''' into Owned only if that type is in IncludeInOwned. An empty type adds it to All only.
    ''' </summary>
    Private Sub InitProfile(ByRef CCVProfile As clsCCVProfile, ByVal IncludeInOwned As Boolean, ByVal DoGrouping As Boolean)
        Dim Type As String = CCVProfile.CollectionType

        InitProfileListItem(tabColList.TabPages("All").Controls(0), CCVProfile)

        'Call the grouping within this function so that the boxset items
        'are grouped right after being added to the list.
        If DoGrouping Then
            GroupListItems(tabColList.TabPages("All").Controls(0), 2)
        End If

        If Not Type = "" Then
            InitProfileListItem(tabColList.TabPages(Type).Controls(0), CCVProfile)
            If DoGrouping Then
                GroupListItems(tabColList.TabPages(Type).Controls(0), 2)
            End If

            If IncludeInOwned Then
                InitProfileListItem(tabColList.TabPages("Owned").Controls(0), CCVProfile)
                If DoGrouping Then
                    GroupListItems(tabColList.TabPages("Owned").Controls(0), 2)
                End If
            End If
        End If
    End Sub

    Private Sub InitProfile(ByRef CCVProfile As clsCCVProfile, ByVal IncludeInOwned As Boolean)
        InitProfile(CCVProfile, IncludeInOwned, False)
    End Sub

    Private Function InitProfileListItem(ByRef lView As ListView, ByRef CCVProfile As clsCCVProfile) As ListViewItem
        ' Top-level items have no parent sort title and an indent of 0.
        Return InitProfileListItem(lView, CCVProfile, "", 0)
    End Function

    Private Function InitProfileListItem(ByRef lView As ListView, ByRef CCVProfile As clsCCVProfile, ByVal ParentSortTitle As String, ByVal Indent As Integer) As ListViewItem
        ' This overload passes Nothing and True as the last two arguments of the full
        ' InitProfileListItem.
        Return InitProfileListItem(lView, CCVProfile, ParentSortTitle, Indent, Nothing, True)
    End Function

End Class
