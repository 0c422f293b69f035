' Builds the list view shown on each collection tab of the main form and handles its sorting,
' boxset nesting, selection and keys, along with the database menu items and the cast, crew and
' awards panes. LoadColTab creates each ListView and attaches either the profile handlers or the
' TV show handlers. A header click goes through the ColList_Sort overloads to ReboxsetListForSort.
' When the nesting menu is checked, that method strips child profile rows and adds them back,
' either under a twisty icon or as a flat list. Twisty clicks in ColList_MouseDown collapse or
' expand those children. Selecting a row loads the item and refills listAppearances, and cast,
' crew and award clicks query mDB again and redraw the headshot and the awards tree.
Option Explicit On

Imports Microsoft.WindowsAPICodePack.Dialogs
Imports System.Text.RegularExpressions
Imports CCViewerUI
Imports CCViewerUI.clsCCViewerLists
Imports FastColoredTextBoxNS
Imports MSScriptControl
Imports CCViewerDb

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Collection list handling"

    ''' <summary>
    ''' A tab page is added only when none exists under this key. A new ListView is then built and
    ''' docked into the page. The "TV_Shows" and "FilteredTV" tabs get a single Title column and the
    ''' TV handlers. Every other tab gets a title column, a count column, the profile context menu
    ''' and the profile handlers.
    ''' </summary>
    Private Sub LoadColTab(ByVal tabName As String)

        If Not tabColList.TabPages.ContainsKey(tabName) Then
            tabColList.TabPages.Add(tabName, GetString(tabName))
        End If

        Dim lTabPage As TabPage = tabColList.TabPages.Item(tabName)
        ' Build new listview content control 
        Dim lListView As New ListView
        lListView.Parent = lTabPage
        lListView.Dock = DockStyle.Fill
        lListView.View = View.Details
        lListView.GridLines = True
        lListView.Columns.Add(GetString("Title"))
        If tabName <> "TV_Shows" And tabName <> "FilteredTV" Then
            lListView.Columns.Add(GetString("#"))
            ' Column widths are fractions of the list's current width: at 500 px the columns get
            ' 350 and 100, and the rest is left free. ColList_SizeChanged applies the same 0.7 and
            ' 0.2 ratios again on every resize.
            lListView.Columns(0).Width = 0.7 * lListView.Width
            lListView.Columns(1).Width = 0.2 * lListView.Width
        Else
            lListView.Columns(0).Width = 0.9 * lListView.Width
            lListView.HeaderStyle = ColumnHeaderStyle.Nonclickable
        End If
        lListView.HideSelection = False
        lListView.FullRowSelect = True
        lListView.ShowItemToolTips = True
        ' ColList_Sort casts ListViewItemSorter back to ListViewColumnSorter, so every list built
        ' here must carry one.
        lListView.ListViewItemSorter = New ListViewColumnSorter
        lListView.Font = New Font(strFontName, decFontSize)
        lListView.MultiSelect = False

        If tabName <> "TV_Shows" And tabName <> "FilteredTV" Then
            lListView.ContextMenuStrip = contextListProfile
            ' Show images in list only if activated
            If bShowMediaTypeIcon = True Then
                ' ColList_MouseDown reads the size of this image list to locate the twisty icon,
                ' and it ignores clicks when no image list is set. Without the icons, boxsets
                ' cannot be expanded or collapsed by mouse.
                lListView.SmallImageList = imagesListCollection
            End If
            AddHandler lListView.SizeChanged, AddressOf ColList_SizeChanged
            AddHandler lListView.ColumnClick, AddressOf ColList_ColumnClick
            AddHandler lListView.ItemSelectionChanged, AddressOf ProfileSelected
            AddHandler lListView.Click, AddressOf ProfileClicked
            AddHandler lListView.PreviewKeyDown, AddressOf ColList_PreviewKeyDown
            AddHandler lListView.KeyUp, AddressOf ColList_KeyUp
            AddHandler lListView.DoubleClick, AddressOf EditProfile
            AddHandler lListView.MouseDown, AddressOf ColList_MouseDown
        Else
            ' Only TV_Shows gets a context menu. FilteredTV uses the same resize, selection and
            ' double-click handlers but has no menu.
            If tabName = "TV_Shows" Then
                lListView.ContextMenuStrip = contextListTVShows
            End If
            AddHandler lListView.SizeChanged, AddressOf ColListTV_SizeChanged
            AddHandler lListView.ItemSelectionChanged, AddressOf TVShowSelected
            AddHandler lListView.DoubleClick, AddressOf EditTVShow
        End If

        ' Both kinds of list take focus on hover through the same handler.
        AddHandler lListView.MouseEnter, AddressOf ColList_MouseEnter

    End Sub

    Private Sub ColList_SizeChanged(ByVal sender As ListView, ByVal e As System.EventArgs)

        ' Only attached to the two-column profile lists, so Columns(1) exists here.
        sender.Columns(0).Width = 0.7 * sender.Width
        sender.Columns(1).Width = 0.2 * sender.Width

    End Sub
    Private Sub ColListTV_SizeChanged(ByVal sender As ListView, ByVal e As System.EventArgs)

        sender.Columns(0).Width = 0.9 * sender.Width

    End Sub

    Private Sub ColList_MouseDown(ByVal sender As ListView, ByVal e As MouseEventArgs)

        ' Only a left click on an item's icon counts. The icon sits at image width × indent, moved
        ' one slot right when checkboxes take the first slot. With 16 px images and IndentCount 1,
        ' a click with X between 16 and 32 hits it.
        If e.Button <> System.Windows.Forms.MouseButtons.Left Then Return
        If sender.SmallImageList Is Nothing Then Return

        Dim lItem As ListViewItem = sender.GetItemAt(e.Location.X, e.Location.Y)
        If lItem Is Nothing Then Return

        Dim lIndent As Integer = lItem.IndentCount
        If lItem.ListView.CheckBoxes Then lIndent += 1

        'Click to bullit?
        If e.Location.X > sender.SmallImageList.ImageSize.Width * lIndent _
        And e.Location.X < sender.SmallImageList.ImageSize.Width * (lIndent + 1) Then

            Dim iRunner As Integer
            ' To collapse, every row after this one with a larger IndentCount is removed, down to
            ' the first row at the same or a lower level. Grandchildren go too, because their
            ' indent is larger still. iRunner stays fixed because each removal moves the next row
            ' into that index.
            If lItem.ImageKey = "twisty_open" Then

                iRunner = lItem.Index + 1
                Dim lContinue As Boolean = True
                ' Clicking the twisty of the last row would make Items(iRunner) out of range, so
                ' the loop is skipped.
                If Not iRunner < sender.Items.Count Then lContinue = False

                While lContinue AndAlso sender.Items(iRunner).IndentCount > lItem.IndentCount
                    sender.Items.RemoveAt(iRunner)
                    ' Stops once iRunner reaches Count, meaning the removed rows ran to the end of
                    ' the list.
                    If iRunner + 1 > sender.Items.Count Then lContinue = False
                End While

                lItem.ImageKey = "twisty_closed"

            ElseIf lItem.ImageKey = "twisty_closed" Then
                AddChildProfilesToList(lItem)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Inserts one row for each direct child in the Tag profile's BoxsetChilds, one indent level
    ''' deeper and in the parent's group. The parent's SubItems(2) text is passed on to each child,
    ''' then the parent is marked open. The item needs a clsCCVProfile Tag and at least three
    ''' subitems.
    ''' </summary>
    Private Sub AddChildProfilesToList(ByRef lItem As ListViewItem)

        For Each CCVProfileChild As clsCCVProfile In lItem.Tag.BoxsetChilds
            InitProfileListItem(lItem.ListView, CCVProfileChild, lItem.SubItems(2).Text, lItem.IndentCount + 1, lItem.Group)
        Next

        ' The filler row has the same two extra subitems as a profile row. It is added to the
        ' group and removed again at once, so the rows of the list are unchanged by this step.
        Dim lFillerItem As New ListViewItem
        lFillerItem.Group = lItem.Group
        lFillerItem.SubItems.Add("")
        lFillerItem.SubItems.Add("")
        lItem.ListView.Items.Add(lFillerItem)
        lItem.ListView.Items.RemoveAt(lFillerItem.Index)
        lItem.ImageKey = "twisty_open"

    End Sub

    ''' <summary>
    ''' The Title sort nests boxsets, and every other sort flattens them. Groups are shown only when
    ''' nesting is possible. With mnuNestBoxset checked, a first pass removes every row whose
    ''' profile has a non-empty Parent. A second pass adds the children back, nested or flat. With
    ''' it unchecked, only the media type icons are refreshed.
    ''' </summary>
    Private Sub ReboxsetListForSort(ByRef lView As ListView, ByVal BoxsetNestingPossible As Boolean)

        lView.ShowGroups = BoxsetNestingPossible
        GroupListItems(lView, 2)

        lView.BeginUpdate()

        If mnuNestBoxset.Checked Then

            ' Remove child entries from list
            progressStatusBar.Value = 0
            ' The progress maximum starts at the row count and is doubled when the second pass
            ' also steps the bar. Each removed child lowers it by one, since the second pass never
            ' visits that row. Example: 10 rows, 3 of them children, auto-expand on gives 20, then
            ' 17; 10 steps in the first pass plus 7 in the second fill it exactly.
            If lView.Items.Count > 0 Then progressStatusBar.Maximum = lView.Items.Count
            If bAutoExpandBoxsets Or (Not BoxsetNestingPossible) Then progressStatusBar.Maximum *= 2

            ' Iterating over an array snapshot keeps the enumeration valid while rows are removed
            ' from lView.Items.
            For Each lItem As ListViewItem In lView.Items.Cast(Of ListViewItem).ToArray
                Dim lCCVProfile As clsCCVProfile = lItem.Tag
                If lCCVProfile.Parent <> "" Then
                    lView.Items.Remove(lItem)
                    progressStatusBar.Maximum -= 1
                End If
                progressStatusBar.Increment(1)
            Next

            ' A fresh snapshot is taken after the removals. Children inserted by
            ' AddChildProfilesToList during this loop are not in it, so they are not processed
            ' again.
            For Each lItem As ListViewItem In lView.Items.Cast(Of ListViewItem).ToArray
                Dim lCCVProfile As clsCCVProfile = lItem.Tag
                ShowMediaTypeIcon(lItem)
                If BoxsetNestingPossible Then
                    ' Show boxset childs
                    If lCCVProfile.BoxsetChilds.Count > 0 Then
                        If bAutoExpandBoxsets Then
                            AddChildProfilesToList(lItem)
                        Else
                            lItem.ImageKey = "twisty_closed"
                        End If
                    End If
                Else
                    ' In flat mode every descendant of the profile, at any depth, is added as its
                    ' own top-level row.
                    InitChildProfileListItem(lView, lCCVProfile, False)
                End If
                If bAutoExpandBoxsets Or (Not BoxsetNestingPossible) Then progressStatusBar.Increment(1)
            Next
            progressStatusBar.Value = 0

        Else
            For Each lItem As ListViewItem In lView.Items
                Dim lCCVProfile As clsCCVProfile = lItem.Tag
                ShowMediaTypeIcon(lItem)
            Next
        End If

        lView.EndUpdate()

    End Sub

    ''' <summary>
    ''' Adds the descendants depth-first: each child is followed at once by its own children. All of
    ''' them go through the three-argument InitProfileListItem overload with False.
    ''' </summary>
    Private Sub InitChildProfileListItem(ByRef lView As ListView, ByRef CCVProfile As clsCCVProfile, ByVal NestingAllowed As Boolean)

        For Each CCVProfileChild As clsCCVProfile In CCVProfile.BoxsetChilds
            InitProfileListItem(lView, CCVProfileChild, False)
            InitChildProfileListItem(lView, CCVProfileChild, False)
        Next

    End Sub

    Private Sub ColList_ColumnClick(ByVal sender As ListView, ByVal e As System.Windows.Forms.ColumnClickEventArgs)

        ' A header click forces no order, so the default direction of each column applies.
        ColList_Sort(sender, e.Column)

    End Sub
    Private Sub ColList_Sort(ByVal lView As ListView, ByVal Column As Integer)

        ' Each shorter overload fills in the next default: SortOrder.None, then HardForce False.
        ColList_Sort(lView, Column, SortOrder.None)

    End Sub

    Private Sub ColList_Sort(ByVal lView As ListView, ByVal Column As Integer, ByVal ForcedSortOrder As SortOrder)

        ColList_Sort(lView, Column, ForcedSortOrder, False)

    End Sub

    Private Sub ColList_Sort(ByVal lView As ListView, ByVal Column As Integer, ByVal ForcedSortOrder As SortOrder, ByVal HardForce As Boolean)

        ' A click on the Title header (column 0) sorts by column index 2 instead.
        If Column = 0 Then Column = 2
        Dim lListViewSorter As ListViewColumnSorter = lView.ListViewItemSorter
        ' A forced order that already matches the sorter's column and order returns at once, with
        ' no re-sort and no database write, unless HardForce is set. Example: forced Ascending
        ' while the sorter is already on column 2 Ascending leaves the list as is.
        If ForcedSortOrder <> SortOrder.None AndAlso (Not HardForce And (lListViewSorter.SortColumn = Column And lListViewSorter.Order = ForcedSortOrder)) Then Return

        lView.BeginUpdate()

        If Column = 2 Then
            If ForcedSortOrder = SortOrder.None Then
                mTools.ListViewColumnSort(lView, Column, SortOrder.Ascending)
            Else
                mTools.ListViewColumnSort(lView, Column, ForcedSortOrder, True)
            End If

            ' The order is read from the sorter after sorting, so a forced order decides the
            ' nesting too. Only ascending title order keeps boxset children nested under their
            ' parents.
            If lListViewSorter.Order = SortOrder.Ascending Then
                ' ascending order selected
                ReboxsetListForSort(lView, True)
            Else
                ' Any other sortorder selected
                ReboxsetListForSort(lView, False)
            End If
        ElseIf Column = 1 Then
            ' Switching to the count column from another column flattens the boxsets first. The
            ' count column sorts descending by default.
            If lListViewSorter.SortColumn <> Column Then ReboxsetListForSort(lView, False)
            If ForcedSortOrder = SortOrder.None Then
                mTools.ListViewColumnSort(lView, Column, SortOrder.Descending)
            Else
                mTools.ListViewColumnSort(lView, Column, ForcedSortOrder, True)
            End If
        End If

        ' Save current sortorder column and sortorder to db
        mDB.WriteDbInfo("ProfilesSortColumn_" & lView.Parent.Name, lListViewSorter.SortColumn, "")
        ' The keys end in the parent tab page's name, so each collection tab stores its own sort
        ' column and order.
        mDB.WriteDbInfo("ProfilesSortOrder_" & lView.Parent.Name, lListViewSorter.Order, "")

        lView.EndUpdate()

    End Sub

    Private Sub ColList_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Check if this form is active
        If Form.ActiveForm Is Me Then
            ' Focus follows the mouse only while this form is the active form. When another window
            ' is active, hovering leaves focus alone.
            sender.Focus()
        End If

    End Sub

    Private Sub ProfileSelected(ByVal sender As ListView, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs)

        If sender.FocusedItem Is Nothing Then Return
        ' The event fires on deselection too, but the script hook runs only on selection. It gets
        ' the ID of the focused item's profile.
        If e.IsSelected = True Then
            mScriptControl.Run("OnProfileSelected", sender.FocusedItem.Tag.ProfileID)
        End If

    End Sub

    Private Sub ProfileClicked(ByVal sender As ListView, ByVal e As System.EventArgs)

        ' Also called from ColList_KeyUp for keys other than Space and Enter, so keyboard moves
        ' load the profile as clicks do.
        If sender.FocusedItem Is Nothing Then Return

        listAppearances.Items.Clear()
        mScriptControl.Run("OnProfileClicked", sender.FocusedItem.Tag.ProfileID)

        Dim CCVProfile As clsCCVProfile
        CCVProfile = sender.FocusedItem.Tag
        LoadProfile(CCVProfile)

        listAppearances.Columns.Clear()
        listAppearances.Items.Clear()
        ' Rebuilds listAppearances as a single column at 98% of its client width. It lists the
        ' clicked profile's direct boxset children, each tagged with its profile.
        listAppearances.Columns.Add(GetString("Boxset Childs"), CInt(0.98 * listAppearances.ClientSize.Width))
        For Each CCVProfileChild As clsCCVProfile In CCVProfile.BoxsetChilds
            Dim litem As ListViewItem = listAppearances.Items.Add(GetTitle(CCVProfileChild))
            litem.Tag = CCVProfileChild
        Next

    End Sub

    Private Sub TVShowSelected(ByVal sender As ListView, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs)

        If sender.FocusedItem Is Nothing Then Return
        ' Unlike profile selection, TV show selection runs no script hook.
        If e.IsSelected = True Then
            listAppearances.Items.Clear()
            LoadTVShow(sender.FocusedItem.Tag)
        End If

    End Sub

    Private Sub EpisodeSelected(ByVal sender As ListView, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles listEpisodes.ItemSelectionChanged

        If sender.FocusedItem Is Nothing Then Return
        If e.IsSelected = True Then

            Dim CCVEpisode As clsCCVEpisode
            CCVEpisode = sender.FocusedItem.Tag
            LoadEpisode(CCVEpisode)

            Dim lProfile As clsCCVProfile

            listAppearances.Columns.Clear()
            listAppearances.Items.Clear()
            listAppearances.Columns.Add(GetString("Included in profile"), CInt(0.98 * listAppearances.ClientSize.Width))
            ' Lists every profile that contains the episode. An ID missing from mDB.GetProfiles
            ' still gets a row, built from a new clsCCVProfile made from that ID.
            For Each lProfileID As String In CCVEpisode.Parents
                lProfile = mDB.GetProfiles.ItemByID(lProfileID)
                If lProfile Is Nothing Then lProfile = New clsCCVProfile(lProfileID)
                Dim litem As ListViewItem = listAppearances.Items.Add(GetTitle(lProfile))
                litem.Tag = lProfile
            Next

        End If

    End Sub

    Private Sub ColList_PreviewKeyDown(ByVal sender As ListView, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)

        If e.KeyCode = Keys.Space Then
            Dim dtNow As Date = Now
            ' Space switches checkboxes on only when more than one second, by DateDiff's count,
            ' has passed since the last key of any kind. iLastKeyPress is updated on every key, so
            ' quick or auto-repeated presses never switch them on.
            If DateDiff(DateInterval.Second, iLastKeyPress, dtNow) > 1 Then
                If Not sender.CheckBoxes Then
                    sender.CheckBoxes = True
                End If
            End If
        End If
        iLastKeyPress = Now

    End Sub

    Private Sub ColList_KeyUp(ByVal sender As ListView, ByVal e As System.Windows.Forms.KeyEventArgs)

        If sender.FocusedItem Is Nothing Then Return

        If e.KeyCode = Keys.Space Then
            ' On the last row Space does nothing. Otherwise it moves focus and selection one row
            ' down and scrolls that row into view.
            If sender.FocusedItem.Index + 1 < sender.Items.Count Then
                sender.FocusedItem.Selected = False
                sender.FocusedItem = sender.Items(sender.FocusedItem.Index + 1)
                sender.FocusedItem.Selected = True
                ' Checkboxes stay visible only while at least one item is checked, which undoes
                ' the switch made in ColList_PreviewKeyDown once nothing is checked.
                If sender.CheckedItems.Count > 0 Then
                    sender.CheckBoxes = True
                Else
                    sender.CheckBoxes = False
                End If

                sender.FocusedItem.EnsureVisible()
            End If
        ElseIf e.KeyCode <> Keys.Enter Then
            ProfileClicked(sender, e)
        End If

    End Sub
#End Region

#Region "Menus"

    ''' <summary>
    ''' Dispose follows Close, so the form is released right after the close.
    ''' </summary>
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub mnuOpenDatabase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpenDatabase.Click

        Dim objFileBrowser As OpenFileDialog
        objFileBrowser = New OpenFileDialog

        objFileBrowser.DefaultExt = "mdb"
        objFileBrowser.Title = GetString("Open Viewer Database")
        ' The dialog opens in the current database's folder when that file exists, and in
        ' DocFolder otherwise.
        If IO.File.Exists(mDB.DatabasePath) Then
            objFileBrowser.InitialDirectory = System.IO.Path.GetDirectoryName(mDB.DatabasePath)
        Else
            objFileBrowser.InitialDirectory = DocFolder
        End If
        objFileBrowser.Filter = GetString("Viewer Database") & "|*.mdb;*.db3|" & _
                                GetString("MS Access database") & "|*.mdb|" & _
                                GetString("SQL Lite database") & "|*.db3"

        If objFileBrowser.ShowDialog = System.Windows.Forms.DialogResult.OK Then

            ' The current database is closed before opening the chosen one. If the open fails, the
            ' method returns before the jump list, the reload and LastDatabasePath are touched, so
            ' the stored path still names the previous file.
            CloseDatabase()

            lblDatabaseName.Text = IO.Path.GetFileName(objFileBrowser.FileName)
            IsViewerDatabase = True

            lblDatabaseName.Text = IO.Path.GetFileName(objFileBrowser.FileName)
            mDB.Open(objFileBrowser.FileName)
            If Not mDB.IsDBOpen Then Exit Sub
            AddToJumpList(objFileBrowser.FileName)

            mDB.ReloadDatabase()

            My.Settings.LastDatabasePath = objFileBrowser.FileName
        End If

    End Sub

    ''' <summary>
    ''' Resets iHeadshotCounter and keeps the credit name and birth year in mCurrentHeadShotCredit.
    ''' The headshot file comes from mDB.GetHeadshotFilePath and is shown only when it exists.
    ''' Otherwise, or if setting the location throws, the picture is cleared.
    ''' </summary>
    Private Sub ShowHeadshot(ByVal CreditName As String, ByVal BirthYear As Integer)

        ShowPersonInfo(True)

        ' Get headshot
        iHeadshotCounter = 0
        mCurrentHeadShotCredit(0) = CreditName
        mCurrentHeadShotCredit(1) = BirthYear

        Dim HeadshotPath As String = mDB.GetHeadshotFilePath(CreditName, BirthYear)
        If IO.File.Exists(HeadshotPath) Then
            ' Display Headshot
            Try
                picHeadshot.ImageLocation = HeadshotPath
            Catch ex As Exception
                picHeadshot.ImageLocation = ""
            End Try
        Else
            picHeadshot.ImageLocation = ""
        End If
        picHeadshot.Refresh()

    End Sub

    Private Sub mnuNewDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewDatabase.Click
        CreateNewDatabase()
    End Sub

    ''' <summary>
    ''' Works like opening a database, with a few differences. The dialog asks before overwriting an
    ''' existing file. mDB.CreateDatabase replaces mDB.Open. LoadDatabase replaces ReloadDatabase.
    ''' LastDatabasePath is saved before the jump list entry.
    ''' </summary>
    Private Sub CreateNewDatabase()

        Dim objFileBrowser As SaveFileDialog
        objFileBrowser = New SaveFileDialog
        objFileBrowser.DefaultExt = "mdb"
        objFileBrowser.OverwritePrompt = True
        objFileBrowser.InitialDirectory = DocFolder
        objFileBrowser.Title = GetString("Create new database")
        objFileBrowser.Filter = GetString("MS Access database") & "|*.mdb|" & _
                                GetString("SQL Lite database") & "|*.db3"

        If objFileBrowser.ShowDialog = System.Windows.Forms.DialogResult.OK Then

            CloseDatabase()

            lblDatabaseName.Text = IO.Path.GetFileName(objFileBrowser.FileName)
            IsViewerDatabase = True
            mDB.CreateDatabase(objFileBrowser.FileName)
            If Not mDB.IsDBOpen Then Exit Sub
            My.Settings.LastDatabasePath = objFileBrowser.FileName
            AddToJumpList(objFileBrowser.FileName)
            LoadDatabase()

        End If


    End Sub

    Private Sub listCast_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles listCast.DoubleClick

        If listCast.FocusedItem Is Nothing Then Exit Sub

        ' Passes the focused row's Tag straight to AddAlias.
        AddAlias(listCast.FocusedItem.Tag)

    End Sub

    Private Sub listCast_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles listCast.MouseUp

        Dim focusedItem As ListViewItem = listCast.FocusedItem
        If focusedItem Is Nothing Then Exit Sub

        ' A cast row's Tag is either a clsCCVCredit or a string naming a dubbing artist. Credit
        ' rows with empty text, or with a role starting with "[Div", do nothing. Only a left click
        ' shows the person's headshot, appearances, info and awards.
        If TypeOf (listCast.FocusedItem.Tag) Is clsCCVCredit Then

            ' Show headshot and awards of selected person and display profiles of the credited person
            If focusedItem.Text = "" Then Exit Sub
            Dim CreditInfo As clsCCVCredit = listCast.FocusedItem.Tag
            If CreditInfo.Role.StartsWith("[Div") Then Exit Sub

            If e.Button = Windows.Forms.MouseButtons.Left Then

                ShowHeadshot(CreditInfo.FullName, CreditInfo.BirthYear)

                Dim lBirthYear As Integer = 0
                ' The birth year narrows the awards search only when bIncludeBYinAwardsSearch is
                ' set. Otherwise 0 is passed.
                If bIncludeBYinAwardsSearch Then lBirthYear = CreditInfo.BirthYear
                Dim Awards As clsCCVAwards = mDB.FindAwardsForPerson(CreditInfo.FullName, lBirthYear)

                GetAppearances(CreditInfo.FullName, CreditInfo.BirthYear.ToString, listAppearances)

                ' Show info for selected person in info panel
                ShowPersonInfoValues(CreditInfo, Awards)

                mTools.DisplayAwards(Awards, clsCCVTools.AwardMode.Person, treeAwards)
                ' The ampersand is doubled so the label shows a literal & instead of an underlined
                ' mnemonic.
                labelAwards.Text = GetString("Awards for '{0}'", CreditInfo.CommonName.Replace("&", "&&"))

            End If

        ElseIf focusedItem.Tag <> "" Then
            ' Show dubbing artist
            ShowHeadshot(focusedItem.Tag, "0")
            lblPersonInfo.Text = ""
            GetAppearances(focusedItem.Tag, "DubbingArtist", listAppearances)

        End If

    End Sub

    Private Sub listCrew_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles listCrew.DoubleClick

        If listCrew.FocusedItem Is Nothing Then Exit Sub

        AddAlias(listCrew.FocusedItem.Tag)

    End Sub

    Private Sub listCrew_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles listCrew.MouseEnter

        ' Check if this form is active
        If Form.ActiveForm Is Me Then
            listCrew.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Every crew row's Tag is cast to clsCCVCredit. Unlike the cast list, the headshot appears for
    ''' any mouse button, while appearances, info and awards update only on a left click.
    ''' </summary>
    Private Sub listCrew_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles listCrew.MouseUp

        Dim focusedItem As ListViewItem = listCrew.FocusedItem
        If focusedItem Is Nothing Then Exit Sub
        If focusedItem.Text = "" Then Exit Sub
        Dim CreditInfo As clsCCVCredit = CType(listCrew.FocusedItem.Tag, clsCCVCredit)
        If CreditInfo.Role.StartsWith("[Div") Then Exit Sub

        ShowHeadshot(CreditInfo.FullName, CreditInfo.BirthYear)

        If e.Button = Windows.Forms.MouseButtons.Left Then

            GetAppearances(CreditInfo.FullName, CreditInfo.BirthYear.ToString, listAppearances)

            ' Show info for selected person in info panel
            Dim lBirthYear As Integer = 0
            If bIncludeBYinAwardsSearch Then lBirthYear = CreditInfo.BirthYear
            Dim Awards As clsCCVAwards = mDB.FindAwardsForPerson(CreditInfo.FullName, lBirthYear)
            ShowPersonInfoValues(CreditInfo, Awards)

            mTools.DisplayAwards(Awards, clsCCVTools.AwardMode.Person, treeAwards)
            labelAwards.Text = GetString("Awards for '{0}'", CreditInfo.CommonName.Replace("&", "&&"))

        End If

    End Sub

    Private Sub treeAwards_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles treeAwards.MouseEnter

        ' Check if this form is active
        If Form.ActiveForm Is Me Then
            treeAwards.Focus()
        End If

    End Sub

    Private Sub treeAwards_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles treeAwards.NodeMouseClick

        If e.Node.Tag Is Nothing Then Exit Sub
        ' The node Tag is a "|" separated string whose first field picks the kind of query. Nodes
        ' with no Tag or an empty Tag do nothing.
        Dim lString As String = e.Node.Tag.ToString
        If lString = "" Then Exit Sub

        Dim lText As String = e.Node.Text
        Dim lNeedleArray() As String = lString.Split("|"c)
        Dim lReturnString As String = e.Node.Name
        Select Case lNeedleArray(0)
            Case "Nominee"
                Dim lNomineeName As String = lText
                ' Keeps the text before the first "(", so "Abc (x)" gives "Abc".
                If lNomineeName.Contains("(") Then lNomineeName = lNomineeName.Substring(0, lNomineeName.IndexOf("(")).TrimEnd
                ' The nominee's text before "(" is searched with birth year 0, so every person of
                ' that name matches.
                mTools.DisplayAwards(mDB.FindAwardsForPerson(lNomineeName, 0), clsCCVTools.AwardMode.Person, treeAwards)

            Case "Movie"

                ' The second Tag field is parsed as an integer and passed with the node text to
                ' GetMovieAwards.
                mTools.DisplayAwards(mDB.GetMovieAwards(lText, Integer.Parse(lNeedleArray(1))), clsCCVTools.AwardMode.Movie, treeAwards)

            Case "Category"

                ' Tag "Category|A|1999|B" redraws the tree from FindAwardsByYear("A", 1999). It
                ' then selects and scrolls to the first top-level node whose text is "B"; child
                ' nodes are not searched.
                mTools.DisplayAwards(mDB.FindAwardsByYear(lNeedleArray(1), Integer.Parse(lNeedleArray(2))), clsCCVTools.AwardMode.Year, treeAwards)

                For Each lnode As TreeNode In treeAwards.Nodes
                    If lnode.Text = lNeedleArray(3) Then
                        treeAwards.SelectedNode = lnode
                        lnode.EnsureVisible()
                        Exit For
                    End If
                Next

        End Select

    End Sub

#End Region

End Class
