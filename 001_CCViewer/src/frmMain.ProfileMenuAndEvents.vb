' Drives the main form's profile context menu, the batch commands that act on profiles flagged
' (checked) in any collection tab, the adding and removing of events, and the loading of filtered
' lists. Opening the context menu builds child-profile entries whose Tag holds a ProfileID, which
' GotoChildProfile_Click passes on to DisplayColItem. The flagged commands walk every tab's first
' control as a ListView, take the clsCCVProfile from each checked item's Tag, change it and save
' it through mDB. Event commands act on mLastSelectedProfileOrEpisode and redraw via ShowEvents.
Imports CCViewerDb
Imports CCViewerUI

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The menu is recomputed on every opening from GetCurrentlySelectedProfile. With no selected
    ''' profile, the edit and lock items are disabled and the child and parent entries are hidden.
    ''' </summary>
    Private Sub contextListProfile_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles contextListProfile.Opening

        Dim objProfile As CCViewerDb.clsCCVProfile = GetCurrentlySelectedProfile()

		If objProfile Is Nothing Then
            cmnuEditProfile.Enabled = False
            cmnuEditIMDbLink.Enabled = False
            cmnuEditLink.Enabled = False
            cmnuEditAdditionalInfo.Enabled = False
            cmnuLocksProfile.Enabled = False
            cmnuChildProfiles.Visible = False
            cmnuGotoParent.Visible = False
        Else
            cmnuEditProfile.Enabled = True
            cmnuEditIMDbLink.Enabled = True
            cmnuEditLink.Enabled = True
            cmnuEditAdditionalInfo.Enabled = True
            cmnuLocksProfile.Enabled = True

            ' The child submenu appears only when the profile has boxset children.
            If objProfile.BoxsetChilds.Count = 0 Then
                cmnuChildProfiles.Visible = False
            Else
                cmnuChildProfiles.Visible = True
                ' The submenu is rebuilt on each opening, so the old entries must be cleared first
                ' or they would pile up, one set per opening.
                cmnuChildProfiles.DropDownItems.Clear()

                'nach Original titel sortieren
                objProfile.BoxsetChilds.SortByTitle(Globals.bUseOriginalTitle, Globals.bUseCustomTitle)
                For Each objChildProfile As CCViewerDb.clsCCVProfile In objProfile.BoxsetChilds
                    ' Menu text treats a single & as a mnemonic marker, so it is doubled. For
                    ' example, a title "A&B" would otherwise show as "AB" with B underlined.
                    Dim mnuChildProfiles As ToolStripMenuItem = cmnuChildProfiles.DropDownItems.Add(GetTitle(objChildProfile).Replace("&", "&&"))
                    ' The Tag keeps the child's ProfileID so the click handler can find the
                    ' profile without looking up the title.
                    mnuChildProfiles.Tag = objChildProfile.ProfileID
                    AddHandler mnuChildProfiles.Click, AddressOf GotoChildProfile_Click
                Next
            End If

            ' An empty Parent string means the profile has no parent. Otherwise the Parent value
            ' is kept in the menu item's Tag.
            If objProfile.Parent = "" Then
                cmnuGotoParent.Visible = False
            Else
                cmnuGotoParent.Visible = True
                cmnuGotoParent.Tag = objProfile.Parent
            End If
        End If

        ' Only a tab named exactly "Filtered" hides Add and Remove; a tab named "FilteredTV" does
        ' not match this test.
        Dim strTabName As String = tabColList.SelectedTab.Name
        Dim blnFilteredList As Boolean = False
        If strTabName = "Filtered" Then blnFilteredList = True
        cmnuAddProfile.Visible = Not blnFilteredList
        cmnuRemoveProfile.Visible = Not blnFilteredList
	End Sub

	Private Sub GotoChildProfile_Click(ByVal sender As Object, ByVal e As EventArgs)

		'um Profil anzuzeigen
		Dim mnuMargin As ToolStripMenuItem = sender
		' This is the ProfileID stored in the Tag when the submenu was built in
		' contextListProfile_Opening.
		Dim strColItem As String = mnuMargin.Tag

		DisplayColItem(strColItem)
	End Sub

	Private Sub cmnuPasteCoverImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmnuPasteCoverImage.Click

		If GetCurrentlySelectedProfile() Is Nothing Then Return

		' Through late binding, sender.Owner is the menu that holds this item, and its
		' SourceControl is the control that was right-clicked. That tells front from back.
		Dim objParent As Object = sender.Owner

		Dim pic As PictureBox = objParent.SourceControl

		' Only picFrontCover counts as front; any other source control pastes as the back cover.
		If pic.Name = "picFrontCover" Then
			PasteCoverImageFromClipboard(GetCurrentlySelectedProfile().ProfileID, True)
		Else
			PasteCoverImageFromClipboard(GetCurrentlySelectedProfile().ProfileID, False)
		End If

		' Both covers are redrawn for the profile so the pasted image shows at once.
		ShowCovers(GetCurrentlySelectedProfile().ProfileID, picFrontCover, picBackCover)

	End Sub

	Private Sub mnuEditFlaggedCollectionType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditFlaggedCollectionType.Click

		Dim strSelectedColType As String

		Dim colColTypes As New List(Of String)


		' The existing non-empty collection types are offered in translated form; the choice is
		' mapped back with GetRevString before use.
		For Each strColType As Object In mDB.OpenRecordSet("SELECT DISTINCT ColType FROM Profiles WHERE ColType <> '' ORDER BY 1").Rows
			colColTypes.Add(GetString(strColType("ColType").ToString))
		Next

		'Neuen Typen hinzufügen
        strSelectedColType = mTools.InputCombo(GetString("Enter new collection type:"), ComboBoxStyle.DropDown, colColTypes, GetString("Collection Type"), Me, "")

		' A Nothing result means the dialog gave no choice, and then nothing is changed.
		If strSelectedColType IsNot Nothing Then
			'ggf. Typ übernehmen, übersetzen und gleich zurück     
			strSelectedColType = GetRevString(strSelectedColType)

            ' The tab key is the untranslated type name. A missing tab is created first so that
            ' re-adding profiles has a place to go.
            If Not tabColList.TabPages.ContainsKey(strSelectedColType) Then LoadColTab(strSelectedColType)

            ' BeginUpdate is called here once per tab, and the matching EndUpdate comes in the
            ' second loop over the tabs.
            For Each tabCol As TabPage In tabColList.TabPages
				Dim lstView As ListView = tabCol.Controls(0)

				lstView.BeginUpdate()
				For Each CglistViewitem As ListViewItem In lstView.CheckedItems

					Dim objProfile As clsCCVProfile = CglistViewitem.Tag

					objProfile.CollectionType = strSelectedColType

					'neu gruppieren
					RemoveProfileFromLists(objProfile)


                    objProfile.Save()
					'wieder einlesen
					InitProfile(objProfile)
				Next
			Next

			For Each tabCol As TabPage In tabColList.TabPages

                Dim lstView As ListView = tabCol.Controls(0)
                ' Every tab except TV_Shows is regrouped with the argument 2, and each tab then
                ' ends its update.
                If tabCol.Name <> "TV_Shows" Then
                    GroupListItems(lstView, 2)
                End If
                lstView.EndUpdate()
			Next
			' Tab counts change when profiles move between types, so they are refreshed after all
			' the moves.
			UpdateCollectionCount()

		End If

	End Sub

	Private Sub mnuEditFlaggedLocks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditFlaggedLocks.Click

		Dim strSelectedLock As String
		Dim objLock As clsCCVLocks = New clsCCVLocks
		Dim colLocks As New List(Of String)

		' Each available lock is shown translated. DropDownList restricts the choice to these
		' entries, so GetRevString can map the choice back to a known lock.
		For Each strTmpLock As String In objLock.AvailableLocks
			colLocks.Add(GetString(strTmpLock))
		Next

		strSelectedLock = mTools.InputCombo(GetString("Select Lock which you want to set for flagged profiles"), ComboBoxStyle.DropDownList, colLocks, GetString("Select Lock"), Me, "")

		If strSelectedLock IsNot Nothing Then

			strSelectedLock = GetRevString(strSelectedLock)

			'über alle tabs
			For Each tabCol As TabPage In tabColList.TabPages
                Dim lstView As ListView = tabCol.Controls(0)
                ' Checked items are gathered from every tab, not just the visible one.
                For Each CglistViewitem As ListViewItem In lstView.CheckedItems
                    Dim objProfile As clsCCVProfile = CglistViewitem.Tag
                    'setze Lock
                    objProfile.Locks.Add(strSelectedLock)
                    ' Each profile is saved at once after the lock is added. The lists are not
                    ' regrouped, since locks do not affect grouping here.
                    mDB.SaveToDB(objProfile)
                Next
            Next

		End If

	End Sub

	Private Sub mnuUnlockFlaggedProfiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUnlockFlaggedProfiles.Click

		Dim strSelectedLock As String
		Dim objLock As clsCCVLocks = New clsCCVLocks
		Dim colLocks As New List(Of String)

		For Each strTmpLock As String In objLock.AvailableLocks
			colLocks.Add(GetString(strTmpLock))
		Next

		' Same flow as setting a lock, but the chosen lock is removed from each flagged profile.
		strSelectedLock = mTools.InputCombo(GetString("Select Lock which you want to remove for flagged profiles"), ComboBoxStyle.DropDownList, colLocks, GetString("Select Lock"), Me, "")

		If strSelectedLock IsNot Nothing Then

			strSelectedLock = GetRevString(strSelectedLock)

			'über alle tabs
			For Each tabCol As TabPage In tabColList.TabPages
                Dim lstView As ListView = tabCol.Controls(0)
                For Each CglistViewitem As ListViewItem In lstView.CheckedItems
                    Dim objProfile As clsCCVProfile = CglistViewitem.Tag
                    'entferne Lock
                    objProfile.Locks.Remove(strSelectedLock)
                    mDB.SaveToDB(objProfile)
                Next
            Next
		End If

	End Sub

	Private Sub mnuImportIMDBData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportIMDBData.Click

		Dim dlgResult As DialogResult
		Dim strWarning As String = ""
		strWarning &= vbCrLf & "trivia.list(.gz)"
		strWarning &= vbCrLf & "goofs.list(.gz)"
		strWarning &= vbCrLf & "plot.list(.gz)"
		strWarning &= vbCrLf & "mpaa-ratings-reasons.list(.gz)"
		strWarning &= vbCrLf & "aka-titles.list(.gz)"
		strWarning &= vbCrLf & "alternate-versions.list(.gz)"
		strWarning &= vbCrLf & "crazy-credits.list(.gz)"
		strWarning &= vbCrLf & "movie-links.list(.gz)"
		strWarning &= vbCrLf & "quotes.list(.gz)"
		strWarning &= vbCrLf & "soundtracks.list(.gz)"
		strWarning &= vbCrLf & "taglines.list(.gz)"
		strWarning &= vbCrLf & "aka-names.list(.gz)"

        ' Yes opens the download page and then goes on to the file picker; No goes straight to the
        ' file picker; Cancel aborts.
        dlgResult = MsgBox(GetString("With this you can import some of the data provided by IMDb as plain text files") & vbCrLf & GetString("Supported are the following files:") & strWarning & vbCrLf & vbCrLf & GetString("Go to their download page now?"), MsgBoxStyle.YesNoCancel, GetString("Import IMDb Data"))

		If dlgResult = DialogResult.Cancel Then
			Exit Sub
		End If
		If dlgResult = DialogResult.Yes Then
			Dim strURL As String = "http://www.imdb.com/interfaces#plain"
			Process.Start(strURL)
		End If

		Dim dlgOpenFile As OpenFileDialog = New OpenFileDialog()
        dlgOpenFile.Filter = GetString("IMDb Data File") & "|*.list;*.gz"
        dlgOpenFile.Title = GetString("Please select the IMDb file for import")
        dlgOpenFile.FileName = ""

		If dlgOpenFile.ShowDialog(Me) = DialogResult.OK Then

			Dim frmTmpProgress As New frmProgress

			' The progress form listens to mDB's progress events during the import.
			AddHandler mDB.EVT_MAX_VALUE_SET, AddressOf frmTmpProgress.ProgressSetMaxValue
			AddHandler mDB.EVT_INFO, AddressOf frmTmpProgress.AddInfo
			AddHandler mDB.EVT_SUBINFO, AddressOf frmTmpProgress.AddSubInfo
			AddHandler mDB.EVT_SET_PROGRESS, AddressOf frmTmpProgress.ProgressPercentage
			Try

            frmTmpProgress.Text = GetString("Importing IMDb Data...")
            frmTmpProgress.Show(Me)
            frmTmpProgress.Refresh()
            mDB.ImportIMDbData(dlgOpenFile.FileName)
			Finally

			' The handlers are removed in Finally so that later mDB events no longer reach this
			' progress form, even when the import throws.
			RemoveHandler mDB.EVT_MAX_VALUE_SET, AddressOf frmTmpProgress.ProgressSetMaxValue
			RemoveHandler mDB.EVT_SET_PROGRESS, AddressOf frmTmpProgress.ProgressPercentage
			RemoveHandler mDB.EVT_INFO, AddressOf frmTmpProgress.AddInfo
			RemoveHandler mDB.EVT_SUBINFO, AddressOf frmTmpProgress.AddSubInfo
			End Try

		End If

	End Sub

    Private Sub cmnuRemoveProfile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmnuRemoveProfile.Click
        RemoveProfile()
    End Sub

    Private Sub mnuRemoveFlaggedProfiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemoveFlaggedProfiles.Click

        ' Only an explicit Yes deletes; No and Cancel both leave the collection unchanged.
        If MsgBox(GetString("Are you sure that you want to delete all selected profiles from the collection?"), MsgBoxStyle.YesNoCancel, GetString("Remove Selected Profiles")) = MsgBoxResult.Yes Then
            For Each tabCol As TabPage In tabColList.TabPages
                Dim lstView As ListView = tabCol.Controls(0)
                For Each CglistViewitem As ListViewItem In lstView.CheckedItems
                    ' Each checked item's Tag, the profile itself, is handed to RemoveProfile.
                    RemoveProfile(CglistViewitem.Tag)
                Next
                ' Turning off CheckBoxes ends flag mode for each tab once its profiles are
                ' removed.
                lstView.CheckBoxes = False
            Next

            Dim tabCurrent As TabPage = tabColList.SelectedTab
            Dim lstCurrent As ListView = tabCurrent.Controls(0)

            ' The focused item in the current tab is re-selected so that the detail view has a
            ' profile to show after the deletions.
            If lstCurrent.FocusedItem IsNot Nothing Then
                lstCurrent.FocusedItem.Selected = True
            End If

        End If
    End Sub

    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F8 toggles between no skin and the last skin used. It does nothing if no skin was ever
        ' used.
        If e.KeyCode = Keys.F8 Then

            'skin?
            If mLastSkin = "" Then Exit Sub

            If CurrentSkin = "" Then
                CurrentSkin = mLastSkin
                EnableSkin(True)
            Else
                CurrentSkin = ""
                EnableSkin(False)
            End If

            ' The current item is reloaded so the new skin state takes effect in the detail view.
            LoadCurrentlySelectedProfileOrEpisode()
        End If
    End Sub

    Private Sub cmnuAddEvent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmnuAddEvent.Click
        AddEvent()
    End Sub

    Private Sub AddEvent()

        'event zum Sammelobjekt hinzufügen

        Dim frmTmp As New frmEvent()
        ' Events go to the last selected item, which may be a profile or an episode, and are only
        ' added when the dialog returns OK.
        If frmTmp.ShowDialog(Me) = DialogResult.OK Then
            'zum letzten profil hinzufügen
            Dim objAddToObject As Object = mLastSelectedProfileOrEpisode

            'neue Events
            Dim objCCVEvents As CCViewerDb.clsCCVEvents = frmTmp.CCVEvents

            'Objektevents
            Dim objLastCCVEvents As CCViewerDb.clsCCVEvents = objAddToObject.Events

            ' Each new event is appended. A Borrowed event on a profile also sets LoanDue to its
            ' timestamp plus intLoanPeriod days; for example, a timestamp on day 1 with a period
            ' of 14 gives day 15.
            For Each objCCVEvent As CCViewerDb.clsCCVEvent In objCCVEvents
                objLastCCVEvents.AddEvent(objCCVEvent)

                'Ausleihkram
                If objCCVEvent.EventType = "Borrowed" Then
                    If TypeOf objAddToObject Is clsCCVProfile Then
                        Dim objLoanInfo As CCViewerDb.clsCCVLoanInfo = objAddToObject.LoanInfo
                        objLoanInfo.LoanDue = objCCVEvent.Timestamp.AddDays(intLoanPeriod)
                        objLoanInfo.User = objCCVEvent.User
                        ' LoanInfo is read, changed and assigned back, so the change is applied
                        ' through the profile's own setter.
                        objAddToObject.LoanInfo = objLoanInfo
                    End If
                End If
            Next

            objAddToObject.Events = objLastCCVEvents
            ' Episodes are saved as they are, while profiles also get LastEdited set to the
            ' current time before saving.
            If TypeOf objAddToObject Is clsCCVEpisode Then
                mDB.SaveToDB(objAddToObject)
            Else
                objAddToObject.LastEdited = Now
                mDB.SaveToDB(objAddToObject)
            End If

            'dies zeigt dann auch die Events
            ShowEvents(objAddToObject.Events)
        End If
    End Sub

    Private Sub cmnuRemoveEvent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmnuRemoveEvent.Click

        If MsgBox(GetString("Do want to delete selected event?"), MsgBoxStyle.YesNoCancel, GetString("Delete Event")) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        Dim objTmpObject As Object = mLastSelectedProfileOrEpisode

        ' The grid shows a translated copy (ShowEvents), so the event is taken from the item's own
        ' events at the same row.
        Dim objTmpCCVEvents As CCViewerDb.clsCCVEvents = objTmpObject.Events
        ' The event is picked by the grid's current row index, so this relies on the grid rows
        ' matching the order of the item's Events.
        Dim objTmpCCVEvent As clsCCVEvent = objTmpCCVEvents(gridEvents.CurrentRow.Index)

        If objTmpCCVEvent.EventType = "Borrowed" Then
            ' Only profiles carry loan info. Removing a Borrowed event resets LoanDue to the fixed
            ' date given here and leaves User unchanged.
            If TypeOf objTmpObject Is clsCCVProfile Then
                Dim objLoanInfo As CCViewerDb.clsCCVLoanInfo = objTmpObject.LoanInfo
                objLoanInfo.LoanDue = New Date(1899, 12, 30)
                objTmpObject.LoanInfo = objLoanInfo
            End If
        End If

        objTmpCCVEvents.Remove(objTmpCCVEvent)

        objTmpObject.Events = objTmpCCVEvents

        If TypeOf objTmpObject Is clsCCVEpisode Then
            mDB.SaveToDB(objTmpObject)
        Else
            objTmpObject.LastEdited = Now
            mDB.SaveToDB(objTmpObject)
        End If

        ShowEvents(objTmpObject.Events)
    End Sub

    ''' <summary>
    ''' All three Add Event menu items share AddEvent, which always targets
    ''' mLastSelectedProfileOrEpisode.
    ''' </summary>
    Private Sub cmnuAddEventProfile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmnuAddEventProfile.Click
        AddEvent()
    End Sub

    Private Sub cmnuAddEventEpisode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmnuAddEventEpisode.Click
        AddEvent()
    End Sub

    Private Sub mnuRemoveFilteredList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemoveFilteredList.Click
        ' Both filtered tabs are removed if present; a missing tab is simply skipped.
        If tabColList.TabPages.ContainsKey("Filtered") Then
            tabColList.TabPages.RemoveByKey("Filtered")
        End If
        If tabColList.TabPages.ContainsKey("FilteredTV") Then
            tabColList.TabPages.RemoveByKey("FilteredTV")
        End If
    End Sub

    Private Sub LoadFilteredList(ByVal sender As System.Object, ByVal e As EventArgs)
        Dim blnOldStyle As Boolean = True

        ' A Tag of "Script" selects the script mode. Any other Tag uses the stored SQL query named
        ' by the menu text, mapped back with GetRevString.
        If sender.Tag = "Script" Then blnOldStyle = False

        Dim strSQL As String = ""
        Dim lstCGProfiles As Collection = New Collection()
        If blnOldStyle = True Then
            ' The stored statement is rewritten by ReplaceOldBoolInSQL, then passed to
            ' UserInputSQLQuery. A Nothing result cancels, and otherwise the Collection's first
            ' item (index 1) is the final SQL.
            strSQL = mDB.GetSQLQueries().GetItemByName(GetRevString(sender.Text)).Statement
            strSQL = ReplaceOldBoolInSQL(strSQL)
            lstCGProfiles = UserInputSQLQuery(strSQL, Me)
            If lstCGProfiles Is Nothing Then Exit Sub
            strSQL = lstCGProfiles(1)
        Else
            'clear filter lst
            mDB.FilteredProfileIDs.Clear()
            ' The script is read from DocFolder\Scripts\<name>.ccv-s, and the method exits quietly
            ' if that file does not exist.
            strSQL = System.IO.Path.Combine(DocFolder, "Scripts\" & GetRevString(sender.Text) & ".ccv-s")
            If Not IO.File.Exists(strSQL) Then Exit Sub
        End If

        'create tab
        If Not tabColList.TabPages.ContainsKey("Filtered") Then LoadColTab("Filtered")

        Dim tabTmp As TabPage = tabColList.TabPages("Filtered")
        Dim lstView As ListView = tabTmp.Controls(0)

        lstView.BeginUpdate()

        ' Groups and items are cleared so each run replaces the previous contents of the Filtered
        ' tab instead of adding to them.
        lstView.ShowGroups = False
        lstView.Groups.Clear()
        lstView.Items.Clear()

        Cursor = Cursors.WaitCursor
        Try

            Dim objProfiles As clsCCVProfiles = mDB.GetProfiles()

            If blnOldStyle = True Then
                For Each objTmpRow As DataRow In mDB.OpenRecordSet(strSQL).Rows
                    ' Each returned row's ProfileID is looked up in the full profile set to build
                    ' the list item.
                    InitProfileListItem(lstView, objProfiles.ItemByID(objTmpRow("ProfileID").ToString), False)
                Next
            Else
                strSQL = IO.File.ReadAllText(strSQL)

                ' After the script runs, the profiles listed in mDB.FilteredProfileIDs are added
                ' to the view.
                mScriptControl.ExecuteStatement(strSQL)

                For Each objTmpRow As String In mDB.FilteredProfileIDs
                    InitProfileListItem(lstView, objProfiles.ItemByID(objTmpRow), False)
                Next
            End If

        Catch ex As Exception
            ' An error only shows a message. The cursor reset, EndUpdate and tab switch still run,
            ' so any items added before the error stay visible.
            MessageBox.Show(ex.Message)
        End Try

        Cursor = Cursors.Default

        lstView.EndUpdate()

        tabColList.SelectedTab = tabColList.TabPages("Filtered")

		UpdateCollectionCount()

	End Sub


End Class
