' Event handlers for a dialog that edits either a profile or an episode, with the mIsEpisode flag
' deciding which object (mCCVProfile/CCVProfile or mCCVEpisode/CCVEpisode) each handler touches.
' List and combo handlers write user input straight into those objects or into list controls as
' the user edits. OK commits through UpdateProfile or UpdateEpisode, and Cancel clears collections
' through ResetProfile. The rating combos form a cascade: locality fills the rating systems, and
' the rating system fills the ratings. Boxset children move between two list views, each item
' carrying its profile object in Tag.
Imports CCViewerDb
Imports CCViewerUI
Partial Public Class frmEditProfile
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mode switch read by every branching handler; False means profile mode, and nothing in this
    ''' file sets it to True.
    ''' </summary>
    Private mIsEpisode As Boolean = False

    ''' <summary>This is called, if the user presses "Cancel"-button</summary>
    Private Sub ResetProfile()
        ' Cancel sets the collections to Nothing rather than restoring earlier values; the episode
        ' branch clears only Cast and Crew.
        If Not mIsEpisode Then
            mCCVProfile.Cast = Nothing
            mCCVProfile.Crew = Nothing
            mCCVProfile.Discs = Nothing
            mCCVProfile.AudioTracks = Nothing
        Else
            mCCVEpisode.Cast = Nothing
            mCCVEpisode.Crew = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the boxset candidate list from every profile in mDB, sorted by the title flags. A
    ''' profile is skipped if it is the edited profile (reference identity via Is), has a Parent, or
    ''' has another CollectionType. In VB a Nothing Parent compares equal to "", so it counts as no
    ''' parent. Example: profiles A (this one), B (Parent "x") and C (same type, year 1999) yield
    ''' only C with a "1999" column. Tag keeps the profile object for the assign and remove
    ''' handlers.
    ''' </summary>
    Private Sub UpdateAvailableParentProfiles()
        listAvailableProfiles.Items.Clear()
        Dim mProfiles As clsCCVProfiles = mDB.GetProfiles
        mProfiles.SortByTitle(bUseOriginalTitle, bUseCustomTitle)
        For Each mProfile As clsCCVProfile In mProfiles
            If mProfile Is CCVProfile Then Continue For 'don't add own profile to the list
            If mProfile.Parent <> "" Then Continue For 'skip child-profiles of boxsets
            If CCVProfile.CollectionType <> mProfile.CollectionType Then Continue For
            Dim mItem As ListViewItem = listAvailableProfiles.Items.Add(GetTitle(mProfile))
            If mProfile.ProductionYear <> 0 Then mItem.SubItems.Add(mProfile.ProductionYear)
            mItem.Tag = mProfile
        Next
    End Sub

    ''' <summary>
    ''' LockState True adds LockName to the active object's Locks, and False removes it; the target
    ''' follows mIsEpisode.
    ''' </summary>
    Private Sub UpdateLock(ByVal LockName As String, ByVal LockState As Boolean)
        If mIsEpisode Then
            If LockState = True Then
                CCVEpisode.Locks.Add(LockName)
            Else
                CCVEpisode.Locks.Remove(LockName)
            End If
        Else
            If LockState = True Then
                CCVProfile.Locks.Add(LockName)
            Else
                CCVProfile.Locks.Remove(LockName)
            End If
        End If
    End Sub

    Private Sub frmEditProfile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Translates the form's controls through mDB before it is shown.
        mDB.TranslateForm(Me, False)
    End Sub

    Private Sub btOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOK.Click
        ' In profile mode, UpdateProfile runs first, then MD5 is blanked and LastEdited is stamped
        ' with the current local time; the episode branch sets neither field.
        If Not mIsEpisode Then
            UpdateProfile()
            mCCVProfile.MD5 = ""
            mCCVProfile.LastEdited = Now
        Else
            UpdateEpisode()
        End If
        Me.Close()
    End Sub

    Private Sub btCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCancel.Click
        ' Clears collections before closing so Cancel does not leave edited lists behind.
        ResetProfile()
        Me.Close()
    End Sub

    Private Sub chkWidescreen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWidescreen.CheckedChanged
        ' Anamorphic is only selectable with widescreen; unchecking widescreen also unchecks
        ' anamorphic so it cannot stay set while disabled.
        If chkWidescreen.Checked = True Then
            chkAnamorphic.Enabled = True
        Else
            chkAnamorphic.Checked = False
            chkAnamorphic.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' InitializeComponent runs first so controls exist; a Nothing argument falls back to a fresh
    ''' clsCCVDB.
    ''' </summary>
    Public Sub New(ByRef CCVDB As clsCCVDB)
        InitializeComponent()
        If CCVDB Is Nothing Then
            mCCVDB = New clsCCVDB
        Else
            mCCVDB = CCVDB
        End If
    End Sub

    Private Sub comboLocality_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboLocality.SelectedIndexChanged
        comboRatingSystem.Items.Clear()
        ' The locality is stored as GetRevString of the shown text. Setting comboRatingSystem.Text
        ' afterwards selects a matching entry, which raises comboRatingSystem_SelectedIndexChanged
        ' and refills the ratings.
        mCCVProfile.Rating.Locality = GetRevString(comboLocality.Text)
        For Each ratingsystem As String In mCCVProfile.Rating.GetRatingSystems
            comboRatingSystem.Items.Add(ratingsystem)
        Next
        comboRatingSystem.Text = mCCVProfile.Rating.RatingSystem
    End Sub

    Private Sub comboRatingSystem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboRatingSystem.SelectedIndexChanged
        comboRating.Items.Clear()
        mCCVProfile.Rating.RatingSystem = comboRatingSystem.Text
        ' Ratings list is always framed by "NR" first and "Adult" last around the selected
        ' system's ratings.
        comboRating.Items.Add("NR")
        For Each MPAARating As String In mCCVProfile.Rating.GetRatings
            comboRating.Items.Add(MPAARating)
        Next
        comboRating.Items.Add("Adult")
        comboRating.Text = mCCVProfile.Rating.Rating
    End Sub

    Private Sub btAssignBoxsetChild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAssignBoxsetChild.Click
        For Each mItem As ListViewItem In listAvailableProfiles.SelectedItems
            AssignBoxsetChild(mItem)
        Next
    End Sub

    ''' <summary>
    ''' Moves a candidate into the boxset children list, copying its text, the year column (only
    ''' when nonzero) and Tag; the source item is removed only after its data has been read.
    ''' </summary>
    Private Sub AssignBoxsetChild(ByVal lItem As ListViewItem)
        Dim mProfile As clsCCVProfile = lItem.Tag
        mProfile.Parent = Nothing
        Dim mItem As ListViewItem = listBoxsetChilds.Items.Add(lItem.Text)
        If mProfile.ProductionYear <> 0 Then mItem.SubItems.Add(mProfile.ProductionYear)
        mItem.Tag = mProfile
        lItem.Remove()
    End Sub

    Private Sub btRemoveBoxsetChild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemoveBoxsetChild.Click
        For Each mItem As ListViewItem In listBoxsetChilds.SelectedItems
            RemoveBoxsetChild(mItem)
        Next
    End Sub

    ''' <summary>
    ''' Reverse of AssignBoxsetChild: returns a child to the candidate list with the same text, year
    ''' and Tag, clearing its Parent.
    ''' </summary>
    Private Sub RemoveBoxsetChild(ByVal lItem As ListViewItem)
        Dim mProfile As clsCCVProfile = lItem.Tag
        mProfile.Parent = Nothing
        Dim mItem As ListViewItem = listAvailableProfiles.Items.Add(lItem.Text)
        If mProfile.ProductionYear <> 0 Then mItem.SubItems.Add(mProfile.ProductionYear)
        mItem.Tag = mProfile
        lItem.Remove()
    End Sub

    Private Sub listAvailableProfiles_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles listAvailableProfiles.DoubleClick
        ' Double-click acts on the focused item and does nothing when none is focused.
        If listAvailableProfiles.FocusedItem Is Nothing Then Return
        AssignBoxsetChild(listAvailableProfiles.FocusedItem)
    End Sub

    Private Sub textUPC_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles textUPC.TextChanged
        ' Recolors on every keystroke: dark green when CheckUPC accepts the text, dark red
        ' otherwise.
        If mCCVProfile.CheckUPC(textUPC.Text) = True Then
            textUPC.ForeColor = Color.DarkGreen
        Else
            textUPC.ForeColor = Color.DarkRed
        End If
    End Sub

    Private Sub btRemoveFeature_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemoveFeature.Click
        If listFeatures.SelectedItem Is Nothing Then Return
        listFeatures.Items.Remove(listFeatures.SelectedItem)
    End Sub

    Private Sub btAddFeature_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddFeature.Click
        ' Adds a feature only if the text is non-empty and not already listed; the Enter key and
        ' SelectionChangeCommitted handlers apply the same duplicate rule.
        If Not comboFeatures.Text = "" And Not listFeatures.Items.Contains(comboFeatures.Text) = True Then
            listFeatures.Items.Add(comboFeatures.Text)
        End If
    End Sub

    Private Sub comboFeatures_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles comboFeatures.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Not comboFeatures.Text = "" And Not listFeatures.Items.Contains(comboFeatures.Text) = True Then
                listFeatures.Items.Add(comboFeatures.Text)
            End If
        End If
    End Sub

    Private Sub comboFeatures_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboFeatures.SelectionChangeCommitted
        If Not comboFeatures.Text = "" And Not listFeatures.Items.Contains(comboFeatures.Text) = True Then
            listFeatures.Items.Add(comboFeatures.Text)
        End If
    End Sub

    Private Sub btAddGenre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddGenre.Click
        ' Genres follow the feature rule: no empty text and no duplicate string in listGenres.
        If Not comboGenres.Text = "" And Not listGenres.Items.Contains(comboGenres.Text) = True Then
            listGenres.Items.Add(comboGenres.Text)
        End If
    End Sub

    Private Sub btRemoveGenre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemoveGenre.Click
        If listGenres.SelectedItem Is Nothing Then Return
        listGenres.Items.Remove(listGenres.SelectedItem)
    End Sub

    Private Sub comboGenres_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles comboGenres.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Not comboGenres.Text = "" And Not listGenres.Items.Contains(comboGenres.Text) = True Then
                listGenres.Items.Add(comboGenres.Text)
            End If
        End If
    End Sub

    Private Sub comboGenres_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboGenres.SelectionChangeCommitted
        If Not comboGenres.Text = "" And Not listGenres.Items.Contains(comboGenres.Text) = True Then
            listGenres.Items.Add(comboGenres.Text)
        End If
    End Sub

    Private Sub tabMain_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabMain.SelectedIndexChanged
        Dim mTabControl As TabControl = sender
        ' Wishlist priority is shown only when the collection type, reverse-translated and
        ' lowercased, is "wishlist". It is re-evaluated only when the Personal tab becomes
        ' selected.
        If mTabControl.SelectedTab.Name = "tabPersonal" Then
            If GetRevString(comboCollectionType.Text).ToLower = "wishlist" Then
                ctlPersonal.numWishlistPriority.Visible = True
                ctlPersonal.lblWishlistPriority.Visible = True
            Else
                ctlPersonal.numWishlistPriority.Visible = False
                ctlPersonal.lblWishlistPriority.Visible = False
            End If
        End If
    End Sub

    Private Sub btAddStudio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddStudio.Click
        ' Focusing the name combo lets the user type straight into the new blank studio.
        AddStudio()
        comboStudioNames.Focus()
    End Sub

    Private Sub AddStudio()
        ' A blank second column is added so SubItems(1) exists for comboStudioTypes_TextChanged.
        ' Selecting and focusing the row makes it the target of both studio combos.
        Dim mNewStudio As ListViewItem = listStudios.Items.Add("")
        mNewStudio.SubItems.Add("")
        mNewStudio.Tag = New clsCCVStudio
        mNewStudio.Selected = True
        listStudios.FocusedItem = mNewStudio
    End Sub

    Private Sub ShowStudio(ByVal CCVStudio As clsCCVStudio)
        ' The type is shown through GetString, but comboStudioTypes_TextChanged stores the combo
        ' text back into Type unchanged.
        comboStudioNames.Text = CCVStudio.Name
        comboStudioTypes.Text = GetString(CCVStudio.Type)
    End Sub

    Private Sub listStudios_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles listStudios.ItemSelectionChanged
        ' Only selection loads a studio into the combos; deselection events are ignored.
        If e.IsSelected Then
            ShowStudio(e.Item.Tag)
        End If
    End Sub

    Private Sub btRemoveStudio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemoveStudio.Click
        If listStudios.FocusedItem Is Nothing Then Return
        ' Removes the focused row, not every selected row.
        listStudios.Items.Remove(listStudios.FocusedItem)
    End Sub

    Private Sub btAddSubtitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddSubtitle.Click
        If Not comboSubtitle.Text = "" And Not listSubtitles.Items.Contains(comboSubtitle.Text) = True Then
            listSubtitles.Items.Add(comboSubtitle.Text)
        End If
    End Sub

    Private Sub comboSubtitle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles comboSubtitle.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Not comboSubtitle.Text = "" And Not listSubtitles.Items.Contains(comboSubtitle.Text) = True Then
                listSubtitles.Items.Add(comboSubtitle.Text)
            End If
        End If
    End Sub

    Private Sub comboSubtitle_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboSubtitle.SelectionChangeCommitted
        If Not comboSubtitle.Text = "" And Not listSubtitles.Items.Contains(comboSubtitle.Text) = True Then
            listSubtitles.Items.Add(comboSubtitle.Text)
        End If
    End Sub

    Private Sub btRemoveSubtitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemoveSubtitle.Click
        If listSubtitles.SelectedItem Is Nothing Then Return
        listSubtitles.Items.Remove(listSubtitles.SelectedItem)
    End Sub

    Private Sub comboStudioNames_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboStudioNames.TextChanged
        ' Typing a name with no focused studio creates one first, so the text always lands in a
        ' studio object and in the row's first column.
        If listStudios.FocusedItem Is Nothing Then AddStudio()
        Dim mStudio As clsCCVStudio = listStudios.FocusedItem.Tag
        mStudio.Name = comboStudioNames.Text
        listStudios.FocusedItem.Text = comboStudioNames.Text
    End Sub

    Private Sub comboStudioTypes_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboStudioTypes.TextChanged
        ' Unlike the name combo, a type change with no focused studio is dropped.
        If listStudios.FocusedItem Is Nothing Then Return
        Dim mStudio As clsCCVStudio = listStudios.FocusedItem.Tag
        mStudio.Type = comboStudioTypes.Text
        listStudios.FocusedItem.SubItems(1).Text = comboStudioTypes.Text
    End Sub

    Private Sub comboCollectionType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboCollectionType.SelectedIndexChanged
        ' The candidate list depends on collection type, so it is rebuilt on every change.
        UpdateAvailableParentProfiles()
    End Sub

    Private Sub btPasteFrontCover_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPasteFrontCover.Click
        If mIsEpisode Then
            ' True pastes the front cover; the ID is the episode or profile ID by mode, and both
            ' pictures refresh only when the paste reports success.
            If PasteCoverImageFromClipboard(mCCVEpisode.EpisodeID, True) = True Then
                ShowCovers(mCCVEpisode.EpisodeID, picFrontCover, picBackCover)
            End If
        Else
            If PasteCoverImageFromClipboard(mCCVProfile.ProfileID, True) = True Then
                ShowCovers(mCCVProfile.ProfileID, picFrontCover, picBackCover)
            End If
        End If
    End Sub

    Private Sub btPasteBackCover_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPasteBackCover.Click
        If mIsEpisode Then
            ' False targets the back cover; otherwise the same as the front paste handler.
            If PasteCoverImageFromClipboard(mCCVEpisode.EpisodeID, False) = True Then
                ShowCovers(mCCVEpisode.EpisodeID, picFrontCover, picBackCover)
            End If
        Else
            If PasteCoverImageFromClipboard(mCCVProfile.ProfileID, False) = True Then
                ShowCovers(mCCVProfile.ProfileID, picFrontCover, picBackCover)
            End If
        End If
    End Sub

    Private Sub btBrowseFrontCover_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBrowseFrontCover.Click
        BrowseCover(True)
    End Sub

    ''' <summary>
    ''' Resolves the ID by mode, then offers only existing .jpg files; covers refresh only when the
    ''' dialog returns OK and CopyCover succeeds. IsFront is passed through to CopyCover.
    ''' </summary>
    Private Sub BrowseCover(ByVal IsFront As Boolean)
        Dim mProfileID As String
        If mIsEpisode Then
            mProfileID = mCCVEpisode.EpisodeID
        Else
            mProfileID = mCCVProfile.ProfileID
        End If
        Dim mFileDialog As OpenFileDialog = New OpenFileDialog
        mFileDialog.Title = GetString("Browse for cover image")
        mFileDialog.CheckFileExists = True
        mFileDialog.Filter = GetString("Image Files") & "|*.jpg"
        If mFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If CopyCover(mProfileID, mFileDialog.FileName, IsFront) = True Then
                If mIsEpisode Then
                    ShowCovers(mCCVEpisode.EpisodeID, picFrontCover, picBackCover)
                Else
                    ShowCovers(mCCVProfile.ProfileID, picFrontCover, picBackCover)
                End If
            End If
        End If
    End Sub

    Private Sub btBrowseBackCover_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBrowseBackCover.Click
        BrowseCover(False)
    End Sub
End Class
