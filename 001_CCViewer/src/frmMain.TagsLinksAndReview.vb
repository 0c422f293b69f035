' Menu, context-menu and mouse handlers on the main form edit the currently selected profile or
' episode and write each change straight back through mDB.SaveToDB. Tag edits flow from the
' checked nodes of treeTags into the item's tag list, links and IMDb values go into its
' AdditionalInfos, and the four review bars turn a mouse position into a score. Most handlers find
' their target either as the Tag of the focused item in the ListView that is the first control on
' the selected tab, or as the Tag of the focused item in listEpisodes.
' mLastSelectedProfileOrEpisode is the shared state that the tag tree and review bars read and
' save.
Imports System.ComponentModel
Imports CCViewerUI
Imports CCViewerDb

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub mnuRemoveUnneededBirthYears_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemoveUnneededBirthYears.Click
        ' The work runs only on Yes; both No and Cancel leave the database untouched.
        If MsgBox(GetString("Remove unneeded birth years from database?"), MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
            Dim mfrmProgress As New frmProgress
            ' Progress handlers are attached before the database call and detached after it, so
            ' the form receives the maximum value, per-item and info events only while this run
            ' lasts.
            AddHandler mDB.EVT_MAX_VALUE_SET, AddressOf mfrmProgress.ProgressSetMaxValue
            AddHandler mDB.EVT_ITEM_PROCESSED, AddressOf mfrmProgress.ProgressIncrease
            AddHandler mDB.EVT_INFO, AddressOf mfrmProgress.AddInfo
            mfrmProgress.Text = GetString("Removing unneeded birth years...")
            mfrmProgress.Show(Me)
            ' Refresh paints the progress form before the synchronous database call occupies the
            ' UI thread.
            mfrmProgress.Refresh()
            mDB.RemoveUnneededBirthYears()
            RemoveHandler mDB.EVT_MAX_VALUE_SET, AddressOf mfrmProgress.ProgressSetMaxValue
            RemoveHandler mDB.EVT_ITEM_PROCESSED, AddressOf mfrmProgress.ProgressIncrease
            RemoveHandler mDB.EVT_INFO, AddressOf mfrmProgress.AddInfo
        End If
    End Sub
    Private Sub mnuNestBoxset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNestBoxset.Click
        ' The checked state is flipped first so that ListAllProfiles reads the new setting when it
        ' rebuilds the list.
        mnuNestBoxset.Checked = Not mnuNestBoxset.Checked
        ListAllProfiles()
    End Sub

    Private Sub splitCovers_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles splitCovers.SizeChanged
        ' The division yields a Double that is converted when assigned, so an odd height such as
        ' 401 gives 200.5, which rounds to 200.
        splitCovers.SplitterDistance = splitCovers.ClientSize.Height / 2
    End Sub

    Private Sub tabOverview_SizeChanged(sender As Object, e As EventArgs) Handles tabOverview.SizeChanged
        ' Layout splits the tab top to bottom. With a tab height of 600 and webOverview.Top at 0,
        ' the overview gets 300, lblNotes sits at 320 and webNotes at 340 with height (600-340)/2
        ' = 130. lblEastereggs then sits at 490, and webEastereggs at 510 takes the remaining 90.
        webOverview.Height = tabOverview.ClientSize.Height / 2
        lblNotes.Top = webOverview.Top + webOverview.Height + 20
        webNotes.Top = lblNotes.Top + 20
        webNotes.Height = (tabOverview.ClientSize.Height - webNotes.Top) / 2
        lblEastereggs.Top = webNotes.Top + webNotes.Height + 20
        webEastereggs.Top = lblEastereggs.Top + 20
        webEastereggs.Height = tabOverview.ClientSize.Height - webEastereggs.Top
    End Sub

    Private Sub listSkins_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles listSkins.ItemChecked
        ShowSkins(mLastSelectedProfileOrEpisode)
    End Sub

    Private Sub cmnuEditIMDbLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuEditIMDbLink.Click
        ' The first control of the selected tab must be a ListView; any other control makes this
        ' assignment fail.
        Dim lv As ListView = tabColList.SelectedTab.Controls(0)
        If lv.FocusedItem Is Nothing Then Exit Sub
        Dim vProfile As clsCCVProfile = lv.FocusedItem.Tag
        ' When no IMDb entry exists, the prompt is prefilled with "tt".
        Dim InfoValue As String = vProfile.AdditionalInfos.InfoValueByName("IMDb", "tt")
        InfoValue = mTools.InputText(GetString("Enter new IMDb link:"), GetString("IMDb Link"), InfoValue, Me)
        ' A Nothing result from the prompt ends the handler before anything is changed or saved.
        If InfoValue Is Nothing Then Exit Sub
        vProfile.AdditionalInfos.AddOrUpdateInfo("IMDb", InfoValue)
        mDB.SaveToDB(vProfile)
        ShowLinks(vProfile.AdditionalInfos)
    End Sub

    Private Sub cmnuEditLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuEditLink.Click
        Dim lv As ListView = tabColList.SelectedTab.Controls(0)
        If lv.FocusedItem Is Nothing Then Exit Sub
        Dim vProfile As clsCCVProfile = lv.FocusedItem.Tag
        AddLink(vProfile, "", False)
    End Sub

    ''' <summary>
    ''' ProfileOrEpisode is late-bound, so any object that exposes AdditionalInfos and that SaveToDB
    ''' accepts works here. The combo offers every distinct existing link name, and LinkName
    ''' preselects one.
    ''' </summary>
    Private Sub AddLink(ByRef ProfileOrEpisode As Object, ByVal LinkName As String, Optional ByVal UseLinkFromClipboard As Boolean = False)
        Dim vLinkName As String
        vLinkName = mTools.InputCombo(GetString("Enter Link Name"), ComboBoxStyle.DropDown, mDB.OpenRecordSet("SELECT DISTINCT InfoName FROM AdditionalInfo WHERE InfoName <> '' AND InfoType = 'Link' ORDER BY 1"), GetString("Link Name"), Me, LinkName)
        If vLinkName Is Nothing Then Exit Sub
        Dim mInfos As clsCCVInfos = ProfileOrEpisode.AdditionalInfos
        Dim InfoValue As String = mInfos.InfoValueByName(vLinkName, "")
        ' The clipboard is consulted only when the chosen name has no value yet. Text starting
        ' with "http:" is used as the proposed URL; "https:" or anything else does not match.
        If InfoValue = "" Then
            Dim InfoValueFromClipboard As String
            InfoValueFromClipboard = Clipboard.GetText
            If InfoValueFromClipboard.StartsWith("http:") Then
                InfoValue = InfoValueFromClipboard
            Else
                UseLinkFromClipboard = False
            End If
        Else
            UseLinkFromClipboard = False
        End If
        If UseLinkFromClipboard = False Then
            ' Both callers in this file pass False, so the user always sees the prompt, prefilled
            ' from the existing value or the clipboard.
            InfoValue = mTools.InputText(GetString("Enter URL of link:"), GetString("Link URL"), InfoValue, Me)
        End If
        If InfoValue Is Nothing Then Exit Sub
        ' The "Link" type stored here is what places the name into the distinct-name list queried
        ' above.
        mInfos.AddOrUpdateInfo(vLinkName, InfoValue, "Link")
        mDB.SaveToDB(ProfileOrEpisode)
        ShowLinks(mInfos)
    End Sub

    Private Sub treeTags_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles treeTags.AfterCheck
        ' Setting Checked in code raises AfterCheck with TreeViewAction.Unknown. This guard
        ' therefore keeps the parent updates below from re-running the handler and saving once per
        ' ancestor.
        If e.Action = TreeViewAction.ByMouse Or e.Action = TreeViewAction.ByKeyboard Then
            ' Checking a node also checks every ancestor up to the root. Unchecking changes only
            ' that node and leaves its children checked.
            If e.Node.Checked Then
                Dim vParentNode As TreeNode = e.Node.Parent
                Do Until vParentNode Is Nothing
                    vParentNode.Checked = True
                    vParentNode = vParentNode.Parent
                Loop
            End If
            If mLastSelectedProfileOrEpisode Is Nothing Then Exit Sub
            Dim vTags As clsCCVTags = mLastSelectedProfileOrEpisode.Tags
            ' The tag list is rebuilt from the whole tree rather than patched, so after each click
            ' it matches exactly the set of checked nodes.
            vTags.Clear()
            FillCCVTags(treeTags.Nodes, vTags)
            mDB.SaveToDB(mLastSelectedProfileOrEpisode)
        End If
    End Sub

    ''' <summary>
    ''' The walk is depth-first in pre-order and descends into every node, so a checked child under
    ''' an unchecked parent is still added. Name takes the visible text, and FullName takes the node
    ''' key, which holds the "/"-joined path.
    ''' </summary>
    Private Sub FillCCVTags(ByRef nodes As TreeNodeCollection, ByRef CCVTags As clsCCVTags)
        For Each mNode As TreeNode In nodes
            If mNode.Checked Then
                Dim vCCVTag As New clsCCVTag
                vCCVTag.Name = mNode.Text
                vCCVTag.FullName = mNode.Name
                CCVTags.Add(vCCVTag)
            End If
            FillCCVTags(mNode.Nodes, CCVTags)
        Next

    End Sub

    Private Sub contextTreeTags_Opening(sender As Object, e As CancelEventArgs) Handles contextTreeTags.Opening
        ' Adding a child needs a selected parent. Removal is enabled only for a selected leaf, so
        ' no subtree can be removed in one step.
        If treeTags.SelectedNode Is Nothing Then
            cmnuAddChildTag.Visible = False
            cmnuRemoveTag.Enabled = False
        Else
            cmnuAddChildTag.Visible = True
            If treeTags.SelectedNode.Nodes.Count > 0 Then
                cmnuRemoveTag.Enabled = False
            Else
                cmnuRemoveTag.Enabled = True
            End If
        End If
    End Sub

    Private Sub cmnuAddTag_Click(sender As Object, e As EventArgs) Handles cmnuAddTag.Click
        Dim mName As String = mTools.InputText(GetString("Enter name of new tag"), "", "", Me)
        ' Comparing a String with = treats Nothing as equal to "", so this line already exits on
        ' both empty and Nothing input.
        If mName = "" Then Exit Sub
        If mName Is Nothing Then Exit Sub
        ' ContainsKey searches only the root collection, and a root tag's key equals its name, so
        ' duplicate checks cover root tags only.
        If treeTags.Nodes.ContainsKey(mName) Then
            MessageBox.Show(GetString("Tag name already exists"))
            Exit Sub
        End If
        treeTags.Nodes.Add(mName, mName)
    End Sub

    Private Sub cmnuAddChildTag_Click(sender As Object, e As EventArgs) Handles cmnuAddChildTag.Click
        Dim mName As String = mTools.InputText(GetString("Enter name of new tag"), "", "", Me)
        If mName = "" Then Exit Sub
        If mName Is Nothing Then Exit Sub
        ' A child key is the parent key plus "/" plus the name. Under "Genre", the name "Drama"
        ' gets key "Genre/Drama" and text "Drama", and the duplicate check covers only that
        ' parent's direct children.
        If treeTags.SelectedNode.Nodes.ContainsKey(treeTags.SelectedNode.Name & "/" & mName) Then
            MessageBox.Show(GetString("Tag name already exists"))
            Exit Sub
        End If
        treeTags.SelectedNode.Nodes.Add(treeTags.SelectedNode.Name & "/" & mName, mName)
        treeTags.SelectedNode.Expand()
    End Sub

    Private Sub revFilm_MouseClick(sender As Object, e As MouseEventArgs) Handles revFilm.MouseClick
        If mLastSelectedProfileOrEpisode Is Nothing Then Exit Sub
        ' The bar width is split into ten steps. On a 200-pixel bar, a click at X = 95 gives 95 /
        ' 20 = 9.5. The value is shown, then stored in the review and saved at once.
        revFilm.Value = e.X / (revFilm.Width / 10)
        Dim vReview As clsCCVReview = mLastSelectedProfileOrEpisode.Review
        vReview.Film = revFilm.Value
        mDB.SaveToDB(mLastSelectedProfileOrEpisode)
    End Sub
    Private Sub revVideo_MouseClick(sender As Object, e As MouseEventArgs) Handles revVideo.MouseClick
        If mLastSelectedProfileOrEpisode Is Nothing Then Exit Sub
        revVideo.Value = e.X / (revVideo.Width / 10)
        Dim vReview As clsCCVReview = mLastSelectedProfileOrEpisode.Review
        vReview.Video = revVideo.Value
        mDB.SaveToDB(mLastSelectedProfileOrEpisode)
    End Sub
    Private Sub revAudio_MouseClick(sender As Object, e As MouseEventArgs) Handles revAudio.MouseClick
        If mLastSelectedProfileOrEpisode Is Nothing Then Exit Sub
        revAudio.Value = e.X / (revAudio.Width / 10)
        Dim vReview As clsCCVReview = mLastSelectedProfileOrEpisode.Review
        vReview.Audio = revAudio.Value
        mDB.SaveToDB(mLastSelectedProfileOrEpisode)
    End Sub
    Private Sub revExtras_MouseClick(sender As Object, e As MouseEventArgs) Handles revExtras.MouseClick
        If mLastSelectedProfileOrEpisode Is Nothing Then Exit Sub
        revExtras.Value = e.X / (revExtras.Width / 10)
        Dim vReview As clsCCVReview = mLastSelectedProfileOrEpisode.Review
        vReview.Extras = revExtras.Value
        mDB.SaveToDB(mLastSelectedProfileOrEpisode)
    End Sub
    Private Sub mnuScripting_Click(sender As Object, e As EventArgs) Handles mnuScripting.Click
        ' The scripting dialog is modal, and the filters are reloaded only after it closes.
        Dim mFrmScripting As New frmScripting
        mFrmScripting.ShowDialog(Me)
        LoadFilters()
    End Sub
    ''' <summary>
    ''' MouseMove previews a score as the pointer moves, and MouseLeave restores the saved score, so
    ''' only a click changes the stored review.
    ''' </summary>
    Private Sub revFilm_MouseLeave(sender As Object, e As EventArgs) Handles revFilm.MouseLeave
        If mLastSelectedProfileOrEpisode Is Nothing Then Exit Sub
        revFilm.Value = mLastSelectedProfileOrEpisode.Review.Film
    End Sub

    Private Sub revFilm_MouseMove(sender As Object, e As MouseEventArgs) Handles revFilm.MouseMove
        ' Unlike leave and click, the preview has no selection check because it touches only the
        ' control.
        revFilm.Value = e.X / (revFilm.Width / 10)
    End Sub

    Private Sub revVideo_MouseLeave(sender As Object, e As EventArgs) Handles revVideo.MouseLeave
        If mLastSelectedProfileOrEpisode Is Nothing Then Exit Sub
        revVideo.Value = mLastSelectedProfileOrEpisode.Review.Video
    End Sub
    Private Sub revVideo_MouseMove(sender As Object, e As MouseEventArgs) Handles revVideo.MouseMove
        revVideo.Value = e.X / (revVideo.Width / 10)
    End Sub

    Private Sub revAudio_MouseLeave(sender As Object, e As EventArgs) Handles revAudio.MouseLeave
        If mLastSelectedProfileOrEpisode Is Nothing Then Exit Sub
        revAudio.Value = mLastSelectedProfileOrEpisode.Review.Audio
    End Sub
    Private Sub revAudio_MouseMove(sender As Object, e As MouseEventArgs) Handles revAudio.MouseMove
        revAudio.Value = e.X / (revAudio.Width / 10)
    End Sub

    Private Sub revExtras_MouseLeave(sender As Object, e As EventArgs) Handles revExtras.MouseLeave
        If mLastSelectedProfileOrEpisode Is Nothing Then Exit Sub
        revExtras.Value = mLastSelectedProfileOrEpisode.Review.Extras
    End Sub

    Private Sub revExtras_MouseMove(sender As Object, e As MouseEventArgs) Handles revExtras.MouseMove
        revExtras.Value = e.X / (revExtras.Width / 10)
    End Sub

    Private Sub cmnuAssignEpisodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuAssignEpisodes.Click
        AssignEpisodes()
    End Sub

    Private Sub AssignEpisodes()
        ' Both the context menu and cmnuAddEpisode on non-TV_Shows tabs reach this method.
        Dim lv As ListView = tabColList.SelectedTab.Controls(0)
        If lv.FocusedItem Is Nothing Then Exit Sub
        Dim vfrmEditEmpty As New frmEditEmpty
        vfrmEditEmpty.Text = "Assign Episodes"
        Dim vctlEditEpisodes As New ctlAssignEpisodes(mDB, bUseOriginalTitle)
        ' The editor control is hosted in the generic form's child control named "panel", which
        ' must exist.
        vfrmEditEmpty.Controls("panel").Controls.Add(vctlEditEpisodes)
        vctlEditEpisodes.Dock = DockStyle.Fill
        mDB.TranslateForm(vfrmEditEmpty, False)
        Dim vProfile As clsCCVProfile = lv.FocusedItem.Tag
        vctlEditEpisodes.DisplayEpisodes(vProfile.Episodes)
        ' Only OK writes back. The control commits its changes, the profile is stamped with the
        ' current time, then saved and reloaded. Any other result discards the dialog.
        If vfrmEditEmpty.ShowDialog = Windows.Forms.DialogResult.OK Then
            vctlEditEpisodes.UpdateEpisodes()
            vProfile.LastEdited = Now
            mDB.SaveToDB(vProfile)
            LoadProfile(vProfile)
        End If
    End Sub

    Private Sub cmnuEditAdditionalInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuEditAdditionalInfo.Click
        Dim lv As ListView = tabColList.SelectedTab.Controls(0)
        If lv.FocusedItem Is Nothing Then Exit Sub
        Dim vProfile As clsCCVProfile = lv.FocusedItem.Tag
        Dim vfrmEditEmpty As New frmEditEmpty
        vfrmEditEmpty.Text = "Edit Additional Information"
        Dim vctlEditInfos As New ctlEditInfos(mDB)
        ' Setting Parent places the editor into the "panel" container, the same way that
        ' Controls.Add does in AssignEpisodes.
        vctlEditInfos.Parent = vfrmEditEmpty.Controls("panel")
        vctlEditInfos.Dock = DockStyle.Fill
        mDB.TranslateForm(vfrmEditEmpty, False)
        vctlEditInfos.AdditionalInfos = vProfile.AdditionalInfos
        ' The edited info set replaces the profile's set only on OK, followed by a save and a
        ' reload of the profile view.
        If vfrmEditEmpty.ShowDialog = Windows.Forms.DialogResult.OK Then
            vProfile.AdditionalInfos = vctlEditInfos.AdditionalInfos
            mDB.SaveToDB(vProfile)
            LoadProfile(vProfile)
        End If
    End Sub

    Private Sub cmnuAddProfile_Click(sender As Object, e As EventArgs) Handles cmnuAddProfile.Click
        AddProfile()
    End Sub

    Private Sub mnuUpdateCharts_Click(sender As Object, e As EventArgs) Handles mnuUpdateCharts.Click
        ' The current VersionString is passed along with the "Chart" category.
        mTools.DownloadCCVData("Chart", VersionString)
    End Sub

    Private Sub mnuEditEpisode_Click(sender As Object, e As EventArgs) Handles mnuEditEpisode.Click
        ' The menu item and the context-menu item both route to the same EditEpisode method.
        EditEpisode()
    End Sub

    Private Sub cmnuEditEpisode_Click(sender As Object, e As EventArgs) Handles cmnuEditEpisode.Click
        EditEpisode()
    End Sub


    Private Sub cmnuEditIMDbLinkEpisode_Click(sender As Object, e As EventArgs) Handles cmnuEditIMDbLinkEpisode.Click
        ' Episode commands take their target from listEpisodes rather than from the collection
        ' tab's ListView.
        If listEpisodes.FocusedItem Is Nothing Then Exit Sub
        Dim vEpisode As clsCCVEpisode = listEpisodes.FocusedItem.Tag
        Dim InfoValue As String = vEpisode.AdditionalInfos.InfoValueByName("IMDb", "tt")
        InfoValue = mTools.InputText(GetString("Enter new IMDb link:"), GetString("IMDb Link"), InfoValue, Me)
        If InfoValue Is Nothing Then Exit Sub
        vEpisode.AdditionalInfos.AddOrUpdateInfo("IMDb", InfoValue)
        ' The episode itself is saved, and its links are redrawn from its own info set.
        mDB.SaveToDB(vEpisode)
        ShowLinks(vEpisode.AdditionalInfos)
    End Sub


    Private Sub cmnuEditLinkEpisode_Click(sender As Object, e As EventArgs) Handles cmnuEditLinkEpisode.Click
        If listEpisodes.FocusedItem Is Nothing Then Exit Sub
        Dim vEpisode As clsCCVEpisode = listEpisodes.FocusedItem.Tag
        ' Episode links go through the same AddLink flow as profiles, with no preset name and the
        ' prompt always shown.
        AddLink(vEpisode, "", False)
    End Sub

    Private Sub cmnuEditAdditionalInfoEpisode_Click(sender As Object, e As EventArgs) Handles cmnuEditAdditionalInfoEpisode.Click
        If listEpisodes.FocusedItem Is Nothing Then Exit Sub
        Dim vEpisode As clsCCVEpisode = listEpisodes.FocusedItem.Tag
        Dim vfrmEditEmpty As New frmEditEmpty
        vfrmEditEmpty.Text = "Edit Additional Information"
        Dim vctlEditInfos As New ctlEditInfos(mDB)
        vctlEditInfos.Parent = vfrmEditEmpty.Controls("panel")
        vctlEditInfos.Dock = DockStyle.Fill
        mDB.TranslateForm(vfrmEditEmpty, False)
        vctlEditInfos.AdditionalInfos = vEpisode.AdditionalInfos
        If vfrmEditEmpty.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' On OK, the episode's infos are replaced and saved, and the episode view is reloaded
            ' instead of the profile view.
            vEpisode.AdditionalInfos = vctlEditInfos.AdditionalInfos
            mDB.SaveToDB(vEpisode)
            LoadEpisode(vEpisode)
        End If
    End Sub

    Private Sub mnuEditCrewMapping_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditCrewMapping.Click
        Dim mfrmEditCrewMapping As New frmEditCrewMapping()
        mfrmEditCrewMapping.ShowDialog(Me)
    End Sub

    Private Sub contextListEpisode_Opening(sender As Object, e As CancelEventArgs) Handles contextListEpisode.Opening
        ' Every item-specific command is enabled only while an episode has focus.
        If listEpisodes.FocusedItem Is Nothing Then
            cmnuEditEpisode.Enabled = False
            cmnuEditIMDbLinkEpisode.Enabled = False
            cmnuEditLinkEpisode.Enabled = False
            cmnuEditAdditionalInfoEpisode.Enabled = False
            cmnuRemoveEpisode.Enabled = False
            cmnuRemoveEvent.Enabled = False
            cmnuLocksEpisode.Enabled = False
        Else
            cmnuEditEpisode.Enabled = True
            cmnuEditIMDbLinkEpisode.Enabled = True
            cmnuEditLinkEpisode.Enabled = True
            cmnuEditAdditionalInfoEpisode.Enabled = True
            cmnuRemoveEvent.Enabled = True
            cmnuRemoveEpisode.Enabled = True
            cmnuLocksEpisode.Enabled = True
        End If
        Dim bFilter As Boolean
        ' On the "FilteredTV" tab, adding and removing episodes are hidden, while editing stays
        ' available.
        Select Case tabColList.SelectedTab.Name
            Case "FilteredTV"
                bFilter = True
            Case Else
                bFilter = False
        End Select
        cmnuAddEpisode.Visible = Not bFilter
        cmnuRemoveEpisode.Visible = Not bFilter
    End Sub

    Private Sub cmnuAddEpisode_Click(sender As Object, e As EventArgs) Handles cmnuAddEpisode.Click
        ' Only the "TV_Shows" tab creates a new episode. Every other tab assigns existing episodes
        ' to the focused profile instead.
        If tabColList.SelectedTab.Name = "TV_Shows" Then
            AddEpisode()
        Else
            AssignEpisodes()
        End If
    End Sub


    Private Sub cmnuEditTVShow_Click(sender As Object, e As EventArgs) Handles cmnuEditTVShow.Click
        ' The edit and add TV-show commands hand off directly to EditTVShow and AddTVShow.
        EditTVShow()
    End Sub

    Private Sub cmnuAddTVShow_Click(sender As Object, e As EventArgs) Handles cmnuAddTVShow.Click
        AddTVShow()
    End Sub

End Class
