' Menu handlers of the main form that move collection data in and out of the database object mDB.
' They cover jumping to a profile, importing and exporting awards, aliases and SQL queries, and
' exporting DVD Profiler, Viewer, TV-series and whole-table files. Most long operations follow the
' same sequence: collect a selection, ask for a path, create a frmProgress window, attach its
' methods to mDB's progress events, make one mDB call, raise a final "Finished" info message, then
' detach the handlers. The handlers treat the first control of every tabColList page as a ListView
' whose item Tags hold clsCCVProfile objects. They share mDB, mTools and the form's bInclude…
' flags, which select what the exports contain.
Imports CCViewerDb
Imports CCViewerUI
Imports FastColoredTextBoxNS
Imports Microsoft.WindowsAPICodePack
Imports Microsoft.WindowsAPICodePack.Dialogs

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Profiles"
    ''' <summary>
    ''' Titles for the combo come only from the "All" tab, whatever tab is selected. The entered
    ''' text is first compared with each title for an exact match. Only if no title matches is it
    ''' searched for inside each UPC, with hyphens removed. The first hit is displayed, and no hit
    ''' does nothing.
    ''' </summary>
    Private Sub mnuGotoProfile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuGotoProfile.Click
        Dim mList As ListView
        Dim mText As String
        Dim mTitleList As New List(Of String)

        mList = tabColList.TabPages("All").Controls.Item(0)
        For Each mItem As ListViewItem In mList.Items
            mTitleList.Add(GetTitle(mItem.Tag))
        Next

        mText = mTools.InputCombo(GetString("Please enter title or UPC"), ComboBoxStyle.DropDown, mTitleList, GetString("Go to profile"), Me, "")
        ' A cancelled dialog returns Nothing and an empty entry has nothing to search for, so both
        ' end here before any lookup.
        If mText Is Nothing Then Exit Sub
        If mText = "" Then Exit Sub

        mList = tabColList.TabPages("All").Controls.Item(0)
        For Each mItem As ListViewItem In mList.Items
            ' All titles are checked before any UPC. A title match therefore wins even when an
            ' earlier item's UPC happens to contain the same text.
            If GetTitle(mItem.Tag) = mText Then
                DisplayColItemByObject(mItem.Tag)
                Exit Sub
            End If
        Next
        Dim mProfile As clsCCVProfile
        For Each mItem As ListViewItem In mList.Items
            mProfile = CType(mItem.Tag, clsCCVProfile)
            ' Hyphens are stripped from the UPC but not from the input. For example, UPC
            ' "0-12345-67890-1" becomes "012345678901", so "4567" matches but "45-67" does not.
            If mProfile.UPC.Replace("-", "").Contains(mText) Then
                DisplayColItemByObject(mItem.Tag)
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Several files can be chosen and are imported one after another. The progress window stays
    ''' subscribed for the whole batch, so every file reports into the same window.
    ''' </summary>
    Private Sub mnuImportAwards_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuImportAwards.Click
        Dim mOFD As New OpenFileDialog
        Dim mProg As frmProgress

        mOFD.Filter = GetString("Award File(s)") & "|*.xml;*.7z;*.txt;*.csv"
        mOFD.Title = GetString("Import Awards")
        mOFD.Multiselect = True

        If mOFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            mProg = New frmProgress

            ' Handlers are attached before the import runs so that mDB's events reach this window.
            ' They are removed afterwards so later mDB operations do not keep driving a window
            ' that belongs to this import.
            AddHandler mDB.EVT_MAX_VALUE_SET, AddressOf mProg.ProgressSetMaxValue
            AddHandler mDB.EVT_ITEM_PROCESSED, AddressOf mProg.ProgressIncrease
            AddHandler mDB.EVT_SUBINFO, AddressOf mProg.AddSubInfo
            AddHandler mDB.EVT_INFO, AddressOf mProg.AddInfo

            mProg.Text = GetString("Importing Awards...")
            mProg.Show(Me)
            ' Refresh paints the window before the imports run in this same method, so it is
            ' visible while they work.
            mProg.Refresh()

            For Each mFile In mOFD.FileNames
                mDB.ImportAward(CStr(mFile))
            Next
            ' "Finished" is sent through mDB's own info event so it appears in the progress
            ' window. It must come before the handlers are removed.
            mDB.RaiseEventInfo(GetString("Finished"))

            RemoveHandler mDB.EVT_MAX_VALUE_SET, AddressOf mProg.ProgressSetMaxValue
            RemoveHandler mDB.EVT_ITEM_PROCESSED, AddressOf mProg.ProgressIncrease
            RemoveHandler mDB.EVT_SUBINFO, AddressOf mProg.AddSubInfo
            RemoveHandler mDB.EVT_INFO, AddressOf mProg.AddInfo
        End If
    End Sub
    ''' <summary>
    ''' Opens the award editor modelessly and hands it the same mDB instance this form uses.
    ''' </summary>
    Private Sub mnuEditAwards_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditAwards.Click
        Dim mfrmAward As New frmEditAwards(mDB)
        mfrmAward.Show()
    End Sub
    ''' <summary>
    ''' MustUpgrade marks the need to pull in values saved by an earlier application version.
    ''' Clearing it and saving at once makes Upgrade run only once, not at every start.
    ''' </summary>
    Private Sub UpgradeMySettings()
        If My.Settings.MustUpgrade Then
            My.Settings.Upgrade()
            My.Settings.MustUpgrade = False
            My.Settings.Save()
        End If
    End Sub
    ''' <summary>
    ''' Clicking a tab selects and shows the first item of that tab's list. An empty list leaves the
    ''' current display unchanged.
    ''' </summary>
    Private Sub tabColList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tabColList.Click
        Dim mList As ListView
        Dim mItem As ListViewItem

        mList = tabColList.SelectedTab.Controls(0)
        If mList.Items.Count > 0 Then
            mItem = mList.Items(0)

            ' Setting both the focused and the selected item makes the list look as if the user
            ' had picked the item. DisplayColItemByObject then shows its profile.
            mList.FocusedItem = mItem
            mItem.Selected = True
            DisplayColItemByObject(mItem.Tag)
        End If
    End Sub
#End Region

#Region "Export"
    Private Sub mnuExportProfiler3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExportProfiler3.Click
        ExportProfiler(3)
    End Sub
    ''' <summary>
    ''' Checked items are collected from every tab. If none are checked, the whole collection from
    ''' mDB.GetProfiles is exported instead. ProfilerVersion only shapes the dialog title and the
    ''' export type: 2 maps to DVDProfilerLatest, and any other value, including 3, maps to
    ''' DVDProfiler31.
    ''' </summary>
    Private Sub ExportProfiler(ByVal ProfilerVersion As Integer)
        Dim mSFD As SaveFileDialog
        Dim mProfiles As New clsCCVProfiles
        Dim mTabPage As TabPage
        Dim mList As ListView
        Dim mProfile As clsCCVProfile
        Dim mItem As ListViewItem
        Dim mProg As frmProgress
        Dim mType As clsCCVDB.CCVExportType

        For Each mTabPage In tabColList.TabPages
            mList = mTabPage.Controls(0)
            For Each mItem In mList.CheckedItems
                mProfile = mItem.Tag
                ' A profile can be checked on more than one tab. Contains skips any profile
                ' already collected, so it is added only once.
                If Not mProfiles.Contains(mProfile) Then
                    mProfiles.AddProfile(mProfile)
                End If
            Next
        Next

        mSFD = New SaveFileDialog

        If mProfiles.Count > 0 Then
            ' The version number is formatted in before translation, so GetString looks up the
            ' complete sentence, for example "...DVD Profiler 3 collection".
            mSFD.Title = GetString(String.Format("Export selected profiles as DVD Profiler {0} collection", ProfilerVersion))
        Else
            mSFD.Title = GetString(String.Format("Export all profiles as DVD Profiler {0} collection", ProfilerVersion))
            ' With no checked items, mProfiles is replaced by the full collection, so
            ' ExportProfiles always gets an explicit profile list.
            mProfiles = mDB.GetProfiles
        End If

        mSFD.FileName = "collection"
        ' The filter offers .xml, .7z and .zip, but no filter index is passed on. ExportProfiles
        ' receives only the chosen path, with its extension.
        mSFD.Filter = GetString("DVD Profiler Collection File") & "|*.xml|" & GetString("Compressed DVD Profiler Collection File") & "|*.7z|" & GetString("Zipped DVD Profiler Collection File") & "|*.zip"

        If mSFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            mProg = New frmProgress

            AddHandler mDB.EVT_MAX_VALUE_SET, AddressOf mProg.ProgressSetMaxValue
            AddHandler mDB.EVT_ITEM_PROCESSED, AddressOf mProg.ProgressIncrease
            AddHandler mDB.EVT_INFO, AddressOf mProg.AddInfo

            mProg.Text = GetString("Export DVD Profiler collection file...")
            mProg.Show(Me)
            mProg.Refresh()

            mType = clsCCVDB.CCVExportType.DVDProfiler31
            If ProfilerVersion = 2 Then
                mType = clsCCVDB.CCVExportType.DVDProfilerLatest
            End If
            ' The four form-level flags decide whether awards, additional infos, covers and
            ' episodes go into the file.
            mDB.ExportProfiles(mSFD.FileName, mType, mProfiles, bIncludeAwardsInProfilerExport, bIncludeAdditionalInfosInProfilerExport, bIncludeCoversInExport, bIncludeEpisodesInProfilerExport)
            mDB.RaiseEventInfo(GetString("Finished"))

            RemoveHandler mDB.EVT_MAX_VALUE_SET, AddressOf mProg.ProgressSetMaxValue
            RemoveHandler mDB.EVT_ITEM_PROCESSED, AddressOf mProg.ProgressIncrease
            RemoveHandler mDB.EVT_INFO, AddressOf mProg.AddInfo
        End If
    End Sub

    ''' <summary>
    ''' Collects checked profiles from all tabs the same way as ExportProfiler. With none checked,
    ''' it calls the ExportViewer overload that takes no list instead of fetching all profiles here.
    ''' </summary>
    Private Sub mnuExportViewerCollection_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExportViewerCollection.Click
        Dim mSFD As SaveFileDialog
        Dim mProfiles As New clsCCVProfiles
        Dim mTabPage As TabPage
        Dim mList As ListView
        Dim mProfile As clsCCVProfile
        Dim mItem As ListViewItem
        Dim mProg As frmProgress

        For Each mTabPage In tabColList.TabPages
            mList = mTabPage.Controls(0)
            For Each mItem In mList.CheckedItems
                mProfile = mItem.Tag
                If Not mProfiles.Contains(mProfile) Then
                    mProfiles.AddProfile(mProfile)
                End If
            Next
        Next


        mSFD = New SaveFileDialog
        If mProfiles.Count > 0 Then
            mSFD.Title = GetString("Export selected profiles as Viewer collection")
        Else
            mSFD.Title = GetString("Export all profiles as Viewer collection")
        End If
        mSFD.FileName = "CCVCollection"
        ' .7z is listed first, so a compressed file is the dialog's default choice.
        mSFD.Filter = GetString("Compressed Viewer Collection File") & "|*.7z|" & GetString("Viewer Collection File") & "|*.xml"

        If mSFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            mProg = New frmProgress

            AddHandler mDB.EVT_MAX_VALUE_SET, AddressOf mProg.ProgressSetMaxValue
            AddHandler mDB.EVT_ITEM_PROCESSED, AddressOf mProg.ProgressIncrease
            AddHandler mDB.EVT_INFO, AddressOf mProg.AddInfo
            AddHandler mDB.EVT_SUBINFO, AddressOf mProg.AddSubInfo

            mProg.Text = GetString("Export Viewer collection file...")
            mProg.Show(Me)
            mProg.Refresh()

            If mProfiles.Count > 0 Then
                mDB.ExportViewer(mSFD.FileName, mProfiles, bIncludeCoversInExport)
            Else
                mDB.ExportViewer(mSFD.FileName, bIncludeCoversInExport)
            End If
            mDB.RaiseEventInfo(GetString("Finished"))

            RemoveHandler mDB.EVT_MAX_VALUE_SET, AddressOf mProg.ProgressSetMaxValue
            RemoveHandler mDB.EVT_ITEM_PROCESSED, AddressOf mProg.ProgressIncrease
            RemoveHandler mDB.EVT_INFO, AddressOf mProg.AddInfo
            RemoveHandler mDB.EVT_SUBINFO, AddressOf mProg.AddSubInfo
        End If
    End Sub
    Private Sub mnuExportTVCollection_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExportTVCollection.Click
        ExportTVCollection(False)
    End Sub
    ''' <summary>
    ''' Only the menu handler above calls this, and it passes False. For a normal export the user
    ''' picks series and may tick "all info", which sets mCompleteInfo. The Android path skips
    ''' selection, leaves mSeries empty and passes only the file name.
    ''' </summary>
    Private Sub ExportTVCollection(ByVal ForAndroid As Boolean)
        Dim mSFD As SaveFileDialog
        Dim mSeries As List(Of String) = New List(Of String)
        Dim mCompleteInfo As Boolean = False
        Dim mfrmSelect As frmSelection
        Dim mShow As clsCCVTVShow
        Dim sTitle As String
        Dim mProg As frmProgress

        If Not ForAndroid Then
            mfrmSelect = New frmSelection()
            mfrmSelect.Text = GetString("Select TV Series to export")
            For Each mShow In mDB.GetTVShows
                sTitle = GetTitle(mShow)
                mfrmSelect.AddItem(sTitle, mShow.SeriesID, GetSortTitle(mShow))
            Next
            mfrmSelect.SetCheckboxText(GetString("Include all info (including personal info)"))
            ' Cancelling the selection ends the export before any file dialog is shown.
            If mfrmSelect.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
            mSeries = mfrmSelect.ListIDs
            mCompleteInfo = mfrmSelect.CheckBoxChecked
        End If

        mSFD = New SaveFileDialog
        mSFD.Title = GetString("Export TV Series Collection")
        ' With exactly one series chosen, its ID becomes the default file name, with "Key_" and
        ' spaces removed. For example, "Key_AB 12" becomes "AB12". The Android path always has an
        ' empty list, so it uses a fixed name.
        If mSeries.Count = 1 Then
            mSFD.FileName = mSeries(0).Replace("Key_", "").Replace(" ", "")
        Else
            If ForAndroid Then
                mSFD.FileName = "CCVTVAndroid"
            Else
                mSFD.FileName = "CCVTVCollection"
            End If
        End If
        If ForAndroid Then
            mSFD.Filter = GetString("TV Series Collection File") & "|*.xml"
        Else
            mSFD.Filter = GetString("Compressed TV Series Collection File") & "|*.7z|" & GetString("TV Series Collection File") & "|*.xml"
        End If

        If mSFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            mProg = New frmProgress

            AddHandler mDB.EVT_MAX_VALUE_SET, AddressOf mProg.ProgressSetMaxValue
            AddHandler mDB.EVT_ITEM_PROCESSED, AddressOf mProg.ProgressIncrease
            AddHandler mDB.EVT_INFO, AddressOf mProg.AddInfo
            AddHandler mDB.EVT_SUBINFO, AddressOf mProg.AddSubInfo

            mProg.Text = GetString("Export TV Series collection file...")
            mProg.Show(Me)
            mProg.Refresh()

            If ForAndroid Then
                mDB.ExportTVCollectionForAndroid(mSFD.FileName)
            Else
                ' mSeries holds the IDs ticked in the selection dialog, not titles, because
                ' AddItem received SeriesID as each item's ID.
                mDB.ExportTVCollection(mSFD.FileName, mSeries, mCompleteInfo)
            End If
            mDB.RaiseEventInfo(GetString("Finished"))

            RemoveHandler mDB.EVT_MAX_VALUE_SET, AddressOf mProg.ProgressSetMaxValue
            RemoveHandler mDB.EVT_ITEM_PROCESSED, AddressOf mProg.ProgressIncrease
            RemoveHandler mDB.EVT_INFO, AddressOf mProg.AddInfo
            RemoveHandler mDB.EVT_SUBINFO, AddressOf mProg.AddSubInfo
        End If
    End Sub
