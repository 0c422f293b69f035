' Implements the main window's start-up sequence and several context-menu and menu handlers that
' work on the focused item of the collection lists, the episode list and the credit lists. On
' first show, the window restores saved column widths and splitter positions, builds the two lock
' menus, fills the skin list and then opens the last database or asks the user to create one. Lock
' menu entries carry their lock name in Tag, and that same string is added to or removed from the
' Locks of the last selected profile or episode before the object is saved back through
' Globals.mDB. The remaining handlers flag rows with checkboxes, pick a random row, copy season
' credits or episode lists to the clipboard, remove a TV series, apply the configured font and
' launch a headshot editor.
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.ComponentModel
Imports System.Threading
Imports System.Web
Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports Microsoft.WindowsAPICodePack.Taskbar

Imports FastColoredTextBoxNS
Imports CCViewerDb
Imports CCViewerUI

Partial Public Class frmMain
  Inherits System.Windows.Forms.Form

  Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
    ' Polls every 100 ms until initialization clears mFormInitializing, so none of the steps below
    ' touch controls that are not yet set up.
    While mFormInitializing
      Threading.Thread.Sleep(100)
    End While

    ' The splash stays up while the database loads and is closed before any dialog or message box
    ' appears, so it never hides them.
    Dim Splash As New frmSplash
    Splash.Show(Me)
    Splash.Refresh()
    Application.DoEvents()

    Me.ClearAllControls()

    Me.FillLocksMenu(Me.cmnuLocksProfile)
    Me.FillLocksMenu(Me.cmnuLocksEpisode)

    Me.Refresh()
    ' The Win32 LockWindowUpdate call stops this window from repainting while many layout values
    ' change; the call with 0 further down turns drawing back on.
    LockWindowUpdate(Me.Handle.ToInt32)


    ' One shared list of five colours, ordered from red to dark green, goes to all four review
    ' rating controls.
    Dim Colors As New List(Of Color)()
    Colors.Add(Color.Red)
    Colors.Add(Color.Orange)
    Colors.Add(Color.GreenYellow)
    Colors.Add(Color.Green)
    Colors.Add(Color.DarkGreen)
    Me.revFilm.ColorList = Colors
    Me.revVideo.ColorList = Colors
    Me.revAudio.ColorList = Colors
    Me.revExtras.ColorList = Colors

    ' Each saved value is applied only when it is above zero, so a missing or unset setting keeps
    ' the designer default. If any assignment throws, the empty Catch skips every later setting in
    ' this block.
    Try
      If My.Settings.castNameWidth > 0 Then
        Me.clnCastName.Width = My.Settings.castNameWidth
      End If

      If My.Settings.crewNameWidth > 0 Then
        Me.clnCrewName.Width = My.Settings.crewNameWidth
      End If

      If My.Settings.listepisodesNrWidth > 0 Then
        Me.clnEpisodeNumber.Width = My.Settings.listepisodesNrWidth
      End If


      If My.Settings.splitMain > 0 Then
        Me.splitMain.SplitterDistance = My.Settings.splitMain
      End If

      If My.Settings.splitProfile > 0 Then
        Me.splitProfile.SplitterDistance = My.Settings.splitProfile
      End If

      If My.Settings.splitGeneralCredits > 0 Then
        Me.splitGeneralCredits.SplitterDistance = My.Settings.splitGeneralCredits
      End If

      If My.Settings.splitCreditsMain > 0 Then
        Me.splitCreditsMain.SplitterDistance = My.Settings.splitCreditsMain
      End If

      If My.Settings.splitAwards > 0 Then
        Me.splitAwards.SplitterDistance = My.Settings.splitAwards
      End If

      If My.Settings.splitCreditsLists > 0 Then
        Me.splitCreditsLists.SplitterDistance = My.Settings.splitCreditsLists
      End If

      If My.Settings.splitPersonal > 0 Then
        ' Unlike the fixed distances above, this splitter is rescaled by the ratio of the current
        ' width to the width saved with it. Example: saved distance 300 at width 900, now width
        ' 1200, gives CInt(300 * 1200 / 900) = 400.
        Me.splitPersonal.SplitterDistance = CInt(My.Settings.splitPersonal * Me.splitPersonal.Width / My.Settings.splitPersonalWidth)
      End If

      If My.Settings.splitDiscs > 0 Then
        Me.splitDiscs.SplitterDistance = CInt(My.Settings.splitDiscs * Me.splitDiscs.Width / My.Settings.splitDiscsWidth)
      End If
    Catch ex As Exception
    End Try

    For Each Skin As String In Globals.GetSkinList
      Me.listSkins.Items.Add(Skin)
    Next
    Me.UpdateViewSkins()

    LockWindowUpdate(0)
    Me.Refresh()

    ' An empty DatabasePath means no recent database. CreateNewDatabase runs first, and the path
    ' is checked again so the hint appears only if the user did not create one.
    If Globals.mDB.DatabasePath = "" Then
      Splash.Close()
      Me.CreateNewDatabase()

      If Globals.mDB.DatabasePath = "" Then
        MsgBox("Open an existing database (File->Open database...) or create a new database (File->Create database...)!", MsgBoxStyle.Information, "No database selected")
      End If
    Else  'load recent database
      LoadDatabase()
      Splash.Close()
    End If
    Splash.Dispose()
  End Sub

  Private Sub listInfoNames_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles listInfoNames.ItemSelectionChanged
    ' Acts only on selection, not on deselection, so the value box keeps the last shown text when
    ' the selection is cleared.
    If e.IsSelected Then
      Dim Info As CCViewerDb.clsCCVInfo = e.Item.Tag
      Me.textInfoValue.Text = Info.Value
    End If
  End Sub

  ''' <summary>
  ''' Sets each check mark from the focused episode's Locks, matching on the lock name that
  ''' AddLockMenuItem stored in Tag. With no focused episode the marks keep their previous state.
  ''' </summary>
  Private Sub cmnuLocksEpisode_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuLocksEpisode.DropDownOpening
    If Me.listEpisodes.FocusedItem Is Nothing Then Exit Sub
    Dim Episode As CCViewerDb.clsCCVEpisode = Me.listEpisodes.FocusedItem.Tag
    For Each Item As ToolStripMenuItem In Me.cmnuLocksEpisode.DropDownItems
      Dim Tag As String = Item.Tag
      Item.Checked = Episode.Locks.Contains(Tag)
    Next
  End Sub

  Private Sub cmnuLocksProfile_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuLocksProfile.DropDownOpening
    Dim TabPage As TabPage = Me.tabColList.SelectedTab
    ' Expects the first control of every collection tab to be its ListView.
    Dim ListControl As ListView = TabPage.Controls(0)
    If ListControl.FocusedItem Is Nothing Then Exit Sub
    Dim Profile As CCViewerDb.clsCCVProfile = ListControl.FocusedItem.Tag
    For Each Item As ToolStripMenuItem In Me.cmnuLocksProfile.DropDownItems
      Dim Tag As String = Item.Tag
      Item.Checked = Profile.Locks.Contains(Tag)
    Next
  End Sub

  ''' <summary>
  ''' Shared Click handler for every entry that AddLockMenuItem creates. It works on
  ''' mLastSelectedProfileOrEpisode rather than the focused row, and it reaches Locks through late
  ''' binding because the target is typed as Object.
  ''' </summary>
  Private Sub LockItem_Clicked(ByVal sender As ToolStripMenuItem, ByVal e As System.EventArgs)
    Dim Profileorepisode As Object = Me.mLastSelectedProfileOrEpisode

    If Profileorepisode Is Nothing Then
      Exit Sub
    End If

    Dim LockName As String = sender.Tag

    ' The entries are created without automatic check-on-click, so the mark is flipped here, and
    ' its new state decides whether the lock is added or removed.
    sender.Checked = Not sender.Checked

    Dim Locks As CCViewerDb.clsCCVLocks = Profileorepisode.Locks

    If sender.Checked Then
      Locks.Add(LockName)
    Else
      Locks.Remove(LockName)
    End If

    ' The whole profile or episode is written back after every single toggle.
    Globals.mDB.SaveToDB(Profileorepisode)
  End Sub

  ''' <summary>
  ''' Rebuilds a lock menu from scratch. Clearing first means a repeat call does not duplicate
  ''' entries. Entries are ordered by display text. The menu name alone decides the episode variant:
  ''' 21 entries are shared, 3 are episode-only and 22 are profile-only, giving 24 for episodes and
  ''' 43 for profiles.
  ''' </summary>
  Private Sub FillLocksMenu(ByVal LocksMenu As ToolStripMenuItem)
    LocksMenu.DropDownItems.Clear()

    Dim isEpisode As Boolean = False
    If LocksMenu.Name = "cmnuLocksEpisode" Then
      isEpisode = True
    End If

    ' The second argument is the display text and the third is the lock name stored in Locks. They
    ' do not always match; for example "Edition" is stored as "Description" and "Media Types" as
    ' "Medium".
    Me.AddLockMenuItem(LocksMenu, "Entire", "Entire")
    Me.AddLockMenuItem(LocksMenu, "Additional Information", "AdditionalInfo")
    If isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "Air Date", "AirDate")
    End If
    Me.AddLockMenuItem(LocksMenu, "Audio Tracks", "AudioTracks")

    If Not isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "Boxset Information", "BoxSet")
    End If

    If Not isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "Case Type", "CaseType")
    End If

    Me.AddLockMenuItem(LocksMenu, "Cast", "Cast")

    If Not isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "Collection Number", "CollectionNumber")
    End If

    If Not isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "Collection Type", "CollectionType")
    End If

    If Not isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "Country of Origin", "CountryOfOrigin")
    End If

    If Not isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "Cover Images", "Covers")
    End If

    Me.AddLockMenuItem(LocksMenu, "Crew", "Crew")

    If Not isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "Data Source", "DataSource")
    End If

    If Not isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "Discs", "Discs")
    End If

    If Not isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "Easter Eggs", "EasterEggs")
    End If

    If Not isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "Edition", "Description")
    End If

    If isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "Episode Number", "EpisodeNumber")
    End If

    Me.AddLockMenuItem(LocksMenu, "Events", "Events")

    Me.AddLockMenuItem(LocksMenu, "Features", "Features")

    Me.AddLockMenuItem(LocksMenu, "Genres", "Genres")
    Me.AddLockMenuItem(LocksMenu, "IMDb Data", "IMDbData")
    Me.AddLockMenuItem(LocksMenu, "IMDb Link", "IMDbLink")

    If Not isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "Loan Info", "LoanInfo")
    End If
    If Not isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "Locality", "Locality")
    End If

    If Not isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "Media Types", "Medium")
    End If

    Me.AddLockMenuItem(LocksMenu, "Notes", "Notes")

    If Not isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "Original Sort Title", "OriginalSortTitle")
    End If

    Me.AddLockMenuItem(LocksMenu, "Original Title", "OriginalTitle")
    Me.AddLockMenuItem(LocksMenu, "Overview", "Overview")

    If Not isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "Production Year", "ProductionYear")
    End If

    If Not isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "Purchase Information", "PurchaseInfo")
    End If

    Me.AddLockMenuItem(LocksMenu, "Rating", "Rating")

    If Not isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "Regions", "Regions")
    End If

    If Not isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "Release Date", "ReleaseDate")
    End If

    Me.AddLockMenuItem(LocksMenu, "Reviews", "Reviews")
    Me.AddLockMenuItem(LocksMenu, "Running Time", "RunningTime")

    If isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "Season Name", "SeasonName")
    End If

    If Not isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "Sort Title", "SortTitle")
    End If

    If Not isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "SRP Information", "SRPInfo")
    End If

    Me.AddLockMenuItem(LocksMenu, "Studios", "Studios")
    Me.AddLockMenuItem(LocksMenu, "Subtitles", "Subtitles")
    Me.AddLockMenuItem(LocksMenu, "Tags", "Tags")
    Me.AddLockMenuItem(LocksMenu, "Title", "Title")

    If Not isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "UPC", "UPC")
    End If

    Me.AddLockMenuItem(LocksMenu, "Video Formats", "VideoFormats")

    If Not isEpisode Then
      Me.AddLockMenuItem(LocksMenu, "Wishlist Priority", "WishListPriority")
    End If
  End Sub
  ''' <summary>
  ''' Each entry stores its lock name in Tag, which both the DropDownOpening handlers and
  ''' LockItem_Clicked read back.
  ''' </summary>
  Private Sub AddLockMenuItem(ByVal LocksMenu As ToolStripMenuItem, ByVal LockText As String, ByVal LockName As String)
    Dim Item As ToolStripMenuItem = LocksMenu.DropDownItems.Add(LockText)
    Item.Tag = LockName
    AddHandler Item.Click, AddressOf Me.LockItem_Clicked
  End Sub

  ''' <summary>
  ''' Works like LockItem_Clicked with the lock name fixed to "Crew". Because the string is the
  ''' same, this item and the Crew entry in the lock menus change the same lock.
  ''' </summary>
  Private Sub cmnuLockCrew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuLockCrew.Click
    If Me.mLastSelectedProfileOrEpisode Is Nothing Then Exit Sub
    cmnuLockCrew.Checked = Not cmnuLockCrew.Checked

    Dim Profileorepisode As Object = Me.mLastSelectedProfileOrEpisode
    Dim Locks As CCViewerDb.clsCCVLocks = Profileorepisode.Locks

    If cmnuLockCrew.Checked Then
      Locks.Add("Crew")
    Else
      Locks.Remove("Crew")
    End If

    Globals.mDB.SaveToDB(Profileorepisode)
  End Sub

  ''' <summary>
  ''' Same pattern as the crew item, fixed to the "Cast" lock name.
  ''' </summary>
  Private Sub cmnuLockCast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuLockCast.Click
    If Me.mLastSelectedProfileOrEpisode Is Nothing Then Exit Sub
    cmnuLockCast.Checked = Not cmnuLockCast.Checked

    Dim Profileorepisode As Object = Me.mLastSelectedProfileOrEpisode
    Dim Locks As CCViewerDb.clsCCVLocks = Profileorepisode.Locks

    If cmnuLockCast.Checked Then
      Locks.Add("Cast")
    Else
      Locks.Remove("Cast")
    End If

    Globals.mDB.SaveToDB(Profileorepisode)
  End Sub

  ''' <summary>
  ''' Flags or unflags the focused row by showing the list's checkboxes and toggling its check. The
  ''' TV_Shows tab is excluded.
  ''' </summary>
  Private Sub mnuFlagProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFlagProfile.Click
    Dim TabPage As TabPage = Me.tabColList.SelectedTab
    If TabPage.Name = "TV_Shows" Then Exit Sub
    Dim ListControl As ListView = TabPage.Controls(0)

    If ListControl.FocusedItem Is Nothing Then
      Exit Sub
    End If

    ListControl.CheckBoxes = True
    ListControl.FocusedItem.Checked = Not ListControl.FocusedItem.Checked
    ' Checkboxes are hidden again once nothing is flagged. Example: one row flagged, toggling it
    ' off leaves a count of 0, so CheckBoxes becomes False.
    If ListControl.CheckedItems.Count = 0 Then
      ListControl.CheckBoxes = False
    End If
  End Sub

  Private Sub listAppearances_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles listAppearances.DoubleClick
    If Me.listAppearances.FocusedItem Is Nothing Then
      Exit Sub
    End If
    ' The row's Tag holds the collection item itself, which is handed over to be displayed.
    Dim ColItem As Object = Me.listAppearances.FocusedItem.Tag
    Me.DisplayColItemByObject(ColItem)
  End Sub

  Private Sub mnuSelectRandomProfile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSelectRandomProfile.Click
    Dim TabPage As TabPage = Me.tabColList.SelectedTab
    Dim ColListControl As ListView = TabPage.Controls(0)

    If ColListControl.Items.Count = 0 Then Exit Sub
    Dim RND As New Random()
    ' Random.Next(n) returns 0 to n - 1, so every row, including the last, can be chosen.
    Dim RandomNumber As Integer = RND.Next(ColListControl.Items.Count)
    Dim SelectItem As ListViewItem = ColListControl.Items(RandomNumber)
    SelectItem.EnsureVisible()
    SelectItem.Focused = True
    SelectItem.Selected = True
    ' Selecting a profile row only runs the macro hook; it is shown as a click shows it.
    If TabPage.Name <> "TV_Shows" And TabPage.Name <> "FilteredTV" Then Me.ProfileClicked(ColListControl, EventArgs.Empty)

    ' On the TV tab a second random pick is made from listEpisodes as it is filled at this point,
    ' reusing the same Random instance.
    If TabPage.Name = "TV_Shows" AndAlso Me.listEpisodes.Items.Count > 0 Then
      RandomNumber = RND.Next(Me.listEpisodes.Items.Count)
      SelectItem = Me.listEpisodes.Items(RandomNumber)
      SelectItem.EnsureVisible()
      SelectItem.Focused = True
      SelectItem.Selected = True
    End If
  End Sub

  Private Sub mnuUpdateScripts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUpdateScripts.Click
    ' Asks the shared tools object to fetch data of kind "Script", passing the application's
    ' version string.
    Globals.mTools.DownloadCCVData("Script", Globals.VersionString)
  End Sub

  Private Sub cmnuCopyClipboardSeasonCast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuCopyClipboardSeasonCast.Click
    Me.CopyClipboardSeason(True, False)
  End Sub

  ''' <summary>
  ''' Needs a focused episode; the season submenu's DropDownOpening disables both entries without
  ''' one. The season is the ListView group of the focused episode, and its header becomes the
  ''' clipboard heading.
  ''' </summary>
  Private Sub CopyClipboardSeason(ByVal IsCast As Boolean, ByVal PrefixRegulars As Boolean)
    Dim Group As ListViewGroup = Me.listEpisodes.FocusedItem.Group
    Dim AllCredits As New clsCCVCredits(IsCast)

    ' When regulars are prefixed, a first pass collects each regular credit once, keyed by
    ' FullName, across all episodes of the season.
    If PrefixRegulars Then
      For Each EpisodeItem As ListViewItem In Group.Items
        Dim Episode As CCViewerDb.clsCCVEpisode = EpisodeItem.Tag
        Dim Credits As CCViewerDb.clsCCVCredits
        If IsCast Then
          Credits = Episode.Cast
        Else
          Credits = Episode.Crew
        End If

        For Each Credit As CCViewerDb.clsCCVCredit In Credits
          If Credit.IsRegular And Not AllCredits.ContainsName(Credit.FullName) Then
            AllCredits.AddCredit(Credit)
          End If
        Next
      Next
    End If

    For Each EpisodeItem As ListViewItem In Group.Items
      Dim Episode As CCViewerDb.clsCCVEpisode = EpisodeItem.Tag
      ' Each episode starts with a divider credit whose Role is "[DivEpisode]" and whose name is
      ' "number. title". Example: episode 3 titled Pilot gives "3. Pilot".
      Dim Credit As CCViewerDb.clsCCVCredit = AllCredits.Add
      Credit.Role = "[DivEpisode]"
      Credit.FullName = Episode.EpisodeNumber & ". " & Globals.GetTitle(Episode)

      Dim Credits As CCViewerDb.clsCCVCredits
      If IsCast Then
        Credits = Episode.Cast
      Else
        Credits = Episode.Crew
      End If

      For Each EpisodeCredit As CCViewerDb.clsCCVCredit In Credits
        ' Without prefixing, every credit is listed under its episode; with prefixing, regulars
        ' are left out here because they already head the list.
        If PrefixRegulars = False Or EpisodeCredit.IsRegular = False Then
          AllCredits.AddCredit(EpisodeCredit)
        End If
      Next
    Next

    Globals.mTools.CopyCreditsToClipboard(AllCredits, Group.Header)
  End Sub

  ''' <summary>
  ''' Enabling the entries only when an episode is focused protects CopyClipboardSeason, which reads
  ''' FocusedItem without a check.
  ''' </summary>
  Private Sub cmnuCopyClipboardSeason_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuCopyClipboardSeason.DropDownOpening
    If Me.listEpisodes.FocusedItem Is Nothing Then
      Me.cmnuCopyClipboardSeasonCast.Enabled = False
      Me.cmnuCopyClipboardSeasonCrew.Enabled = False
    Else
      Me.cmnuCopyClipboardSeasonCast.Enabled = True
      Me.cmnuCopyClipboardSeasonCrew.Enabled = True
    End If
  End Sub

  Private Sub cmnuCopyClipboardSeasonCrew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuCopyClipboardSeasonCrew.Click
    Me.CopyClipboardSeason(False, False)
  End Sub

  ''' <summary>
  ''' Builds plain text for all seasons: a header line per group, one "number. title" line per
  ''' episode and a blank line after each group.
  ''' </summary>
  Private Sub cmnuCopyClipboardEpisodeList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuCopyClipboardEpisodeList.Click
    Dim Text As String = ""

    For Each Group As ListViewGroup In Me.listEpisodes.Groups
      Text &= Group.Header & vbCrLf

      For Each Item As ListViewItem In Group.Items
        Dim Episode As CCViewerDb.clsCCVEpisode = Item.Tag
        Text &= Episode.EpisodeNumber & ". " & Globals.GetTitle(Episode) & vbCrLf
      Next

      Text &= vbCrLf
    Next

    ' Clipboard.SetText throws when the clipboard cannot be opened or the text is empty, for
    ' example when the list has no groups, and either case shows the error message instead.
    Try
      Clipboard.SetText(Text)
    Catch ex As Exception
      MsgBox(Globals.GetString("Error accessing clipboard!"), MsgBoxStyle.Exclamation)
    End Try
  End Sub

  Private Sub mnuManageHeadshots_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuManageHeadshots.Click
    ' The dialog is modal, and it is disposed as soon as it closes because ShowDialog does not
    ' dispose the form.
    Dim frmManageHeadshots As New frmManageHeadshots
    frmManageHeadshots.ShowDialog(Me)
    frmManageHeadshots.Dispose()
  End Sub

  Private Sub mnuExportProfiler2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportProfiler2.Click
    Me.ExportProfiler(2)
  End Sub

  Private Sub cmnuRemoveTVSeries_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuRemoveTVSeries.Click
    ' Only acts on the TV_Shows tab, where each row's Tag is a clsCCVTVShow.
    If Me.tabColList.SelectedTab.Name <> "TV_Shows" Then Exit Sub

    Dim listTV As ListView = Me.tabColList.SelectedTab.Controls(0)

    If listTV.FocusedItem Is Nothing Then
      Exit Sub
    End If

    Dim TVSeries As CCViewerDb.clsCCVTVShow = listTV.FocusedItem.Tag

    ' Only an explicit Yes continues; No, Cancel and closing the box all abort.
    If MsgBox(Globals.GetString("Delete the TV Series '{0}' and all its episodes?", Globals.GetTitle(TVSeries)), MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then
      Exit Sub
    End If

    ' The series and its episodes are removed from the database by SeriesID, then the row is
    ' removed. Clearing all controls drops any details still shown for the deleted series.
    Globals.mDB.RemoveTVShow(TVSeries.SeriesID)
    listTV.FocusedItem.Remove()

    Me.ClearAllControls()
  End Sub

  Private Sub cmnuGotoParent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuGotoParent.Click
    ' The menu item's Tag is expected to hold the key of the parent item, which is passed on as a
    ' string.
    Me.DisplayColItem(CStr(sender.Tag))
  End Sub

  Private Sub gridEvents_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridEvents.MouseEnter
    ' Focus follows the mouse only while this form is the active form, so hovering does not pull
    ' focus away from other windows or dialogs.
    If Form.ActiveForm Is Me Then Me.gridEvents.Focus()
  End Sub

  Private Sub textInfoValue_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles textInfoValue.MouseEnter
    If Form.ActiveForm Is Me Then Me.textInfoValue.Focus()
  End Sub

  Private Sub listInfoNames_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles listInfoNames.MouseEnter
    If Form.ActiveForm Is Me Then Me.listInfoNames.Focus()
  End Sub

  ''' <summary>
  ''' Builds one plain and one underlined font from the global name and size. Underlined goes to the
  ''' section captions and plain goes to their value labels and the lists.
  ''' </summary>
  Private Sub ChangeFont()
    Dim MyFont As New Font(Globals.strFontName, Convert.ToSingle(Globals.decFontSize))
    Dim MyUnderlineFont As New Font(Globals.strFontName, Convert.ToSingle(Globals.decFontSize), FontStyle.Underline)

    Me.listCast.Font = MyFont
    Me.listCrew.Font = MyFont
    Me.listAppearances.Font = MyFont
    Me.treeAwards.Font = MyFont

    For Each Tab As TabPage In Me.tabColList.TabPages
      ' Tabs without controls are skipped; otherwise the first control is taken to be the tab's
      ' ListView.
      If Tab.Controls.Count <> 0 Then
        Dim ListControl As ListView = Tab.Controls(0)
        ListControl.Font = MyFont
      End If
    Next

    Me.lblPersonInfo.Font = MyFont

    Me.lblGenres.Font = MyUnderlineFont
    Me.lblGenreValues.Font = MyFont

    Me.lblAudioTracks.Font = MyUnderlineFont
    Me.lblAudioTrackValues.Font = MyFont

    Me.lblFeatures.Font = MyUnderlineFont
    Me.lblFeatureValues.Font = MyFont

    Me.lblSubtitles.Font = MyUnderlineFont
    Me.lblSubtitleValues.Font = MyFont

    Me.lblVideoFormats.Font = MyUnderlineFont
    Me.lblVideoFormatValues.Font = MyFont

    Me.labelAwards.Font = MyFont
    Me.lblDatabaseName.Font = MyFont
    Me.lblEastereggs.Font = MyFont
    Me.lblNotes.Font = MyFont
    Me.lblOverview.Font = MyFont
    Me.lblReviewAudio.Font = MyFont
    Me.lblReviewFilm.Font = MyFont
    Me.lblReviewExtras.Font = MyFont
    Me.lblReviewVideo.Font = MyFont

    Me.frameGeneralInfo.Font = MyFont
    Me.frameDiscs.Font = MyFont
    Me.frameHeadshot.Font = MyFont
    Me.frameLinks.Font = MyFont
    Me.frameReview.Font = MyFont
    Me.frameTags.Font = MyFont

    Me.tabColList.Font = MyFont
    Me.listEpisodes.Font = MyFont
    Me.tabGeneralCredits.Font = MyFont
    Me.tabProfile.Font = MyFont
  End Sub

  Private Sub cmnuEditHeadshot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuEditHeadshot.Click
    ' No image location means no headshot is shown, so there is nothing to open.
    If Me.picHeadshot.ImageLocation = "" Then Return

    Try
      ' The image path is wrapped in quotes so a path with spaces reaches the editor as one
      ' argument. A missing or invalid editor path surfaces as the exception message.
      System.Diagnostics.Process.Start(My.Settings.HeadshotEditorPath, """" & Me.picHeadshot.ImageLocation & """")
    Catch ex As Exception
      MsgBox(ex.Message)
    End Try
  End Sub

  Private Sub mnuFlagAllProfiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFlagAllProfiles.Click
    Dim TabPage As TabPage = Me.tabColList.SelectedTab
    If TabPage.Name = "TV_Shows" Then Exit Sub
    Dim ListControl As ListView = TabPage.Controls(0)

    ' Checkboxes are only turned on when there is at least one row to flag, so an empty list stays
    ' without them.
    If ListControl.Items.Count > 0 Then
      ListControl.CheckBoxes = True
      For Each Item As ListViewItem In ListControl.Items
        Item.Checked = True
      Next
    End If
  End Sub

  Private Sub mnuUnflagAllProfiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUnflagAllProfiles.Click
    Dim TabPage As TabPage = Me.tabColList.SelectedTab
    If TabPage.Name = "TV_Shows" Then Exit Sub
    Dim ListControl As ListView = TabPage.Controls(0)

    ' Clears every flag and then hides the checkboxes, returning the list to the same state
    ' mnuFlagProfile_Click leaves when the last flag is removed.
    For Each Item As ListViewItem In ListControl.CheckedItems
      Item.Checked = False
    Next
    ListControl.CheckBoxes = False
  End Sub

End Class
