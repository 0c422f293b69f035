' A user control for choosing which TV episodes belong to an episode collection, using three
' lists: TV shows, the selected show's unassigned episodes grouped by season, and the assigned
' episodes. DisplayEpisodes fills the assigned list from a caller's clsCCVEpisodes, and
' UpdateEpisodes later clears that same collection and refills it from the list. Selecting a show,
' or clicking assign, remove or double-click, rebuilds the available list so it never repeats an
' assigned episode. Each ListViewItem's Tag holds its clsCCVEpisode or clsCCVTVShow, and the code
' reads items back through that Tag rather than through their text.
Imports CCViewerDb

Public Class ctlAssignEpisodes

    ''' <summary>
    ''' The caller's collection, held by reference from DisplayEpisodes; UpdateEpisodes overwrites
    ''' its contents in place.
    ''' </summary>
    Private mCCVEpisodes As clsCCVEpisodes
    Private mTools As New clsCCVTools
    ''' <summary>
    ''' Supplies the TV show list and the localized "Season" text used by both episode lists.
    ''' </summary>
    Private mDB As clsCCVDB = Nothing
    Private mUseOriginalTitle As Boolean = False

    ''' <summary>
    ''' Loads the show list only after InitializeComponent, because listTVShows must exist; a
    ''' Nothing database is replaced with a new clsCCVDB.
    ''' </summary>
    Public Sub New(ByRef CCVDB As clsCCVDB, ByVal UseOriginalTitle As Boolean)
        If CCVDB Is Nothing Then
            mDB = New clsCCVDB
        Else
            mDB = CCVDB
        End If
        mUseOriginalTitle = UseOriginalTitle

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadAvailableTVShows()
    End Sub

    ''' <summary>
    ''' The designer constructor leaves mDB unset, so the show list stays empty until SetCCVDB is
    ''' called.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If mDB Is Nothing Then
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' CCVDB is stored as given, even Nothing, in which case LoadAvailableTVShows adds no shows.
    ''' </summary>
    Public Sub SetCCVDB(ByRef CCVDB As clsCCVDB, ByVal UseOriginalTitle As Boolean)
        mDB = CCVDB
        mUseOriginalTitle = UseOriginalTitle

        LoadAvailableTVShows()
    End Sub

    Public Sub DisplayEpisodes(ByRef CCVEpisodes As clsCCVEpisodes)
        mCCVEpisodes = CCVEpisodes

        listAssignedEpisodes.BeginUpdate()
        listAssignedEpisodes.Items.Clear()
        Dim lEpisode As clsCCVEpisode
        For Each lEpisode In mCCVEpisodes
            AddAssignedEpisodeToList(lEpisode)
        Next
        listAssignedEpisodes.EndUpdate()
    End Sub

    Public Sub AddAssignedEpisodeToList(ByRef CCVEpisode As clsCCVEpisode)
        ' Column order is show title, season, two-digit episode number, episode title, then show
        ' sort title (column 4), which the Load handler sorts on.
        Dim lTVShow As New clsCCVTVShow(CCVEpisode.SeriesID)
        Dim lItem As New ListViewItem(mTools.GetTitle(lTVShow, mUseOriginalTitle))
        ' Swaps the literal "Season" for the localized word, e.g. "Season 2" becomes the
        ' translated word followed by " 2".
        lItem.SubItems.Add(CCVEpisode.Season.Replace("Season", mDB.GetString("Season")))
        lItem.SubItems.Add(CCVEpisode.EpisodeNumber.ToString("00"))
        lItem.SubItems.Add(mTools.GetTitle(CCVEpisode, mUseOriginalTitle))
        lItem.SubItems.Add(mTools.GetSortTitle(lTVShow, mUseOriginalTitle))
        ' The Tag lets UpdateEpisodes and the availability filter recover the episode object.
        lItem.Tag = CCVEpisode
        listAssignedEpisodes.Items.Add(lItem)
    End Sub

    ''' <summary>
    ''' Needs DisplayEpisodes to have run first, since mCCVEpisodes is only set there; episodes are
    ''' re-added in the list's current sorted order.
    ''' </summary>
    Public Sub UpdateEpisodes()
        mCCVEpisodes.Clear()
        Dim lItem As ListViewItem
        For Each lItem In listAssignedEpisodes.Items
            mCCVEpisodes.AddEpisode(lItem.Tag)
        Next
    End Sub

    Private Sub listTVShows_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles listTVShows.ItemSelectionChanged
        ' Only a newly selected item triggers a refresh, not the matching deselection event.
        If e.IsSelected Then
            UpdateAvailableEpisodes()
        End If
    End Sub

    Private Sub UpdateAvailableEpisodes()
        If listTVShows.FocusedItem Is Nothing Then
            Exit Sub
        End If

        ' The focused item's Tag is the clsCCVTVShow stored by LoadAvailableTVShows.
        Dim lEpisodes As clsCCVEpisodes = listTVShows.FocusedItem.Tag.Episodes
        listAvailableEpisodes.BeginUpdate()
        listAvailableEpisodes.Items.Clear()
        Dim lSeason As String = "" ' use empty season to track when the season changes
        Dim lEpisode As clsCCVEpisode
        Dim lAddEpisode As Boolean
        For Each lEpisode In lEpisodes
            lAddEpisode = True
            Dim lItem As ListViewItem
            ' An episode is skipped when any assigned item has the same EpisodeID, a linear scan
            ' per available episode.
            For Each lItem In listAssignedEpisodes.Items
                Dim lAssignedEpisode As clsCCVEpisode
                lAssignedEpisode = lItem.Tag
                If lAssignedEpisode.EpisodeID = lEpisode.EpisodeID Then
                    lAddEpisode = False
                    Exit For
                End If
            Next
            If lAddEpisode Then
                Dim lNewSeason As String = lEpisode.Season.Replace("Season", mDB.GetString("Season"))
                ' A new group is added whenever an episode's season text differs from the previous
                ' added episode's.
                If lNewSeason <> lSeason Then
                    lSeason = lNewSeason
                    listAvailableEpisodes.Groups.Add(New ListViewGroup(lNewSeason, lNewSeason))
                End If

                ' E.g. episode 5 titled "Pilot" shows as "05. Pilot".
                Dim lEpisodeNumber As String = lEpisode.EpisodeNumber.ToString("00")
                If lEpisodeNumber <> "" Then
                    lEpisodeNumber &= ". "
                End If
                lEpisodeNumber &= mTools.GetTitle(lEpisode, mUseOriginalTitle)

                Dim lNewItem As ListViewItem = listAvailableEpisodes.Items.Add(lEpisodeNumber)
                ' Groups is indexed by the key given when the group was created, which is the
                ' season text.
                lNewItem.Group = listAvailableEpisodes.Groups(lSeason)
                lNewItem.Tag = lEpisode
            End If
        Next

        ' color the listview episodes
        mTools.ColorList(listAvailableEpisodes)
        listAvailableEpisodes.EndUpdate()
    End Sub

    Private Sub listTVShows_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles listTVShows.MouseEnter
        ' if the mouse is hovering over the list make sure it gets focus so mouse
        ' wheel will work
        If Form.ActiveForm Is Me.ParentForm Then
            ' Focus is taken only while the hosting form is active, so hovering over an inactive
            ' window leaves focus alone.
            listTVShows.Focus()
        End If
    End Sub

    Private Sub listAvailableEpisodes_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles listAvailableEpisodes.MouseEnter
        ' if the mouse is hovering over the list make sure it gets focus so mouse
        ' wheel will work
        If Form.ActiveForm Is Me.ParentForm Then
            listAvailableEpisodes.Focus()
        End If
    End Sub

    Private Sub listAssignedEpisodes_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles listAssignedEpisodes.MouseEnter
        ' if the mouse is hovering over the list make sure it gets focus so mouse
        ' wheel will work
        If Form.ActiveForm Is Me.ParentForm Then
            listAssignedEpisodes.Focus()
        End If
    End Sub

    Private Sub btAssign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAssign.Click
        Dim lItem As ListViewItem
        For Each lItem In listAvailableEpisodes.SelectedItems
            ' Each selected episode moves to the assigned list; the rebuild below then refreshes
            ' groups and the filter.
            listAvailableEpisodes.Items.Remove(lItem)
            AddAssignedEpisodeToList(lItem.Tag)
        Next
        UpdateAvailableEpisodes()
    End Sub

    Private Sub btRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemove.Click
        Dim lItem As ListViewItem
        ' After the rebuild, removed episodes reappear as available if they belong to the focused
        ' show.
        For Each lItem In listAssignedEpisodes.SelectedItems
            listAssignedEpisodes.Items.Remove(lItem)
        Next
        UpdateAvailableEpisodes()
    End Sub

    Private Sub listAvailableEpisodes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles listAvailableEpisodes.DoubleClick
        If listAvailableEpisodes.FocusedItem Is Nothing Then
            Exit Sub
        End If

        ' The same move as the assign button, for just the focused item.
        Dim lItem As ListViewItem = listAvailableEpisodes.FocusedItem
        listAvailableEpisodes.Items.Remove(lItem)
        AddAssignedEpisodeToList(lItem.Tag)
        UpdateAvailableEpisodes()
    End Sub

    Private Sub ctlAssignEpisodes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        listAssignedEpisodes.ListViewItemSorter = New ListViewColumnSorter
        ' Sorted in turn by episode number, season and then show sort title, so the last column
        ' set is the show sort title.
        mTools.ListViewColumnSort(listAssignedEpisodes, 2, SortOrder.Ascending)
        mTools.ListViewColumnSort(listAssignedEpisodes, 1, SortOrder.Ascending)
        mTools.ListViewColumnSort(listAssignedEpisodes, 4, SortOrder.Ascending)
    End Sub

    Private Sub LoadAvailableTVShows()
        listTVShows.BeginUpdate()

        If Not mDB Is Nothing Then
            Dim lTVShow As clsCCVTVShow
            Dim lItem As ListViewItem
            For Each lTVShow In mDB.GetTVShows()
                lItem = listTVShows.Items.Add(mTools.GetTitle(lTVShow, mUseOriginalTitle))
                lItem.SubItems.Add(mTools.GetSortTitle(lTVShow, mUseOriginalTitle))
                lItem.Tag = lTVShow
            Next
        End If

        ' Shows are sorted by the sort title in column 1, while column 0 displays the plain title.
        listTVShows.ListViewItemSorter = New ListViewColumnSorter
        mTools.ListViewColumnSort(listTVShows, 1, SortOrder.Ascending)
        listTVShows.EndUpdate()
    End Sub
End Class