#End Region

#Region "Updates"
    ''' <summary>
    ''' The TV shows are updated first so that the list and the collection count are rebuilt from
    ''' the refreshed data.
    ''' </summary>
    Private Sub mnuUpdateTVSeries_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuUpdateTVSeries.Click
        mTools.UpdateTVShows()
        ListAllTVShows()
        UpdateCollectionCount()
    End Sub
    Private Sub mnuUpdateAwards_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuUpdateAwards.Click
        ' Downloads the "Award" data category, passing the form's VersionString along.
        mTools.DownloadCCVData("Award", VersionString)
    End Sub
#End Region

#Region "Database"
    ''' <summary>
    ''' Writes the database tables to .7z or .xml with the same progress-window subscription as the
    ''' other exports.
    ''' </summary>
    Private Sub mnuExportDatabaseTables_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExportDatabaseTables.Click
        Dim mProg As frmProgress
        Dim mSFD As New SaveFileDialog

        mSFD.Title = GetString("Export Database Tables")
        mSFD.FileName = "CCV_DatabaseTables"
        mSFD.Filter = GetString("Compressed Database Tables XML File") & "|*.7z|" & GetString("Database Tables XML File") & "|*.xml"

        If mSFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            mProg = New frmProgress

            AddHandler mDB.EVT_MAX_VALUE_SET, AddressOf mProg.ProgressSetMaxValue
            AddHandler mDB.EVT_ITEM_PROCESSED, AddressOf mProg.ProgressIncrease
            AddHandler mDB.EVT_INFO, AddressOf mProg.AddInfo
            AddHandler mDB.EVT_SUBINFO, AddressOf mProg.AddSubInfo

            mProg.Text = GetString("Export Database Tables XML File...")
            mProg.Show(Me)
            mProg.Refresh()

            ' bIncludeCoversInExport is passed for both Boolean arguments, so both depend on that
            ' single form flag.
            mDB.ExportDatabaseTables(mSFD.FileName, bIncludeCoversInExport, bIncludeCoversInExport)
            mDB.RaiseEventInfo(GetString("Finished"))

            RemoveHandler mDB.EVT_MAX_VALUE_SET, AddressOf mProg.ProgressSetMaxValue
            RemoveHandler mDB.EVT_ITEM_PROCESSED, AddressOf mProg.ProgressIncrease
            RemoveHandler mDB.EVT_INFO, AddressOf mProg.AddInfo
            RemoveHandler mDB.EVT_SUBINFO, AddressOf mProg.AddSubInfo
        End If
    End Sub
    ''' <summary>
    ''' The combo holds "&lt;All Awards&gt;" followed by every distinct award name from the Awards
    ''' table, in name order. Choosing the first entry passes an empty award name to ExportAwards.
    ''' </summary>
    Private Sub mnuExportAwards_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExportAwards.Click
        Dim mfrmAward As frmInputCombo
        Dim mAward As String
        Dim mSFD As SaveFileDialog

        mfrmAward = New frmInputCombo(ComboBoxStyle.DropDownList)
        mfrmAward.Text = GetString("Award Export")
        mfrmAward.LabelText = GetString("Select award to export")
        mfrmAward.AddItem(GetString("<All Awards>"))
        mfrmAward.AddBySQL(mDB.OpenRecordSet("SELECT DISTINCT Award FROM Awards ORDER BY Award"))
        mfrmAward.InputText = GetString("<All Awards>")
        If mfrmAward.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

        mAward = mfrmAward.InputText
        ' "<All Awards>" was added through GetString, so the chosen text is passed through
        ' GetRevString before it is compared with the untranslated literal.
        If GetRevString(mAward) = "<All Awards>" Then
            mAward = ""
        End If

        mSFD = New SaveFileDialog
        mSFD.Title = GetString("Export Awards")
        If mAward = "" Then
            mSFD.FileName = "Awards"
        Else
            ' Spaces in the award name become underscores for the default file name. For example,
            ' "Best Picture" becomes "Best_Picture".
            mSFD.FileName = mAward.Replace(" ", "_")
        End If
        mSFD.Filter = GetString("Compressed Awards XML File") & "|*.7z|" & GetString("Awards XML File") & "|*.xml|" & GetString("Awards Text File") & "|*.txt|" & GetString("Zipped Awards XML File") & "|*.zip"

        If mSFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            mDB.ExportAwards(mSFD.FileName, mAward)
            ' This export has no progress window. A message box signals the end once ExportAwards
            ' returns.
            MsgBox(GetString("Export finished!"))
        End If
    End Sub
    ''' <summary>
    ''' Each query's name serves as its display text, ID and sort key. The names ticked in the
    ''' dialog are looked up again in the full query set, and only those queries are written. If OK
    ''' is pressed with nothing ticked, an empty set is exported.
    ''' </summary>
    Private Sub mnuExportSQLQueries_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExportSQLQueries.Click
        Dim mSFD As SaveFileDialog
        Dim mfrmSelect As New frmSelection()
        Dim mQueries, mExport As clsCCVSQLQueries
        Dim mQuery As clsCCVSQLQuery

        mfrmSelect.Text = GetString("Select SQL Queries to export")
        mQueries = mDB.GetSQLQueries()
        For Each mQuery In mQueries
            mfrmSelect.AddItem(mQuery.Name, mQuery.Name, mQuery.Name)
        Next
        If mfrmSelect.ShowDialog = Windows.Forms.DialogResult.OK Then
            mSFD = New SaveFileDialog
            mSFD.Title = GetString("Export SQL Queries")
            mSFD.FileName = "SQL_Queries"
            mSFD.Filter = GetString("SQL Queries XML") & "|*.xml|" & GetString("Compressed SQL Queries XML") & "|*.7z"

            If mSFD.ShowDialog = Windows.Forms.DialogResult.OK Then
                mExport = New clsCCVSQLQueries
                ' ListIDs returns names here, because AddItem above used mQuery.Name as the ID, so
                ' GetItemByName can resolve them.
                For Each mName In mfrmSelect.ListIDs
                    mExport.AddSQLQuery(mQueries.GetItemByName(mName))
                Next
                mDB.ExportSQLQueries(mSFD.FileName, mExport)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Imports one file with no progress window. A message box appears once ImportSQLQueries
    ''' returns.
    ''' </summary>
    Private Sub mnuImportSQLQueries_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuImportSQLQueries.Click
        Dim mOFD As New OpenFileDialog

        mOFD.Title = GetString("Import SQL Queries")
        mOFD.Filter = GetString("SQL Queries XML") & "|*.xml;*.7z"

        If mOFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            mDB.ImportSQLQueries(mOFD.FileName)
            MsgBox(GetString("Import finished!"))
        End If
    End Sub
    Private Sub mnuUpdateSQLQueries_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuUpdateSQLQueries.Click
        ' Downloads the "SQL Queries" data category with the form's VersionString.
        mTools.DownloadCCVData("SQL Queries", VersionString)
    End Sub
    Private Sub mnuExportAliases_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExportAliases.Click
        Dim mSFD As New SaveFileDialog

        mSFD.Title = GetString("Export Aliases")
        mSFD.FileName = "Alias"
        mSFD.Filter = GetString("Alias XML") & "|*.xml|" & GetString("Compressed Alias XML") & "|*.7z|" & GetString("Alias Text File") & "|*.txt"

        If mSFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' No progress window here either. The message box appears after ExportAliases returns.
            mDB.ExportAliases(mSFD.FileName)
            MsgBox(GetString("Export finished!"))
        End If
    End Sub
    ''' <summary>
    ''' Accepts .xml, .7z or .txt files and reports progress through a frmProgress window like the
    ''' other imports.
    ''' </summary>
    Private Sub mnuImportAliases_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuImportAliases.Click
        Dim mOFD As New OpenFileDialog
        Dim mProg As frmProgress

        mOFD.Title = GetString("Import Aliases")
        mOFD.Filter = GetString("Alias XML") & "|*.xml;*.7z;*.txt"

        If mOFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            mProg = New frmProgress

            AddHandler mDB.EVT_MAX_VALUE_SET, AddressOf mProg.ProgressSetMaxValue
            AddHandler mDB.EVT_ITEM_PROCESSED, AddressOf mProg.ProgressIncrease
            AddHandler mDB.EVT_INFO, AddressOf mProg.AddInfo
            ' Here the sub-info event is routed to AddInfo, not AddSubInfo, so sub-messages show
            ' as main info lines. The matching RemoveHandler must name AddInfo as well, or that
            ' subscription would stay attached.
            AddHandler mDB.EVT_SUBINFO, AddressOf mProg.AddInfo

            mProg.Text = GetString("Import Alias XML File...")
            mProg.Show(Me)
            mProg.Refresh()

            mDB.ImportAliases(mOFD.FileName)
            mDB.RaiseEventInfo(GetString("Finished"))

            RemoveHandler mDB.EVT_MAX_VALUE_SET, AddressOf mProg.ProgressSetMaxValue
            RemoveHandler mDB.EVT_ITEM_PROCESSED, AddressOf mProg.ProgressIncrease
            RemoveHandler mDB.EVT_INFO, AddressOf mProg.AddInfo
            RemoveHandler mDB.EVT_SUBINFO, AddressOf mProg.AddInfo
        End If
    End Sub
#End Region

End Class
