' Fills the filter menu from saved SQL queries and script files, and builds a "Filtered"
' collection tab from tag filters. It also manages a person's headshot files on disk: cycling
' through numbered alternates, swapping one into the primary slot, and downloading new ones.
' Further handlers list overdue loans, toggle cast, crew and event locks, edit common-name aliases
' and forward sort menu clicks. Shared state ties these together: iHeadshotCounter is the number
' suffix of the headshot in picHeadshot (0 means the unsuffixed primary file), and
' mCurrentHeadShotCredit holds the shown person's name in element 0 and birth year in element 1.
' mLastSelectedProfileOrEpisode is the object whose locks the context menus edit, and alias edits
' change both the Alias table and mDB.CrossLinks so the two stay in step.
Option Explicit On
Imports CCViewerDb
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the dynamic part of the filter menu, so it can be called again whenever queries or
    ''' scripts change. Each entry's Tag tells LoadFilteredList whether the text names a stored SQL
    ''' query or a script file.
    ''' </summary>
    Private Sub LoadFilters()
        Dim objItem As ToolStripItem
        Dim objSQLQuery As clsCCVSQLQuery
        Dim strFilterPath As String
        Dim strFilterName As String

        ' Walks backwards so removing an item does not shift the indexes still to be visited.
        ' Items with an empty Name are the ones added below, because DropDownItems.Add(text) sets
        ' no Name; named designer items are kept.
        For i As Integer = mnuFilterProfiles.DropDownItems.Count - 1 To 0 Step -1
            objItem = mnuFilterProfiles.DropDownItems.Item(i)
            If objItem.Name = vbNullString Then
                RemoveHandler objItem.Click, AddressOf LoadFilteredList
                mnuFilterProfiles.DropDownItems.Remove(objItem)
            End If
        Next
        ' Only queries flagged as filters get a menu entry, shown under their translated name.
        For Each objSQLQuery In mDB.GetSQLQueries
            If objSQLQuery.IsFilter Then
                objItem = mnuFilterProfiles.DropDownItems.Add(GetString(objSQLQuery.Name))
                objItem.Tag = "SQL"
                AddHandler objItem.Click, AddressOf LoadFilteredList
            End If
        Next
        ' A script counts as a filter only if its text mentions ccvdb.filteredprofileids, compared
        ' case-insensitively; its file name without the extension becomes the menu text.
        Dim strFiles() As String = System.IO.Directory.GetFiles(DocFolder & "Scripts", "*.ccv-s")
        Dim sList As New System.Collections.Generic.List(Of String)

        For Each strFilterPath In strFiles
            Dim strLine As String = System.IO.File.ReadAllText(strFilterPath)
            If strLine.ToLower.Contains("ccvdb.filteredprofileids") Then
                strFilterName = System.IO.Path.GetFileNameWithoutExtension(strFilterPath)
                objItem = mnuFilterProfiles.DropDownItems.Add(GetString(strFilterName))
                objItem.Tag = "Script"
                AddHandler objItem.Click, AddressOf LoadFilteredList
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the tag filter dialog and, on OK, refills the Filtered tab with every profile that
    ''' passes the chosen tags, then switches to that tab.
    ''' </summary>
    Private Sub mnuFilterByTags_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFilterByTags.Click
        Dim objfrmFilter As New frmFilter
        If objfrmFilter.ShowDialog = DialogResult.OK Then
            Dim objTab As TabPage
            ' The Filtered tab is created on first use; its first control is taken to be the
            ' ListView that LoadColTab puts there.
            If Not tabColList.TabPages.ContainsKey("Filtered") Then
                LoadColTab("Filtered")
            End If
            objTab = tabColList.TabPages.Item("Filtered")
            Dim objlist As ListView
            objlist = objTab.Controls(0)
            ' BeginUpdate/EndUpdate suspend redrawing while the list is cleared and refilled.
            objlist.BeginUpdate()
            objlist.ShowGroups = True
            objlist.Groups.Clear()
            objlist.Items.Clear()
            Dim objFilters As clsFilters
            objFilters = objfrmFilter.Filters
            Dim objProfiles As clsCCVProfiles
            objProfiles = mDB.GetProfiles
            ' Profiles are sorted by title first, so items are added in title order before
            ' grouping.
            objProfiles.SortByTitle(mnuUseOriginalTitle.Checked, mnuUseCustomTitle.Checked)
            For Each objProfile As clsCCVProfile In objProfiles
                Dim bConditionIsTrue As Boolean
                ' In AND mode the profile starts as passing and the first missing tag fails it; in
                ' OR mode it starts as failing and the first matching tag passes it. Example:
                ' profile tags {A, B} with filters A and C fails under AND at C and passes under
                ' OR at A. With no filters, AND admits every profile and OR admits none. Filter
                ' types other than tags leave the result unchanged.
                bConditionIsTrue = objFilters.ConditionAND
                For Each objFilter As clsFilter In objFilters
                    Select Case objFilter.FilterType
                        Case clsFilter.enmFilterType.enuTags
                            If objFilters.ConditionAND Then
                                If objProfile.Tags.Contains(objFilter.FilterValue) Then

                                Else
                                    bConditionIsTrue = False
                                    ' Exit For leaves only the inner filter loop; the outer loop
                                    ' goes on to the next profile.
                                    Exit For
                                End If
                            Else
                                If objProfile.Tags.Contains(objFilter.FilterValue) Then
                                    bConditionIsTrue = True
                                    Exit For
                                End If
                            End If
                    End Select
                Next
                If bConditionIsTrue Then
                    InitProfileListItem(objlist, objProfile, False)
                End If
            Next
            ' Groups are built once all matching items are in the list.
            GroupListItems(objlist, 2)
            objlist.EndUpdate()
            UpdateCollectionCount()
            tabColList.SelectedTab = tabColList.TabPages.Item("Filtered")
        End If
        objfrmFilter.Dispose()
    End Sub

    ''' <summary>
    ''' Acts only when no headshot image is shown and a person is known. It then opens a web image
    ''' search for that person's common name in the default browser, with spaces turned into '+'.
    ''' </summary>
    Private Sub picHeadshot_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picHeadshot.DoubleClick
        If Not picHeadshot.ImageLocation = vbNullString Then

        Else
            If mCurrentHeadShotCredit(0) <> vbNullString Then
                Dim strName As String
                strName = mDB.GetCommonName(mCurrentHeadShotCredit(0), mCurrentHeadShotCredit(1))
                Dim ph As System.Diagnostics.Process
                ph = System.Diagnostics.Process.Start("http://images.google.com/images?q=" & strName.Replace(" ", "+"))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each left click shows the next alternate headshot and wraps back to the primary. Example: at
    ''' counter 0 with X.jpg shown, the base is X and the counter becomes 1; X_1.jpg is shown if it
    ''' exists, otherwise the counter resets to 0 and X.jpg is shown again. At counter 2 the
    ''' "_2.jpg" suffix is stripped, so X_3.jpg is tried next.
    ''' </summary>
    Private Sub picHeadshot_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picHeadshot.MouseDown
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        If Not picHeadshot.ImageLocation = vbNullString Then
            Dim strLocation As String
            strLocation = picHeadshot.ImageLocation.Replace(".jpg", "")
            ' When an alternate is shown, its own "_N.jpg" suffix must be removed to get back the
            ' base path.
            If iHeadshotCounter > 0 Then
                strLocation = picHeadshot.ImageLocation.Replace("_" & CStr(iHeadshotCounter) & ".jpg", "")
            End If
            iHeadshotCounter += 1
            If System.IO.File.Exists(strLocation & "_" & CStr(iHeadshotCounter) & ".jpg") Then
                strLocation = strLocation & "_" & CStr(iHeadshotCounter)
            Else
                iHeadshotCounter = 0
            End If
            strLocation = strLocation & ".jpg"
            ' A failed load is reported to the user rather than raised.
            Try
                picHeadshot.ImageLocation = strLocation
            Catch ex As Exception
                MessageBox.Show(GetString("Error loading headshot ""{0}""!", strLocation))
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Swaps the shown alternate with the primary file by going through a "_temp" name, because
    ''' File.Move throws when the destination already exists. Example: with counter 2, X.jpg and
    ''' X_2.jpg trade contents. The picture then points at the primary, so the counter resets to 0.
    ''' </summary>
    Private Sub cmnuMakePrimaryHeadshot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuMakePrimaryHeadshot.Click
        Dim strMainHeadshot As String
        strMainHeadshot = picHeadshot.ImageLocation.Replace("_" & CStr(iHeadshotCounter) & ".jpg", ".jpg")
        Dim strMainHeadshotCounter As String
        strMainHeadshotCounter = picHeadshot.ImageLocation
        System.IO.File.Move(strMainHeadshot, strMainHeadshot & "_temp")
        System.IO.File.Move(strMainHeadshotCounter, strMainHeadshot)
        System.IO.File.Move(strMainHeadshot & "_temp", strMainHeadshotCounter)
        iHeadshotCounter = 0
        picHeadshot.ImageLocation = strMainHeadshot
    End Sub

    Private Sub contextPicHeadshot_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles contextPicHeadshot.Opening
        ' Making a file primary only makes sense for an alternate (counter above 0), and editing
        ' needs an image. Downloading, searching and pasting need a known person, because they
        ' build on mCurrentHeadShotCredit.
        If iHeadshotCounter > 0 And picHeadshot.ImageLocation <> vbNullString Then
            cmnuMakePrimaryHeadshot.Enabled = True
        Else
            cmnuMakePrimaryHeadshot.Enabled = False
        End If
        If picHeadshot.ImageLocation = vbNullString Then
            cmnuEditHeadshot.Enabled = False
        Else
            cmnuEditHeadshot.Enabled = True
        End If

        If mCurrentHeadShotCredit(0) = vbNullString Then
            cmnuDownloadHeadshot.Enabled = False
            cmnuSearchHeadshots.Enabled = False
            cmnuPasteHeadshot.Enabled = False
        Else
            cmnuDownloadHeadshot.Enabled = True
            cmnuSearchHeadshots.Enabled = True
            cmnuPasteHeadshot.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Prefills the prompt with clipboard text only if it ends in ".jpg", a case-sensitive check.
    ''' </summary>
    Private Sub cmnuDownloadHeadshot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuDownloadHeadshot.Click
        Dim strURL As String
        strURL = Clipboard.GetText
        If strURL Is Nothing Then strURL = ""
        If Not strURL.EndsWith(".jpg") Then strURL = ""
        strURL = mTools.InputText(GetString("Please enter URL or file path of new headshot:"), "Headshot Path", strURL, Me)
        ' Nothing means the prompt was cancelled, and an empty entry also aborts.
        If strURL Is Nothing Then Exit Sub
        If strURL = vbNullString Then Exit Sub
        DownloadHeadshot(strURL)
    End Sub

    ''' <summary>
    ''' Quotes are stripped so a pasted quoted path still works. The new file never overwrites an
    ''' existing headshot.
    ''' </summary>
    Private Sub DownloadHeadshot(ByVal URL As String)
        URL = URL.Replace("""", "")
        Dim iCounter As Integer
        Dim sLocalFile As String
        sLocalFile = GetNextHeadshotFileName(iCounter)
        If mTools.DownloadFile(URL, sLocalFile) Then
            picHeadshot.ImageLocation = sLocalFile
            ' The counter is committed only after a successful download, so a failed download
            ' leaves the current picture and counter untouched.
            iHeadshotCounter = iCounter
        End If
    End Sub

    ''' <summary>
    ''' Returns the primary headshot path if that file is free; otherwise it returns the first
    ''' unused "_N" path and sets Counter to N. Example: with X.jpg and X_1.jpg present, Counter
    ''' becomes 2 and X_2.jpg is returned. When the primary is free, Counter is left as the caller
    ''' passed it, which is 0 from DownloadHeadshot.
    ''' </summary>
    Private Function GetNextHeadshotFileName(ByRef Counter As Integer) As String
        Dim strLocalFile As String
        strLocalFile = mDB.GetHeadshotFilePath(mCurrentHeadShotCredit(0), CInt(mCurrentHeadShotCredit(1)))
        If System.IO.File.Exists(strLocalFile) Then
            strLocalFile = strLocalFile.Replace(".jpg", "")
            Counter = 1
            While System.IO.File.Exists(strLocalFile & "_" & CStr(Counter) & ".jpg")
                Counter = Counter + 1
            End While
            strLocalFile = strLocalFile & "_" & CStr(Counter) & ".jpg"
        End If
        Return strLocalFile
    End Function

    ''' <summary>
    ''' Deletes the focused episode only after a Yes answer; No and Cancel do nothing. The list item
    ''' is removed before the database row, and whichever item then has focus is reselected.
    ''' </summary>
    Private Sub cmnuRemoveEpisode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuRemoveEpisode.Click
        Dim objProfile As clsCCVEpisode
        objProfile = listEpisodes.FocusedItem.Tag
        If MsgBox(GetString("Delete episode '{0}'?", GetTitle(objProfile)), vbYesNoCancel, GetString("Delete Episode")) = MsgBoxResult.Yes Then
            listEpisodes.Items.Remove(listEpisodes.FocusedItem)
            mDB.RemoveEpisode(objProfile.EpisodeID)
            If Not listEpisodes.FocusedItem Is Nothing Then
                listEpisodes.FocusedItem.Selected = True
            End If
            ' Refreshes the TV show title list so it reflects the removed episode.
            UpdateTVShowTitleList()
        End If
    End Sub

    Private Sub mnuShowLoanDue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShowLoanDue.Click
        ShowLoanDue(True)
    End Sub

    ''' <summary>
    ''' Builds a throwaway dialog listing titles that are on loan and past due. When ShowEmpty is
    ''' False, the dialog is skipped if nothing is overdue.
    ''' </summary>
    Private Sub ShowLoanDue(ByVal ShowEmpty As Boolean)
        Dim objForm As New Form
        Dim objList As New ListView
        objForm.Controls.Add(objList)
        objList.Dock = DockStyle.Fill
        objList.View = View.Details
        objList.GridLines = True
        objList.FullRowSelect = True
        objForm.Size = New Size(800, 400)
        objForm.ShowIcon = False
        objForm.ShowInTaskbar = False
        ' Each of the four columns gets a quarter of the list's client width; the "due from"
        ' column holds the borrower's name.
        objList.Columns.Add(GetString("Title due"), Convert.ToInt32(objList.ClientSize.Width / 4))
        objList.Columns.Add(GetString("UPC"), Convert.ToInt32(objList.ClientSize.Width / 4))
        objList.Columns.Add(GetString("due from"), Convert.ToInt32(objList.ClientSize.Width / 4))
        objList.Columns.Add(GetString("day(s) overdue"), Convert.ToInt32(objList.ClientSize.Width / 4))
        Dim strLoanedToUser As String
        Dim dtLoanedToDate As Date
        Dim iDaysOverdue As Integer
        Dim objItem As ListViewItem
        For Each objProfile As clsCCVProfile In mDB.GetProfiles
            strLoanedToUser = ""
            ' Events are read in order, so the last "Borrowed" not followed by a "Returned"
            ' decides the current borrower, and a later "Returned" clears it.
            For Each objEvent As clsCCVEvent In objProfile.Events
                If objEvent.EventType = "Borrowed" Then
                    strLoanedToUser = objEvent.UserName
                    dtLoanedToDate = objEvent.Timestamp
                ElseIf objEvent.EventType = "Returned" Then
                    strLoanedToUser = ""
                End If
            Next
            If strLoanedToUser <> vbNullString AndAlso Now > objProfile.LoanInfo.LoanDue Then
                ' DateDiff with "d" counts day boundaries crossed. Example: due on the 10th and
                ' checked on the 13th gives 3.
                iDaysOverdue = DateDiff("d", objProfile.LoanInfo.LoanDue, Now)
                objItem = objList.Items.Add(GetTitle(objProfile))
                objItem.ToolTipText = GetTitle(objProfile)
                objItem.SubItems.Add(objProfile.UPC)
                objItem.SubItems.Add(strLoanedToUser)
                ' Left-padding to five characters makes a text sort of this column follow numeric
                ' order for values up to five digits, for example "   12" sorts after "    3".
                objItem.SubItems.Add(iDaysOverdue.ToString.PadLeft(5, " "c))
            End If
        Next
        objList.ListViewItemSorter = New CCViewerUI.ListViewColumnSorter
        ' Sorts by the overdue column, descending, so the longest-overdue titles come first.
        mTools.ListViewColumnSort(objList, 3, SortOrder.Descending)
        objForm.Text = GetString("Titles due to be returned")
        If ShowEmpty Or objList.Items.Count > 0 Then
            objForm.ShowDialog()
        End If
        objForm.Dispose()
    End Sub

    ''' <summary>
    ''' Cancels the menu when nothing is selected; otherwise the check mark mirrors whether "Events"
    ''' is in the selection's Locks. objInfo is typed Object, so Locks is resolved at run time and
    ''' works for both profiles and episodes.
    ''' </summary>
    Private Sub contextListEvents_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles contextListEvents.Opening
        Dim objInfo As Object = mLastSelectedProfileOrEpisode
        If objInfo Is Nothing Then
            e.Cancel = True
        Else
            cmnuLockEvents.Checked = objInfo.Locks.Contains("Events")
        End If
    End Sub

    ''' <summary>
    ''' The check mark is flipped first and then decides whether the lock is added or removed. The
    ''' object is saved to the database at once.
    ''' </summary>
    Private Sub cmnuLockEvents_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuLockEvents.Click
        If mLastSelectedProfileOrEpisode Is Nothing Then Exit Sub
        cmnuLockEvents.Checked = Not cmnuLockEvents.Checked
        Dim objInfo As Object = mLastSelectedProfileOrEpisode
        Dim objLocks As clsCCVLocks
        objLocks = objInfo.Locks
        If cmnuLockEvents.Checked Then
            objLocks.Add("Events")
        Else
            objLocks.Remove("Events")
        End If
        mDB.SaveToDB(objInfo)
    End Sub

    ''' <summary>
    ''' Edits the common name that cross-links a credit, keyed in mDB.CrossLinks as the lowercase
    ''' full name, "|", and the birth year. Cancelling or entering the same name (ignoring case)
    ''' changes nothing, and an empty entry removes the link.
    ''' </summary>
    Private Sub AddAlias(ByVal CCVCredit As clsCCVCredit)
        Dim strExistingCommonName As String
        Dim strCommonName As String
        strExistingCommonName = mDB.GetCommonName(CCVCredit.FullName, CCVCredit.BirthYear.ToString)
        strCommonName = mTools.InputText(GetString("Enter the 'common' name for cross-linking:"),
                                         GetString("Enter Common Name for {0}", CCVCredit.FullName),
                                         strExistingCommonName, Me)

        If strCommonName Is Nothing Then Exit Sub
        If strCommonName.ToLower = strExistingCommonName.ToLower Then Exit Sub
        If strCommonName = vbNullString Then
            'Remove Crosslink
            If mDB.CrossLinks.ContainsKey(LCase(CCVCredit.FullName) & "|" & CCVCredit.BirthYear) Then
                mDB.ExecuteSQL("DELETE FROM Alias WHERE AliasName = '" & ReplaceApos(CCVCredit.FullName) & "' AND BirthYear = " & CCVCredit.BirthYear)
                mDB.CrossLinks.Remove(LCase(CCVCredit.FullName) & "|" & CCVCredit.BirthYear)
            End If
        Else
            Dim strCommonNameExists As String
            ' If looking up the entered name yields a different common name, the entered name is
            ' itself linked elsewhere, so the user is told and nothing is written.
            strCommonNameExists = mDB.GetCommonName(strCommonName, CCVCredit.BirthYear)
            If strCommonNameExists.ToLower <> strCommonName.ToLower Then
                'Common name already exists
                MsgBox(GetString("{0} is already linked to {1}", strCommonName, strCommonNameExists), MsgBoxStyle.Information, GetString("Inverse Cross-Link available"))
            Else
                'Common name does not exist
                If strExistingCommonName.ToLower <> CCVCredit.FullName.ToLower Then
                    mDB.ExecuteSQL("UPDATE Alias SET CommonName = '" & ReplaceApos(strCommonName) & "' WHERE AliasName = '" & ReplaceApos(CCVCredit.FullName) & "' AND BirthYear = " & CCVCredit.BirthYear)
                    mDB.CrossLinks(CCVCredit.FullName.ToLower & "|" & CCVCredit.BirthYear) = strCommonName
                Else
                    mDB.ExecuteSQL("INSERT INTO Alias (AliasName, CommonName, BirthYear) VALUES ('" & ReplaceApos(CCVCredit.FullName) & "', '" & ReplaceApos(strCommonName) & "', " & CCVCredit.BirthYear & ")")
                    mDB.CrossLinks.Add(CCVCredit.FullName.ToLower & "|" & CCVCredit.BirthYear, strCommonName)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' List item Tags in the cast and crew lists hold the clsCCVCredit that AddAlias edits.
    ''' </summary>
    Private Sub cmnuEditCommonNameCast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuEditCommonNameCast.Click
        If listCast.FocusedItem Is Nothing Then Exit Sub
        AddAlias(listCast.FocusedItem.Tag)
    End Sub

    Private Sub cmnuEditCommonNameCrew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuEditCommonNameCrew.Click
        If listCrew.FocusedItem Is Nothing Then Exit Sub
        AddAlias(listCrew.FocusedItem.Tag)
    End Sub

    ''' <summary>
    ''' Common-name editing needs a focused credit; the lock check mark and the cancel rule follow
    ''' the same pattern as for events.
    ''' </summary>
    Private Sub contextListCast_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles contextListCast.Opening
        If listCast.FocusedItem Is Nothing Then
            cmnuEditCommonNameCast.Enabled = False
        Else
            cmnuEditCommonNameCast.Enabled = True
        End If
        Dim objInfo As Object = mLastSelectedProfileOrEpisode
        If objInfo Is Nothing Then
            e.Cancel = True
        Else
            cmnuLockCast.Checked = objInfo.Locks.Contains("Cast")
        End If
    End Sub

    Private Sub contextListCrew_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles contextListCrew.Opening
        If listCrew.FocusedItem Is Nothing Then
            cmnuEditCommonNameCrew.Enabled = False
        Else
            'find out if it's a division headline
            Dim objCredit As clsCCVCredit
            objCredit = listCrew.FocusedItem.Tag
            ' Crew division headline rows carry a Role starting with "[Div" and are not people, so
            ' they cannot get a common name.
            If objCredit.Role.StartsWith("[Div") Then 'Ok, we have a little hack here, but that shouldn't hurt. ;-)
                cmnuEditCommonNameCrew.Enabled = False
            Else
                cmnuEditCommonNameCrew.Enabled = True
            End If
        End If
        Dim objInfo As Object = mLastSelectedProfileOrEpisode
        If objInfo Is Nothing Then
            e.Cancel = True
        Else
            cmnuLockCrew.Checked = objInfo.Locks.Contains("Crew")
        End If
    End Sub

    ''' <summary>
    ''' Each sort handler takes the ListView as the first control of the selected collection tab and
    ''' passes SortCollectionBy a field name plus a direction.
    ''' </summary>
    Private Sub cmnuSortByCollectionNumberAscending_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuSortByCollectionNumberAscending.Click
        Dim objlist As ListView
        objlist = tabColList.SelectedTab.Controls.Item(0)
        SortCollectionBy(objlist, "CollectionNumber", SortOrder.Ascending)
    End Sub

    Private Sub cmnuSortByCollectionNumberDescending_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuSortByCollectionNumberDescending.Click
        Dim objlist As ListView
        objlist = tabColList.SelectedTab.Controls.Item(0)
        SortCollectionBy(objlist, "CollectionNumber", SortOrder.Descending)
    End Sub

    Private Sub cmnuSortByProductionYearAscending_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuSortByProductionYearAscending.Click
        Dim objlist As ListView
        objlist = tabColList.SelectedTab.Controls.Item(0)
        SortCollectionBy(objlist, "ProductionYear", SortOrder.Ascending)
    End Sub

    Private Sub cmnuSortByProductionYearDescending_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuSortByProductionYearDescending.Click
        Dim objlist As ListView
        objlist = tabColList.SelectedTab.Controls.Item(0)
        SortCollectionBy(objlist, "ProductionYear", SortOrder.Descending)
    End Sub

    Private Sub cmnuSortByReleaseDateAscending_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuSortByReleaseDateAscending.Click
        Dim objlist As ListView
        objlist = tabColList.SelectedTab.Controls.Item(0)
        SortCollectionBy(objlist, "ReleaseDate", SortOrder.Ascending)
    End Sub

    Private Sub cmnuSortByReleaseDateDescending_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuSortByReleaseDateDescending.Click
        Dim objlist As ListView
        objlist = tabColList.SelectedTab.Controls.Item(0)
        SortCollectionBy(objlist, "ReleaseDate", SortOrder.Descending)
    End Sub

    Private Sub cmnuSortByPurchaseDateAscending_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuSortByPurchaseDateAscending.Click
        Dim objlist As ListView
        objlist = tabColList.SelectedTab.Controls.Item(0)
        SortCollectionBy(objlist, "PurchaseDate", SortOrder.Ascending)
    End Sub

    Private Sub cmnuSortByPurchaseDateDescending_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuSortByPurchaseDateDescending.Click
        Dim objlist As ListView
        objlist = tabColList.SelectedTab.Controls.Item(0)
        SortCollectionBy(objlist, "PurchaseDate", SortOrder.Descending)
    End Sub

    Private Sub cmnuSortByLastWatchedDateAscending_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuSortByLastWatchedDateAscending.Click
        Dim objlist As ListView
        objlist = tabColList.SelectedTab.Controls.Item(0)
        SortCollectionBy(objlist, "LastWatchedDate", SortOrder.Ascending)
    End Sub

    Private Sub cmnuSortByLastWatchedDateDescending_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuSortByLastWatchedDateDescending.Click
        Dim objlist As ListView
        objlist = tabColList.SelectedTab.Controls.Item(0)
        SortCollectionBy(objlist, "LastWatchedDate", SortOrder.Descending)
    End Sub

    ''' <summary>
    ''' Opens the crosslink editor as a modal dialog.
    ''' </summary>
    Private Sub mnuEditCrosslinks_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditCrosslinks.Click
        Dim objfrmEditCrosslinks As New frmEditCrosslinks
        objfrmEditCrosslinks.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs the same image search as double-clicking the picture, but whether or not an image is
    ''' shown; the menu item is enabled only when a person is known.
    ''' </summary>
    Private Sub cmnuSearchHeadshots_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuSearchHeadshots.Click
        Dim strName As String
        strName = mDB.GetCommonName(mCurrentHeadShotCredit(0), mCurrentHeadShotCredit(1))
        Dim ph As System.Diagnostics.Process
        ph = System.Diagnostics.Process.Start("http://images.google.com/images?q=" & strName.Replace(" ", "+"))
    End Sub

End Class
