' Wires the main form's menus, skin view and cover pictures to the collection lists and the
' database object mDB. Menu handlers open dialogs for SQL queries, statistics, settings, HTML
' export and translation files, then refresh the form from mDB once those dialogs return.
' Navigation runs through DisplayColItem and DisplayColItemByObject, which find a profile, TV show
' or episode in the tab lists, select it and load it; skin links, appearance lists and pop-up
' windows all reach the collection this way. The Get* helpers read the selection from the focused
' list item's Tag, so every list item here must carry its profile, show or episode object in Tag.
Option Explicit On
Option Infer Off

Imports CCViewerDb.clsCCVDB
Imports CCViewerDb.clsCCVEpisode
Imports CCViewerDb.clsCCVProfile
Imports CCViewerDb.clsCCVTVShow
Imports CCViewerUI.clsCCVTools
Imports FastColoredTextBoxNS
Imports Microsoft.Win32

Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic
Imports CCViewerDb
Imports CCViewerUI

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Controls"

#End Region

#Region "Skins"

    ''' <summary>
    ''' Rebuilds the skin entries at the end of the Tabs menu: items with an empty Name are ones
    ''' added here, so they are removed while named items stay, and one checkable item is then added
    ''' per skin.
    ''' </summary>
    Private Sub UpdateViewSkins()
        Dim objTab As TabPage

        ' Runs backwards because removing an item shifts every later index down; a forward loop
        ' would skip the item after each removal.
        For i As Integer = mnuTabs.DropDownItems.Count - 1 To 0 Step -1
            Dim item As ToolStripItem = mnuTabs.DropDownItems.Item(i)
            If item.Name = "" Then
                mnuTabs.DropDownItems.Remove(item)
            End If
        Next

        For Each frm As String In GetSkinList()
            Dim m As ToolStripMenuItem = mnuTabs.DropDownItems.Add(frm)
            For Each objTab In tabProfile.TabPages
                ' A skin counts as already open when tabProfile has an unnamed tab page whose text
                ' equals the skin name.
                If objTab.Name = "" And objTab.Text = m.Text Then
                    m.Checked = True
                    Exit For
                End If
            Next
            ' The handler is attached only after Checked has been set, so pre-checking an open
            ' skin does not fire mnuViewSkin_CheckedChanged.
            m.CheckOnClick = True
            AddHandler m.CheckedChanged, AddressOf mnuViewSkin_CheckedChanged
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Prefers the profile over the episode, and the next function does the reverse. On a TV tab
    ''' the profile lookup returns Nothing, so that case always falls through to the episode.
    ''' </summary>
    Private Function GetCurrentlySelectedProfileOrEpisode() As Object
        GetCurrentlySelectedProfileOrEpisode = Me.GetCurrentlySelectedProfile()
        If GetCurrentlySelectedProfileOrEpisode Is Nothing Then
            GetCurrentlySelectedProfileOrEpisode = Me.GetCurrentlySelectedEpisode()
        End If
    End Function

    Private Function GetCurrentlySelectedEpisodeOrProfile() As Object
        GetCurrentlySelectedEpisodeOrProfile = Me.GetCurrentlySelectedEpisode()
        If GetCurrentlySelectedEpisodeOrProfile Is Nothing Then
            GetCurrentlySelectedEpisodeOrProfile = Me.GetCurrentlySelectedProfile()
        End If
    End Function

    ''' <summary>
    ''' Returns the Tag of the focused item in the selected collection tab. It returns Nothing when
    ''' the database is closed, on the two TV tabs (their items hold shows), on a tab with no
    ''' controls, or when nothing is focused.
    ''' </summary>
    Private Function GetCurrentlySelectedProfile() As clsCCVProfile
        If Not mDB.IsDBOpen Then Return Nothing
        If tabColList.SelectedTab.Name = "TV_Shows" Or tabColList.SelectedTab.Name = "FilteredTV" Then Return Nothing
        If tabColList.SelectedTab.Controls.Count = 0 Then Return Nothing

        ' The first control of each collection tab is taken to be its ListView.
        Dim tmpList As ListView = tabColList.SelectedTab.Controls(0)
        If tmpList.FocusedItem Is Nothing Then Return Nothing

        Return tmpList.FocusedItem.Tag
    End Function

    Private Function GetCurrentlySelectedEpisode() As clsCCVEpisode
        If Not mDB.IsDBOpen Then Return Nothing
        If listEpisodes.Visible AndAlso Not listEpisodes.FocusedItem Is Nothing Then
            Return listEpisodes.FocusedItem.Tag
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Selects and loads a profile by ID. It searches the current tab, then the All tab, switching
    ''' to All on a hit. If the profile is still missing, it expands its ancestors in the All list
    ''' and calls itself again. Returns False for an unknown ID or when the profile cannot be
    ''' brought into view.
    ''' </summary>
    Private Function DisplayColItem(ByVal ProfileID As String) As Boolean

        Dim MyProfile As clsCCVProfile = mDB.GetProfiles.ItemByID(ProfileID)
        If MyProfile Is Nothing Then Return False

        Dim theItem As ListViewItem
        Dim curList As ListView = Nothing
        Dim curItem As ListViewItem = Nothing

        ' TV tabs hold shows, not profiles, so they are not searched.
        If tabColList.SelectedTab.Name <> "TV_Shows" And tabColList.SelectedTab.Name <> "FilteredTV" Then
            curList = tabColList.SelectedTab.Controls(0)
            For Each theItem In curList.Items
                If TypeOf theItem.Tag Is clsCCVProfile AndAlso theItem.Tag Is MyProfile Then
                    curItem = theItem
                    Exit For
                End If
            Next
        End If
        ' When this search runs or the current tab is All, curList ends up as the All list, so any
        ' expansion below always works on that list.
        If curItem Is Nothing And tabColList.SelectedTab.Name <> "All" Then
            curList = tabColList.TabPages("All").Controls(0)
            For Each theItem In curList.Items
                If TypeOf theItem.Tag Is clsCCVProfile AndAlso theItem.Tag Is MyProfile Then
                    curItem = theItem
                    tabColList.SelectedTab = tabColList.TabPages("All")
                    Exit For
                End If
            Next
        End If

        If curItem Is Nothing Then
            'the profile is a child or a note
            Dim ProfilePath As New List(Of String)
            Dim currentProfile As String = MyProfile.Parent
            Dim Parent As clsCCVProfile = Nothing
            ' Walks up the Parent chain to an empty ID, inserting at the front to keep root-first
            ' order. Example: C with parent B, whose parent is A, gives ProfilePath [A, B].
            Do Until currentProfile = ""
                ProfilePath.Insert(0, currentProfile)
                Parent = mDB.GetProfiles().ItemByID(currentProfile)
                currentProfile = Parent.Parent
            Loop

            For Each currentProfile In ProfilePath
                Parent = mDB.GetProfiles().ItemByID(currentProfile)
                ' Ancestors are expanded root first because a child's row exists only after its
                ' parent has been expanded. In the example, expanding A adds B's row, and
                ' expanding B adds C's.
                For Each theItem In curList.Items
                    If theItem.Tag Is Parent Then
                        AddChildProfilesToList(theItem)
                        Exit For
                    End If
                Next
            Next

            ' Parent stays Nothing only when the profile has no parent, so nothing was expanded.
            If Parent Is Nothing Then Return False
            ' The lookup runs again only when the expansion brought the profile into the list;
            ' otherwise it would repeat the same failed search forever.
            For Each theItem In curList.Items
                ' Once the profile's row exists, the recursive call finds it through the normal
                ' search and selects it.
                If theItem.Tag Is MyProfile Then Return DisplayColItem(ProfileID)
            Next
            Return False

        Else
            If curItem Is Nothing Then Return False
            ' Sets focus and selection, then scrolls the item into view before loading it, so the
            ' details match the highlighted row.
            curList.FocusedItem = curItem
            curItem.Selected = True
            curItem.Focused = True
            curItem.EnsureVisible()
            LoadProfile(curItem.Tag)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Always switches to the TV_Shows tab and loads the show whose SeriesID matches. It then
    ''' searches listEpisodes for the episode, and returns True only if the episode was found and
    ''' loaded. If no show matches, it searches whatever listEpisodes already holds.
    ''' </summary>
    Private Function DisplayColItem(ByVal SeriesID As String, ByVal EpisodeID As String) As Boolean
        If tabColList.SelectedTab.Name <> "TV_Shows" Then
            tabColList.SelectedTab = tabColList.TabPages("TV_Shows")
        End If
        Dim curList As ListView = tabColList.SelectedTab.Controls(0)
        Dim curItem As ListViewItem
        Dim theItem As ListViewItem
        For Each curItem In curList.Items
            ' Tag is read late bound, so each item on this tab must carry an object with a
            ' SeriesID member.
            If curItem.Tag.SeriesID = SeriesID Then
                curList.FocusedItem = curItem
                curItem.Selected = True
                curItem.Focused = True
                curItem.EnsureVisible()
                LoadTVShow(curItem.Tag)
                Exit For
            End If
        Next
        For Each theItem In listEpisodes.Items
            If theItem.Tag.EpisodeID = EpisodeID Then
                listEpisodes.FocusedItem = theItem
                theItem.Selected = True
                theItem.Focused = True
                theItem.EnsureVisible()
                LoadEpisode(theItem.Tag)
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Dispatches on the runtime type. Episodes and profiles are also selected in the lists, while
    ''' a TV show is only loaded. Any other type, including Nothing, is ignored.
    ''' </summary>
    Private Sub DisplayColItemByObject(ByRef CCVObject As Object)
        If TypeOf (CCVObject) Is clsCCVEpisode Then
            DisplayColItem(CCVObject.SeriesID, CCVObject.EpisodeID)
        ElseIf TypeOf (CCVObject) Is clsCCVProfile Then
            DisplayColItem(CCVObject.ProfileID)
        ElseIf TypeOf (CCVObject) Is clsCCVTVShow Then
            LoadTVShow(CCVObject)
        End If
    End Sub

    ''' <summary>
    ''' Uses the episode-first lookup, so when an episode is focused it wins over the profile list's
    ''' focus.
    ''' </summary>
    Private Sub LoadCurrentlySelectedProfileOrEpisode()
        Dim SelectedItem As Object

        SelectedItem = GetCurrentlySelectedEpisodeOrProfile()

        If TypeOf (SelectedItem) Is clsCCVProfile Then
            LoadProfile(SelectedItem)
        ElseIf TypeOf (SelectedItem) Is clsCCVEpisode Then
            LoadEpisode(SelectedItem)
        ElseIf TypeOf (SelectedItem) Is clsCCVTVShow Then
            LoadTVShow(SelectedItem)
        End If
    End Sub

#Region "Menu handling"

    ''' <summary>
    ''' Filters are reloaded after the modal dialog closes so that edits to the stored queries
    ''' appear at once.
    ''' </summary>
    Private Sub mnuSQLQueries_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSQLQueries.Click

        Dim newSQLDialog As New frmSQLQueries
        newSQLDialog.SQLQueries = mDB.GetSQLQueries
        newSQLDialog.ShowDialog(Me)
        LoadFilters()

    End Sub

    Private Sub mnuCharts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCharts.Click
        Dim StatisticsForm As New frmStatistics
        StatisticsForm.Show(Me)
    End Sub

    ''' <summary>
    ''' Toggles the menu check by hand and copies the new state into mDB before retranslating the
    ''' form. The collection count is refreshed so its text follows the language change.
    ''' </summary>
    Private Sub mnuUseTranslation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUseTranslation.Click
        mnuUseTranslation.Checked = Not mnuUseTranslation.Checked
        mDB.UseTranslation = mnuUseTranslation.Checked
        mDB.TranslateForm(Me, Not mDB.UseTranslation)
        UpdateCollectionCount()
    End Sub

    Private Sub mnuEditTranslation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditTranslation.Click
        Dim MyDialog As New frmEditDatatable

        mDB.TranslateForm(MyDialog, False)
        Dim datastring As DataTable = New DataTable
        ' Unique keeps two rows from holding the same original string in the editing grid.
        datastring.Columns.Add("Original String").Unique = True
        datastring.Columns.Add("Translation")
        MyDialog.Text = GetString("Edit Translation")

        For Each myEntry As KeyValuePair(Of String, String) In mDB.Translation
            Dim LVitem As DataRow = datastring.Rows.Add()
            LVitem(0) = myEntry.Key
            LVitem(1) = myEntry.Value
        Next
        MyDialog.Table = datastring

        ' Only OK saves. The form is translated with True while the old table is still loaded, the
        ' cached Translation is cleared, and the form is then translated again with False.
        If MyDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            mDB.SaveTranslation(MyDialog.Table)
            If mDB.UseTranslation Then
                mDB.TranslateForm(Me, True)
            End If
            mDB.Translation = Nothing
            mDB.TranslateForm(Me, False)
        End If
    End Sub

    Private Sub mnuImportTranslation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportTranslation.Click
        Dim MyDialog As New OpenFileDialog

        ' A single filter entry accepts both plain XML and 7z archives.
        MyDialog.Filter = GetString("Translation File") & "|*.xml;*.7z"
        MyDialog.Title = GetString("Import Translation File")

        If MyDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If mnuUseTranslation.Checked Then
                mDB.TranslateForm(Me, True)
            End If
            mDB.ImportTranslation(MyDialog.FileName)
            ' The imported table is put in use, as the checked menu says.
            mnuUseTranslation.Checked = True
            mDB.UseTranslation = True
            mDB.TranslateForm(Me, False)
            MsgBox(GetString("Finished"))
        End If
    End Sub

    Private Sub mnuExportTranslation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportTranslation.Click
        Dim MyDialog As New SaveFileDialog

        ' Two filter entries. DefaultExt adds .7z when the user types a name without an extension.
        MyDialog.Filter = GetString("Compressed Translation File") & "|*.7z|" & GetString("Translation File") & "|*.xml"
        MyDialog.Title = GetString("Export Translation File")
        MyDialog.FileName = "CCVTranslation"
        MyDialog.DefaultExt = ".7z"
        MyDialog.OverwritePrompt = True
        If MyDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            mDB.ExportTranslation(MyDialog.FileName)
        End If
    End Sub

    Private Sub mnuImportTVCollection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuImportTVCollection.Click
        Dim MyDialog As New OpenFileDialog

        MyDialog.Filter = GetString("TV Collection File") & "|" & "*.xml;*.7z"
        MyDialog.Title = GetString("Import TV Series Collection File")
        MyDialog.FileName = "CCVTVCollection"

        If MyDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim MyProgress As New frmProgress()

            ' The progress window listens to mDB's events only for the length of this import. The
            ' handlers are removed afterwards so later database work does not drive this window.
            AddHandler mDB.EVT_MAX_VALUE_SET, AddressOf MyProgress.ProgressSetMaxValue
            AddHandler mDB.EVT_ITEM_PROCESSED, AddressOf MyProgress.ProgressIncrease
            AddHandler mDB.EVT_SUBINFO, AddressOf MyProgress.AddSubInfo
            AddHandler mDB.EVT_INFO, AddressOf MyProgress.AddInfo
            MyProgress.Text = GetString("Importing TV Series Collection File...")
            MyProgress.Show(Me)
            MyProgress.Refresh()

            ' The import runs on the UI thread. The progress window was shown and refreshed first
            ' so it is drawn before the work blocks the thread.
            mDB.ImportTVData(MyDialog.FileName)

            ListAllTVShows()

            UpdateCollectionCount()

            ' Raised before the handlers are removed, so "Finished" still reaches the progress
            ' window.
            mDB.RaiseEventInfo(GetString("Finished"))

            RemoveHandler mDB.EVT_MAX_VALUE_SET, AddressOf MyProgress.ProgressSetMaxValue
            RemoveHandler mDB.EVT_ITEM_PROCESSED, AddressOf MyProgress.ProgressIncrease
            RemoveHandler mDB.EVT_SUBINFO, AddressOf MyProgress.AddSubInfo
            RemoveHandler mDB.EVT_INFO, AddressOf MyProgress.AddInfo

        End If
    End Sub

    Private Sub mnuSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSettings.Click
        Dim SettingsForm As New frmSettings()

        If SettingsForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' A reload rebuilds everything from the database. Otherwise only the icons and fonts
            ' of the existing lists are updated in place.
            If SettingsForm.ReloadNeeded Then
                LoadDatabase()
            Else
                Dim mlv As ListView
                Dim liv As ListViewItem
                For Each tp As TabPage In tabColList.TabPages
                    mlv = tp.Controls(0)
                    If tp.Name <> "TV_Shows" And tp.Name <> "FilteredTV" Then
                        If bShowMediaTypeIcon Then mlv.SmallImageList = imagesListCollection
                        For Each liv In mlv.Items
                            ' Items whose ImageKey starts with "twisty_" keep their image, so
                            ' ShowMediaTypeIcon does not overwrite it.
                            If Not liv.ImageKey.StartsWith("twisty_") Then
                                ShowMediaTypeIcon(liv)
                            End If
                        Next
                    End If
                    mlv.Refresh()
                Next

                ChangeFont()
            End If
        End If

    End Sub

    Private Sub mnuExportHTMLCollection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportHTMLCollection.Click

        Dim MyDialog As New frmHTMLExport

        MyDialog.CCVDB = mDB

        MyDialog.ShowDialog(Me)

    End Sub

#End Region

#Region "View Handling"

    ''' <summary>
    ''' The combo is rebuilt each time the View menu opens so newly added skins appear. Index 0 is
    ''' always the default, non-skin view.
    ''' </summary>
    Private Sub mnuView_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuView.DropDownOpening
        mnuComboSelectSkin.Items.Clear()
        mnuComboSelectSkin.Items.Add(GetString("Default View"))
        mnuComboSelectSkin.Items.AddRange(GetSkinList.ToArray)

        ' An empty CurrentSkin means the default view, so index 0 is selected. Otherwise the skin
        ' name is set as the text.
        If CurrentSkin <> "" Then
            mnuComboSelectSkin.Text = CurrentSkin
        Else
            mnuComboSelectSkin.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Index 0 turns skins off and reloads the normal panels for the current selection. Any other
    ''' entry becomes the current and last-used skin and renders the selected item in webSkin, if
    ''' there is one.
    ''' </summary>
    Private Sub mnuComboSelectSkin_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComboSelectSkin.DropDownClosed
        If mnuComboSelectSkin.SelectedIndex = 0 Then
            EnableSkin(False)
            CurrentSkin = ""
            LoadCurrentlySelectedProfileOrEpisode()
        Else
            EnableSkin(True)
            CurrentSkin = mnuComboSelectSkin.Text
            mLastSkin = CurrentSkin

            Dim CCVObject As Object = GetCurrentlySelectedEpisodeOrProfile()
            If Not CCVObject Is Nothing Then
                mSkinHandler.DisplaySkin(webSkin, CurrentSkin, CCVObject, "", "")
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' In episode view a left click swaps the front picture between itself and the back cover.
    ''' Going back, "b.jpg" becomes "f.jpg", e.g. 12b.jpg becomes 12f.jpg. Any other click, or any
    ''' click outside episode view, opens the image enlarged.
    ''' </summary>
    Private Sub picFrontCover_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picFrontCover.MouseClick
        If picFrontCover.ImageLocation Is Nothing Then Exit Sub
        If listEpisodes.Visible Then
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                If listEpisodes.Visible Then
                    If picFrontCover.ImageLocation = picBackCover.ImageLocation Then
                        picFrontCover.ImageLocation = picFrontCover.ImageLocation.Replace("b.jpg", "f.jpg")
                    Else
                        picFrontCover.ImageLocation = picBackCover.ImageLocation
                    End If
                End If
            Else
                ShowPicAsForm(picFrontCover.ImageLocation, New Size(500, 700))
            End If
        Else
            ShowPicAsForm(picFrontCover.ImageLocation, New Size(500, 700))
        End If
    End Sub

    Private Sub picBackCover_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picBackCover.MouseClick
        ShowPicAsForm(picBackCover.ImageLocation, New Size(500, 700))
    End Sub

    ''' <summary>
    ''' Shows the image in a modal window that closes on click. It does nothing if the file does not
    ''' exist.
    ''' </summary>
    Private Sub ShowPicAsForm(ByVal ImageLocation As String, ByVal StartUpSize As Size)
        If Not System.IO.File.Exists(ImageLocation) Then Exit Sub
        Dim picForm As New Form
        Dim pic As New PictureBox
        pic.Parent = picForm
        pic.Dock = DockStyle.Fill
        Dim myImage As Image = Image.FromFile(ImageLocation)
        pic.Image = myImage
        pic.SizeMode = PictureBoxSizeMode.Zoom

        picForm.ShowInTaskbar = False
        picForm.Size = StartUpSize
        picForm.FormBorderStyle = FormBorderStyle.SizableToolWindow
        picForm.StartPosition = FormStartPosition.CenterParent

        AddHandler pic.MouseClick, AddressOf picForm.Close

        ' Width is checked before height, and each step keeps the image's aspect ratio. Example: a
        ' 1000x1400 image at 500x700 on a 600-pixel-high working area gets height 600 and width
        ' CInt(1000/1400*600) = 429.
        Dim myScreenSize As Rectangle = Screen.GetWorkingArea(Me)
        If picForm.Width > myScreenSize.Width Then
            picForm.Width = myScreenSize.Width
            picForm.Height = CInt(myImage.Height / myImage.Width * picForm.Width)
        End If
        If picForm.Height > myScreenSize.Height Then
            picForm.Height = myScreenSize.Height
            picForm.Width = CInt(myImage.Width / myImage.Height * picForm.Height)
        End If

        picForm.ShowDialog(Me)

    End Sub


    ''' <summary>
    ''' Lists appearances for a name and birth year in a modal window. Picking a row jumps to that
    ''' item in the main lists.
    ''' </summary>
    Private Sub ShowAppearancesForm(ByVal Name As String, ByVal BirthYear As String)

        Dim appearancesForm As New Form
        Dim listAppearancesForm As New ListView

        listAppearancesForm.Parent = appearancesForm
        listAppearancesForm.Dock = DockStyle.Fill
        listAppearancesForm.FullRowSelect = True
        listAppearancesForm.View = View.Details

        appearancesForm.ShowInTaskbar = False
        appearancesForm.StartPosition = FormStartPosition.CenterParent
        appearancesForm.FormBorderStyle = FormBorderStyle.SizableToolWindow

        AddHandler listAppearancesForm.ItemSelectionChanged, AddressOf listAppearancesForm_ItemSelectionChanged

        appearancesForm.Size = New Size(700, 300)

        GetAppearances(Name, BirthYear, listAppearancesForm)
        appearancesForm.Text = listAppearancesForm.Items.Count & " " & GetString("entries")
        appearancesForm.ShowDialog(Me)

        ' The handler is removed after the modal window closes, so it does not stay attached to
        ' the discarded list.
        RemoveHandler listAppearancesForm.ItemSelectionChanged, AddressOf listAppearancesForm_ItemSelectionChanged

    End Sub

    Private Sub listAppearancesForm_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs)
        If e.IsSelected Then
            Dim myLV As ListViewItem = e.Item
            DisplayColItemByObject(myLV.Tag)
        End If
    End Sub

    ''' <summary>
    ''' Skin pages link to blank.html with a query to ask the form for actions. The handler name and
    ''' the |-separated arguments are pulled out, e.g. blank.html?episodeid=A|B gives "episodeid"
    ''' and {A, B}. Navigation is then cancelled so the skin page stays loaded.
    ''' </summary>
    Private Sub webSkin_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles webSkin.Navigating
        If e.Url.LocalPath.Contains("blank.html") Then
            Dim dataPath As String = PathToURL(CreateFolder(TempFolder) & "blank.html")
            Dim dataHandler As String
            Dim target As String()

            Dim MyRegEx As New Regex("blank.html\?(\w+)=(.*)")
            Dim MyMatch As Match = MyRegEx.Match(e.Url.LocalPath)
            dataHandler = MyMatch.Groups(1).Value
            target = Split(MyMatch.Groups(2).Value, "|")

            Select Case dataHandler
                Case "actorid"
                    ' "actorid" links must carry two parts, a name and a birth year, matching
                    ' ShowAppearancesForm.
                    ShowAppearancesForm(target(0), target(1))
                Case "profileid"
                    DisplayColItem(target(0))
                Case "episodeid"
                    ' Renders the episode with the same skin, passing the second link part through
                    ' to DisplaySkin.
                    mSkinHandler.DisplaySkin(webSkin, CurrentSkin, New clsCCVEpisode(target(0)), target(1), "")
                Case "cover"
                    ShowPicAsForm(target(0), New Size(500, 700))
            End Select
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' The credits list on the main form loads the details directly, without moving the selection
    ''' in the collection lists, unlike the pop-up list.
    ''' </summary>
    Private Sub listAppearances_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles listAppearances.ItemSelectionChanged
        If e.IsSelected Then
            Dim myTag As Object = e.Item.Tag
            If TypeOf myTag Is clsCCVProfile Then
                LoadProfile(myTag)
            ElseIf TypeOf myTag Is clsCCVEpisode Then
                LoadEpisode(myTag)
            End If
        End If
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim SettingsForm As New frmSplash()

        ' The splash form is reused as the About box, with its control box enabled so the user can
        ' close it.
        SettingsForm.ControlBox = True
        SettingsForm.ShowDialog(Me)
    End Sub

    Private Sub mnuFindAppearances_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFindAppearances.Click
        Dim myName As String = mTools.InputText(GetString("Find Appearances for"), GetString("Find Appearances"), "", Me)

        ' A Nothing result from InputText ends the command, and "0" is passed as the birth year.
        If myName Is Nothing Then Exit Sub
        ' Without a skin, the results fill the credits tab on the main form, which is then
        ' selected. With a skin active, they open in the pop-up window instead.
        If CurrentSkin = "" Then
            GetAppearances(myName, "0", listAppearances)
            tabProfile.SelectedTab = tabProfile.TabPages("tabGeneralCredits")
        Else
            ShowAppearancesForm(myName, "0")
        End If
    End Sub

End Class
