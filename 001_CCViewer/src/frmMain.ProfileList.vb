' Builds and refreshes the main form's collection list views and fills its detail panes for the
' selected entry. InitProfileListItem places each profile row by comparing upper-cased sort keys
' held in sub-item 2, and recurses into boxset children so they land directly after their parent
' with a larger indent. GroupListItems and GroupListItem sort rows into letter groups taken from a
' sort-key column, while SortCollectionBy rewrites sub-item 1 with the chosen field before sorting
' on it. LoadProfile, LoadEpisode and LoadTVShow fill the detail controls either directly or
' through the active skin, and the first two store the shown object in
' mLastSelectedProfileOrEpisode.
Imports CCViewerDb
Imports CCViewerUI


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Overload for nested rows: the parent's sort key, indent and group are passed through and
    ''' boxset nesting stays enabled.
    ''' </summary>
    Private Function InitProfileListItem(ByRef lView As ListView, ByRef CCVProfile As clsCCVProfile, ByVal ParentSortTitle As String, ByVal Indent As Integer, ByRef Group As ListViewGroup) As ListViewItem
        Return InitProfileListItem(lView, CCVProfile, ParentSortTitle, Indent, Group, True)
    End Function

    ''' <summary>
    ''' Adds a top-level row with no parent key, no indent and no group, with boxset nesting turned
    ''' off.
    ''' </summary>
    Private Function InitProfileListItem(ByRef lView As ListView, ByRef CCVProfile As clsCCVProfile, ByVal NestingAllowed As Boolean) As ListViewItem
        Return InitProfileListItem(lView, CCVProfile, "", 0, Nothing, False)
    End Function

    Private Function InitProfileListItem(ByRef lView As ListView, ByRef CCVProfile As clsCCVProfile, ByVal ParentSortTitle As String, ByVal Indent As Integer, ByRef Group As ListViewGroup, ByVal NestingAllowed As Boolean) As ListViewItem
        ' Missing profiles and profiles not stored in the database produce no row, and callers
        ' receive Nothing.
        If CCVProfile Is Nothing Then Return Nothing

        If Not CCVProfile.IsInDatabase Then Return Nothing

        ' A child's key is its parent's key plus "__" plus its own sort title, so with a parent
        ' key "Alien_12" the child "Aliens" gets "Alien_12__Aliens". That key begins with the
        ' parent's key, so it sorts right after the parent.
        Dim SortTitle As String = ParentSortTitle

        If SortTitle <> "" Then SortTitle &= "__"
        SortTitle &= GetSortTitle(CCVProfile)

        'create boxset childs
        If mnuNestBoxset.Checked And NestingAllowed Then
            ' When nesting is on, a profile that has a parent is skipped at the top level (Indent
            ' 0) and is added only through its parent's recursion below.
            If CCVProfile.Parent <> "" And Indent = 0 Then Return Nothing
            ' Appending the profile ID gives each boxset parent a unique key, so the children of
            ' two boxsets with equal titles cannot interleave.
            If CCVProfile.BoxsetChilds.Count > 0 Then SortTitle &= "_" & CCVProfile.ProfileID
        End If

        ' Scans backwards from the end, assuming the list is already ordered by sub-item 2, and
        ' stops after the last key that is smaller. With keys "A","C" and new key "B", the index
        ' goes from 2 to 1 and stops at "A", so the row is inserted at 1. An empty list inserts at
        ' 0, and equal keys go before existing ones.
        Dim insIndex As Integer = lView.Items.Count
        'sort item
        For i As Integer = lView.Items.Count - 1 To 0 Step -1
            Dim lastItem As ListViewItem = lView.Items(i)
            Dim lastSortTitle As String = lastItem.SubItems(2).Text.ToUpper()
            If lastSortTitle < SortTitle.ToUpper Then Exit For 'collection is sorted, so exit once we are at current item's position
            insIndex -= 1
        Next

        'insert item
        Dim lItem As New ListViewItem
        lItem.Text = GetTitle(CCVProfile)
        lItem.IndentCount = Indent
        lItem.Tag = CCVProfile
        ' The collection number is padded to five characters so text order matches number order:
        ' "42" becomes "   42" and sorts before "  100".
        lItem.SubItems.Add(CCVProfile.CollectionNumber.ToString.PadLeft(5))
        ' Sub-item 2 holds the full sort key, which the insertion scan above compares against.
        lItem.SubItems.Add(SortTitle)
        lView.Items.Insert(insIndex, lItem)

        ' Sets the media icon first; boxset parents then replace it with a twisty icon below.
        ShowMediaTypeIcon(lItem)
        If Group IsNot Nothing Then lItem.Group = Group

        'add boxset childs
        If mnuNestBoxset.Checked And NestingAllowed Then
            If CCVProfile.BoxsetChilds.Count > 0 Then
                ' Sorting the children only changes the order of the recursive calls, because each
                ' child is still placed by its own key.
                CCVProfile.BoxsetChilds.SortByTitle(bUseOriginalTitle, bUseCustomTitle)
                If bAutoExpandBoxsets Then
                    lItem.ImageKey = "twisty_open"
                    For Each BoxsetChildProfile As clsCCVProfile In CCVProfile.BoxsetChilds
                        ' Recurses with this row's key and one more level of indent. Since Indent
                        ' is no longer 0, the parent check above does not drop the child.
                        InitProfileListItem(lView, BoxsetChildProfile, SortTitle, Indent + 1, Group, NestingAllowed)
                    Next
                Else
                    ' A collapsed boxset shows only its parent row, and no child rows are added.
                    lItem.ImageKey = "twisty_closed"
                End If
            End If
        End If

        Return lItem
    End Function

    ''' <summary>
    ''' Blu-ray and HD DVD are matched as substrings, while DVD and Laserdisc must match exactly.
    ''' Tag is read late-bound, so it must hold an object with a MediaType string.
    ''' </summary>
    Private Sub ShowMediaTypeIcon(ByRef lItem As ListViewItem)

        If bShowMediaTypeIcon Then
            Dim MediaType As String = lItem.Tag.MediaType
            If MediaType.Contains("Blu-ray") Then
                lItem.ImageKey = "LogoBluray"
            ElseIf MediaType.Contains("HD DVD") Then
                lItem.ImageKey = "LogoHDDVD"
            ElseIf MediaType = "DVD" Then
                lItem.ImageKey = "LogoDVD"
            ElseIf MediaType = "Laserdisc" Then
                lItem.ImageKey = "LogoLaserdisc"
            Else
                lItem.ImageKey = ""
            End If
        Else
            lItem.ImageKey = ""
        End If

    End Sub

    ''' <summary>
    ''' Fills the named tab's list, whose first control must be a ListView, in the order SortByTitle
    ''' leaves. The sort key goes to sub-item 1, which GroupListItems reads.
    ''' </summary>
    Private Sub ListTVShows(ByRef CCVTVShows As clsCCVTVShows, ByVal TabName As String)
        CCVTVShows.SortByTitle(bUseOriginalTitle)

        Dim tPage As TabPage = tabColList.TabPages.Item(TabName)
        Dim lView As ListView = tPage.Controls(0)
        lView.BeginUpdate()
        lView.Items.Clear()

        progressStatusBar.Maximum = CCVTVShows.Count
        progressStatusBar.Value = 0

        For Each CCVTVShow As clsCCVTVShow In CCVTVShows
            Dim Title As String = GetTitle(CCVTVShow)
            ' The episode count is shown after the title, for example "Title (12)".
            Title &= " (" & CCVTVShow.Episodes.Count & ")"
            Dim lItem As ListViewItem = lView.Items.Add(Title)
            lItem.Tag = CCVTVShow
            lItem.SubItems.Add(GetSortTitle(CCVTVShow))
            progressStatusBar.Increment(1)
            ' DoEvents lets the progress bar repaint and the form stay responsive during long
            ' loads.
            Application.DoEvents()
        Next
        lView.EndUpdate()
        ' Grouping runs once over the finished list, after EndUpdate.
        GroupListItems(lView, 1)
        mTools.ColorList(lView)

        progressStatusBar.Value = 0
    End Sub

    Private Sub ListAllTVShows()
        Dim CCVTVShows As clsCCVTVShows = mDB.GetTVShows

        ListTVShows(CCVTVShows, "TV_Shows")
    End Sub

    ''' <summary>
    ''' Starts a new group only when the first letter changes, so it relies on rows already being
    ''' ordered by that column. Digits fold into "#", and an empty key goes into a group named "".
    ''' </summary>
    Private Sub GroupListItems(ByRef lView As ListView, ByVal SortTitleColumnIndex As Integer)
        lView.Groups.Clear()
        Dim LastLetter As String = ""

        For Each lItemObj As Object In lView.Items
            Dim SortTitle As String = lItemObj.SubItems(SortTitleColumnIndex).Text
            Dim FirstLetter As String = ""
            If SortTitle <> "" Then FirstLetter = SortTitle.Substring(0, 1).ToUpper
            If IsNumeric(FirstLetter) Then FirstLetter = "#"
            If FirstLetter <> LastLetter Then
                LastLetter = FirstLetter

                lView.Groups.Add(New ListViewGroup(LastLetter, LastLetter))
            End If

            lItemObj.Group = lView.Groups(LastLetter)
        Next

    End Sub

    Private Sub GroupListItem(ByRef lItem As ListViewItem, ByVal SortTitleColumnIndex As Integer)
        Dim GroupCreated As Boolean = False
        ' Takes the first character of the key, so the sort-key text must be non-empty, and the
        ' item must already belong to a ListView.
        Dim GroupName As String = lItem.SubItems(SortTitleColumnIndex).Text.ToUpper.Substring(0, 1)
        If IsNumeric(GroupName) Then GroupName = "#"

        'search for group name
        For Each LGroup As ListViewGroup In lItem.ListView.Groups
            If LGroup.Name = GroupName Then
                GroupCreated = True
                Exit For
            End If
        Next

        'group not found -> create it
        If Not GroupCreated Then
            ' A group is created on first use with the same string as key and header.
            lItem.ListView.Groups.Add(GroupName, GroupName)
        End If

        lItem.Group = lItem.ListView.Groups.Item(GroupName)
    End Sub

    ''' <summary>
    ''' Rewrites titles, sort keys and collection numbers of every profile row, for example after
    ''' title settings change.
    ''' </summary>
    Private Sub UpdateCollectionListItems()

        For Each Tab As TabPage In tabColList.TabPages
            Dim lView As ListView = Tab.Controls(0)

            For Each lItem As ListViewItem In lView.Items
                ' TV show tabs hold clsCCVTVShow objects in Tag, so they are left to
                ' UpdateTVShowTitleList.
                If Not Tab.Name = "TV_Shows" And Not Tab.Name = "FilteredTV" Then 'category "TV_Shows" contains clsCCVTVShow objects
                    Dim CCVProfile As clsCCVProfile = lItem.Tag

                    lItem.Text = GetTitle(CCVProfile)
                    lItem.SubItems(2).Text = GetSortTitle(CCVProfile)
                    lItem.SubItems(1).Text = CCVProfile.CollectionNumber.PadLeft(5)
                End If
            Next
        Next

        UpdateTVShowTitleList()

    End Sub

    Private Sub SortCollectionBy(ByVal lView As ListView, ByVal SortCategory As String, ByVal SortOrder As SortOrder)
        ' Leaving column 2 lists nested boxset children as plain rows; that is done first, so the
        ' children get the sort key too.
        Dim lSorter As ListViewColumnSorter = lView.ListViewItemSorter
        ' Column 1 then serves as the sort-value column, so the collection number shown there is
        ' overwritten with the field picked below.
        If lSorter.SortColumn <> 1 Then ReboxsetListForSort(lView, False) : lSorter.SortColumn = 1
        For Each lItem As ListViewItem In lView.Items
            Dim CCVProfile As clsCCVProfile = lItem.Tag

            ' An unknown category leaves column 1 unchanged.
            Select Case SortCategory
                Case "ProductionYear"
                    ' A production year of 0 means unset and is shown blank.
                    If CCVProfile.ProductionYear = 0 Then
                        lItem.SubItems(1).Text = ""
                    Else
                        lItem.SubItems(1).Text = CCVProfile.ProductionYear
                    End If
                Case "ReleaseDate"
                    ' This date stands for "no date" and is shown blank. Real dates use yyyy-MM-dd
                    ' so text order equals date order.
                    If CCVProfile.ReleaseDate = #12/30/1899# Then
                        lItem.SubItems(1).Text = ""
                    Else
                        lItem.SubItems(1).Text = CCVProfile.ReleaseDate.ToString("yyyy-MM-dd")
                    End If
                Case "CollectionNumber"
                    lItem.SubItems(1).Text = CCVProfile.CollectionNumber.PadLeft(5)
                Case "PurchaseDate"
                    If CCVProfile.PurchaseInfo.PurchaseDate = #12/30/1899# Then
                        lItem.SubItems(1).Text = ""
                    Else
                        lItem.SubItems(1).Text = CCVProfile.PurchaseInfo.PurchaseDate.ToString("yyyy-MM-dd")
                    End If
                Case "LastWatchedDate"
                    ' Keeps the latest Timestamp among "Watched" events. If no such event exists,
                    ' the initial no-date value remains and the cell is left blank.
                    Dim LastWatched As Date = #12/30/1899#
                    For Each CCVEvent As clsCCVEvent In CCVProfile.Events
                        If CCVEvent.EventType = "Watched" Then
                            If CCVEvent.Timestamp > LastWatched Then LastWatched = CCVEvent.Timestamp
                        End If
                    Next
                    If LastWatched = #12/30/1899# Then
                        lItem.SubItems(1).Text = ""
                    Else
                        lItem.SubItems(1).Text = LastWatched.ToString("yyyy-MM-dd")
                    End If

            End Select
        Next

        ' Stores the category under the parent tab's name so each tab keeps its own choice.
        mDB.WriteDbInfo("ProfilesSortCategory_" & lView.Parent.Name, SortCategory, "")
        ColList_Sort(lView, 1, SortOrder, True)
    End Sub

    ''' <summary>
    ''' Rebuilds the episode groups, naming each after its season with the word "Season" replaced by
    ''' its localized string.
    ''' </summary>
    Private Sub UpdateEpisodeListItems()
        listEpisodes.BeginUpdate()
        listEpisodes.Groups.Clear()

        For Each lItem As ListViewItem In listEpisodes.Items
            Dim CCVEpisode As clsCCVEpisode = lItem.Tag

            Dim FoundGroup As ListViewGroup = Nothing
            Dim GroupName As String = CCVEpisode.Season.Replace("Season", GetString("Season"))
            For Each LGroup As ListViewGroup In listEpisodes.Groups
                If LGroup.Name = GroupName Then
                    FoundGroup = LGroup
                    Exit For
                End If
            Next
            If FoundGroup Is Nothing Then FoundGroup = listEpisodes.Groups.Add(GroupName, GroupName)

            ' Episode numbers are padded to two digits, so 3 becomes "03" and text sort matches
            ' number order up to 99.
            lItem.Text = CCVEpisode.EpisodeNumber.ToString.PadLeft(2, "0"c)
            lItem.SubItems(1).Text = GetTitle(CCVEpisode)
            lItem.Group = FoundGroup

            mTools.ListViewColumnSort(listEpisodes, 0, SortOrder.Ascending, True)
        Next
        listEpisodes.EndUpdate()
    End Sub

    ''' <summary>
    ''' Picks the loader by runtime type; anything that is not an episode is treated as a profile.
    ''' </summary>
    Private Sub LoadProfileEpisode(ByRef ProfileEpisode As Object)
        If TypeOf ProfileEpisode Is clsCCVEpisode Then
            LoadEpisode(ProfileEpisode)
        Else
            LoadProfile(ProfileEpisode)
        End If
    End Sub

    Private Sub LoadProfile(ByRef CCVProfile As clsCCVProfile)
        listEpisodes.Items.Clear()

        ' With no skin selected, the built-in panes are filled directly. LockWindowUpdate
        ' suppresses repainting until it is released with 0 near the end of this branch.
        If CurrentSkin = "" Then
            EnableSkin(False)

            LockWindowUpdate(Me.Handle.ToInt32)

            picHeadshot.ImageLocation = ""
            mCurrentHeadShotCredit(0) = ""
            mCurrentHeadShotCredit(1) = 0

            ShowCovers(CCVProfile.ProfileID, picFrontCover, picBackCover)
            ShowGeneralInfo(CCVProfile)
            mTools.ShowCastList(listCast, CCVProfile.Cast, bLastNameFirst)
            mTools.ShowCrewList(listCrew, CCVProfile.Crew, bLastNameFirst)
            splitCovers.Panel1Collapsed = False

            ' A profile without episodes shows its back cover and allows the cover context menu.
            ' One with episodes shows the episode list instead and removes that menu.
            If CCVProfile.Episodes.Count = 0 Then
                picBackCover.Visible = True
                listEpisodes.Visible = False

                picFrontCover.ContextMenuStrip = contextCover
            Else
                picBackCover.Visible = False
                listEpisodes.Visible = True

                picFrontCover.ContextMenuStrip = Nothing

                mTools.ShowEpisodes(listEpisodes, CCVProfile.Episodes, bUseOriginalTitle, False)
            End If

            mTools.DisplayAwards(CCVProfile.Awards, clsCCVTools.AwardMode.frmMainEpisode, treeAwards)
            ' Ampersands are doubled so the label shows them literally instead of as mnemonic
            ' markers.
            labelAwards.Text = GetString("Awards for '{0}'", GetOriginalTitle(CCVProfile).Replace("&", "&&"))

            ShowLinks(CCVProfile.AdditionalInfos)
            'created via designer...
            If Not tabOverview.Parent Is Nothing AndAlso webOverview.Document IsNot Nothing Then
                webOverview.Document.Body.InnerHtml = ConvertBBTextForBrowser(CCVProfile.Overview)
                webNotes.Document.Body.InnerHtml = ConvertBBTextForBrowser(CCVProfile.Notes)
                webEastereggs.Document.Body.InnerHtml = ConvertBBTextForBrowser(CCVProfile.Eastereggs)
            End If
            ShowSkins(CCVProfile)
            ShowTags(CCVProfile.Tags)
            ShowDiscs(CCVProfile.Discs)
            ShowReview(CCVProfile.Review)
            ShowEvents(CCVProfile.Events)
            ShowAdditionalInfos(CCVProfile.AdditionalInfos)

            LoadGallery(CCVProfile)

            '-> show profile skins
            For Each TabPage As TabPage In tabProfile.TabPages
                ' Named tab pages are built-in, and only unnamed pages are skin tabs; each gets
                ' the profile rendered into its first control.
                If TabPage.Name <> "" Then
                    Continue For
                End If
                Dim SkinHandler As New clsSkinHandler

                SkinHandler.DisplaySkin(TabPage.Controls(0), TabPage.Text, CCVProfile, "", "")
            Next

            LockWindowUpdate(0)

            Me.Refresh()
        Else
            ' Moves the web skin panel into the main split's second panel before rendering. If
            ' rendering fails, the skin is cleared and disabled, but the built-in panes are not
            ' filled in this call.
            panelWebSkin.Parent = splitMain.Panel2
            EnableSkin(True)
            If Not mSkinHandler.DisplaySkin(webSkin, CurrentSkin, CCVProfile, "", "") Then
                CurrentSkin = ""
                EnableSkin(False)
            End If
        End If

        GetHeaderTitle(CCVProfile)
        ' Stores the shown object as the last selection.
        mLastSelectedProfileOrEpisode = CCVProfile
    End Sub

    Private Sub LoadEpisode(ByRef CCVEpisode As clsCCVEpisode)
        ' Follows LoadProfile but has no covers: the easter egg pane is blanked and the disc grid
        ' is cleared.
        If CurrentSkin = "" Then
            EnableSkin(False)

            LockWindowUpdate(Me.Handle.ToInt32)

            picHeadshot.ImageLocation = ""
            mCurrentHeadShotCredit(0) = ""
            mCurrentHeadShotCredit(1) = 0

            ShowGeneralInfo(CCVEpisode)
            mTools.ShowCastList(listCast, CCVEpisode.Cast, bLastNameFirst)
            mTools.ShowCrewList(listCrew, CCVEpisode.Crew, bLastNameFirst)

            mTools.DisplayAwards(CCVEpisode.Awards, clsCCVTools.AwardMode.frmMainEpisode, treeAwards)

            ShowLinks(CCVEpisode.AdditionalInfos)
            'created via designer...
            If Not tabOverview.Parent Is Nothing AndAlso webOverview.Document IsNot Nothing Then
                webOverview.Document.Body.InnerHtml = ConvertBBTextForBrowser(CCVEpisode.Overview)
                webNotes.Document.Body.InnerHtml = ConvertBBTextForBrowser(CCVEpisode.Notes)
                webEastereggs.Document.Body.InnerHtml = ""
            End If
            ShowSkins(CCVEpisode)
            ShowTags(CCVEpisode.Tags)
            gridDiscs.DataSource = Nothing
            ShowReview(CCVEpisode.Review)
            ShowEvents(CCVEpisode.Events)
            ShowAdditionalInfos(CCVEpisode.AdditionalInfos)
            LoadGallery(CCVEpisode)
            mTools.DisplayAwards(CCVEpisode.Awards, clsCCVTools.AwardMode.frmMainEpisode, treeAwards)
            labelAwards.Text = GetString("Awards for '{0}'", mTools.GetTitle(CCVEpisode, True).Replace("&", "&&"))

            '-> show profile skins
            For Each TabPage As TabPage In tabProfile.TabPages
                If TabPage.Name <> "" Then
                    Continue For
                End If
                Dim SkinHandler As New clsSkinHandler

                SkinHandler.DisplaySkin(TabPage.Controls(0), TabPage.Text, CCVEpisode, "", "")
            Next

            LockWindowUpdate(0)

            Me.Refresh()
        Else
            EnableSkin(True)
            If Not mSkinHandler.DisplaySkin(webSkin, CurrentSkin, CCVEpisode, "", "") Then
                CurrentSkin = ""
                EnableSkin(False)
            End If
        End If

        GetHeaderTitle(CCVEpisode)
        mLastSelectedProfileOrEpisode = CCVEpisode
    End Sub

    ''' <summary>
    ''' Hides the cover area, shows only the show's episode list, and does not change
    ''' mLastSelectedProfileOrEpisode.
    ''' </summary>
    Private Sub LoadTVShow(ByRef CCVTVShow As clsCCVTVShow)
        picHeadshot.ImageLocation = ""
        mCurrentHeadShotCredit(0) = ""
        mCurrentHeadShotCredit(1) = 0

        splitCovers.Panel1Collapsed = True
        picFrontCover.ImageLocation = ""
        picBackCover.Visible = False
        listEpisodes.Visible = True

        mTools.ShowEpisodes(listEpisodes, CCVTVShow.Episodes, bUseOriginalTitle, False)

        If CurrentSkin <> "" Then
            ' With a skin active, the skin panel moves into the profile split's second panel.
            panelWebSkin.Parent = splitProfile.Panel2
            EnableSkin(True)
        End If

        ' Selects the first episode row when the list is visible and not empty.
        If listEpisodes.Visible And Not listEpisodes.Items.Count = 0 Then
            listEpisodes.FocusedItem = listEpisodes.Items(0)
            If listEpisodes.FocusedItem IsNot Nothing Then listEpisodes.FocusedItem.Selected = True
        End If
        GetHeaderTitle(CCVTVShow)
    End Sub

End Class
