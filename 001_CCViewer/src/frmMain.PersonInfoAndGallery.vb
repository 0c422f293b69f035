' Main-form handlers for the person panel, headshot pasting, tag deletion, the MyMovies import,
' tag-based episode filtering, exchange rates, "last watched" and "last bought" picture strips,
' single TV show export and the image gallery. Almost every action goes through the shared mDB
' object, which loads, saves, imports and exports data and raises progress events. ShowPersonInfo
' swaps the disc-detail labels for the person panel, and ShowPersonInfoValues fills that panel
' using the rows already in listAppearances. The gallery is filled by the ThreadGallery worker,
' which LoadGallery starts for the last selected profile or episode, and the size slider starts it
' again.
Imports System.ComponentModel
Imports System.Runtime.Serialization.Formatters.Binary
Imports CCViewerDb
Imports System.Drawing.Drawing2D

Imports CCViewerUI
Imports FastColoredTextBoxNS

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the clipboard bitmap as a JPEG headshot and shows it in picHeadshot; any exception
    ''' from clipboard access or the save is reported with one generic message.
    ''' </summary>
    Private Sub cmnuPasteHeadshot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuPasteHeadshot.Click

        Dim sFileName As String
        Dim iToUse As Integer

        ' An empty first element of mCurrentHeadShotCredit means no person is loaded, so nothing
        ' is pasted.
        If mCurrentHeadShotCredit(0) = "" Then Exit Sub
        Try
            Dim data As DataObject = CType(Clipboard.GetDataObject(), DataObject)
            Dim dataFormats() As String = data.GetFormats(True)

            ' Only the device-independent bitmap format is accepted; if the clipboard holds only
            ' text or files, the handler quietly does nothing.
            If dataFormats.Contains("DeviceIndependentBitmap") Then
                ' The index starts at 0 and goes to GetNextHeadshotFileName; its value after that
                ' call is what gets stored in iHeadshotCounter.
                iToUse = 0
                sFileName = GetNextHeadshotFileName(iToUse)
                Clipboard.GetImage.Save(sFileName, System.Drawing.Imaging.ImageFormat.Jpeg)
                ' Pointing ImageLocation at the new file makes the picture box load the image that
                ' was just written.
                picHeadshot.ImageLocation = sFileName
                iHeadshotCounter = iToUse
            End If
        Catch ex As Exception
            MessageBox.Show(GetString("Clipboard access failed"))
        End Try

    End Sub

    ''' <summary>
    ''' Removes the selected tag from every profile and episode that has it, then removes its tree
    ''' node; treeTags must have a selected node, whose Name is the tag key.
    ''' </summary>
    Private Sub cmnuRemoveTag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuRemoveTag.Click

        Dim oProfile As clsCCVProfile
        Dim oTVShow As clsCCVTVShow
        Dim oEpisode As clsCCVEpisode
        Dim oResult As DialogResult

        oResult = MsgBox(GetString("Deleting tag will delete all associated tag entries!") & vbNewLine & GetString("Delete tag?"), MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, GetString("Delete Tag?"))

        If oResult = Windows.Forms.DialogResult.Yes Then

            ' Only profiles that actually carry the tag are changed and saved, so the others are
            ' not rewritten.
            For Each oProfile In mDB.GetProfiles
                If oProfile.Tags.Contains(treeTags.SelectedNode.Name) Then
                    oProfile.Tags.RemoveByName(treeTags.SelectedNode.Name)
                    mDB.SaveToDB(oProfile)
                End If
            Next

            ' Episodes are reached through their shows, and each changed episode is saved on its
            ' own.
            For Each oTVShow In mDB.GetTVShows
                For Each oEpisode In oTVShow.Episodes
                    If oEpisode.Tags.Contains(treeTags.SelectedNode.Name) Then
                        oEpisode.Tags.RemoveByName(treeTags.SelectedNode.Name)
                        mDB.SaveToDB(oEpisode)
                    End If
                Next oEpisode
            Next oTVShow

            ' The node is removed only after all saves; if a save throws, the node stays in the
            ' tree.
            treeTags.SelectedNode.Remove()
        End If

    End Sub


    ''' <summary>
    ''' True shows the headshot frame, person text and switch button and hides each caption/value
    ''' pair of disc labels; False reverses every one of these.
    ''' </summary>
    Private Sub ShowPersonInfo(ByVal bShow As Boolean)

        lblAudioTracks.Visible = Not bShow
        lblAudioTrackValues.Visible = Not bShow
        lblFeatures.Visible = Not bShow
        lblFeatureValues.Visible = Not bShow
        lblVideoFormats.Visible = Not bShow
        lblVideoFormatValues.Visible = Not bShow
        lblGenres.Visible = Not bShow
        lblGenreValues.Visible = Not bShow
        lblSubtitles.Visible = Not bShow
        lblSubtitleValues.Visible = Not bShow

        frameHeadshot.Visible = bShow
        lblPersonInfo.Visible = bShow
        btSwitchProfileInfo.Visible = bShow

    End Sub

    ''' <summary>
    ''' Rebuilds lblPersonInfo one section at a time, with a blank line after each section; a
    ''' BirthYear of 0 is treated as unknown and left out.
    ''' </summary>
    Private Sub ShowPersonInfoValues(ByVal CCVCredit As clsCCVCredit, ByVal CCVAwards As clsCCVAwards)

        Dim CCVCreditsNormalized As clsCCVCredit
        Dim oAlias As String
        Dim ccvAward As clsCCVAward
        Dim iAwardsWon As Integer
        Dim iAwardsNominated As Integer
        Dim AliasList As List(Of String)
        Dim iCountProfiles As Integer
        Dim iCountCrewCredits As Integer
        Dim lviItem As ListViewItem
        '
        lblPersonInfo.Text = ""
        If CCVCredit.BirthYear <> 0 Then
            lblPersonInfo.Text &= GetString("Birth Year:") & vbNewLine
            lblPersonInfo.Text &= CCVCredit.BirthYear & vbNewLine & vbNewLine
        End If

        ' A new credit is built from CommonName alone so that its name parts are split fresh, and
        ' those parts are printed instead of the ones stored on the passed credit.
        CCVCreditsNormalized = New clsCCVCredit(CCVCredit.CommonName, "")
        lblPersonInfo.Text &= GetString("First Name:") & vbNewLine
        lblPersonInfo.Text &= CCVCreditsNormalized.FirstName & vbNewLine & vbNewLine

        lblPersonInfo.Text &= GetString("Last Name:") & vbNewLine
        lblPersonInfo.Text &= CCVCreditsNormalized.LastName & vbNewLine & vbNewLine

        ' First and last name lines are always written, even when empty, but the middle name line
        ' appears only when a middle name exists.
        If CCVCreditsNormalized.MiddleName <> "" Then
            lblPersonInfo.Text &= GetString("Middle Name:") & vbNewLine
            lblPersonInfo.Text &= CCVCreditsNormalized.MiddleName & vbNewLine & vbNewLine
        End If

        AliasList = CCVCredit.GetAliasNames
        If AliasList.Count > 0 Then
            lblPersonInfo.Text &= GetString("Aliases:") & vbNewLine
            For Each oAlias In AliasList
                lblPersonInfo.Text &= oAlias & vbNewLine
            Next
            lblPersonInfo.Text &= vbNewLine
        End If

        ' Each award counts as a win or a nomination by HasWon; for three awards with one won, one
        ' win line and one nomination line appear, and a count of zero leaves out its line.
        If CCVAwards.Count > 0 Then
            lblPersonInfo.Text &= GetString("Awards:") & vbNewLine
            iAwardsWon = 0
            iAwardsNominated = 0
            For Each ccvAward In CCVAwards
                If ccvAward.HasWon Then
                    iAwardsWon += 1
                Else
                    iAwardsNominated += 1
                End If
            Next
            If iAwardsWon > 0 Then lblPersonInfo.Text &= GetString("{0,2} Win(s)", iAwardsWon) & vbNewLine
            If iAwardsNominated > 0 Then lblPersonInfo.Text &= GetString("{0,2} Nomination(s)", iAwardsNominated) & vbNewLine
            lblPersonInfo.Text &= vbNewLine
        End If

        iCountProfiles = 0

        ' listAppearances must already be filled for this person, with DarkGreen text in subitem 1
        ' marking profile appearances; 10 rows with 7 green give 7 appearances and 3 crew credits.
        For Each lviItem In listAppearances.Items
            If lviItem.SubItems(1).ForeColor = Color.DarkGreen Then iCountProfiles += 1
        Next

        If iCountProfiles > 0 Then
            lblPersonInfo.Text &= GetString("{0} appearance(s)", iCountProfiles) & vbNewLine
        End If

        iCountCrewCredits = listAppearances.Items.Count - iCountProfiles
        If iCountCrewCredits > 0 Then
            lblPersonInfo.Text &= GetString("{0} crew credit(s)", iCountCrewCredits) & vbNewLine
        End If

        lblPersonInfo.Text &= vbNewLine

    End Sub

    ''' <summary>
    ''' Returns from the person panel to the disc-detail labels.
    ''' </summary>
    Private Sub btSwitchProfileInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSwitchProfileInfo.Click

        ShowPersonInfo(False)

    End Sub

    ''' <summary>
    ''' True disables these import, export, update and edit menus, and False enables them again.
    ''' </summary>
    Private Sub EnableMyMoviesMode(ByVal Enable As Boolean)
        'disable all actions that could irritate MyMovies users
        mnuImport.Enabled = Not Enable  'import
        mnuCompactDatabase.Enabled = Not Enable  ' compact db
        mnuExportAwards.Enabled = Not Enable  ' export awards
        mnuExportAliases.Enabled = Not Enable
        mnuExportTranslation.Enabled = Not Enable
        mnuExportSQLQueries.Enabled = Not Enable
        mnuExportDatabaseTables.Enabled = Not Enable
        mnuUpdateAliases.Enabled = Not Enable
        mnuUpdateAwards.Enabled = Not Enable
        mnuUpdateSQLQueries.Enabled = Not Enable
        mnuUpdateTranslation.Enabled = Not Enable
        mnuUpdateTranslation.Enabled = Not Enable
        mnuEditAwards.Enabled = Not Enable
        mnuEditProfile.Enabled = Not Enable
        mnuEditEpisode.Enabled = Not Enable
    End Sub

    ''' <summary>
    ''' Imports a MyMovies XML or 7z file through mDB and shows progress in a frmProgress window
    ''' driven by mDB events.
    ''' </summary>
    Private Sub mnuImportMyMovies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportMyMovies.Click

        Dim openMyMovies As OpenFileDialog
        Dim frmProg As frmProgress
        Dim oResult As DialogResult

        ' The DbInfo key "Profiler3" holds "True", as written by CStr(True), after a DVD Profiler
        ' import; the user must confirm the overwrite, and Cancel stops the import.
        If mDB.ReadDbInfo("Profiler3", "") = CStr(True) Then
            'already imported from DVD Profile; user must know what he's doing
            oResult = MessageBox.Show(GetString("This import will overwrite the profile data imported from DVD Profiler!"), GetString("MyMovies Import"), MessageBoxButtons.OKCancel)
            If oResult = Windows.Forms.DialogResult.Cancel Then Exit Sub
        End If

        openMyMovies = New OpenFileDialog ' creates the file dialog

        openMyMovies.Filter = "MyMovies XML|*.xml;*.7z"

        ' The last used file is offered again only if it still exists.
        If System.IO.File.Exists(My.Settings.MyMoviesXML) = True Then
            openMyMovies.FileName = System.IO.Path.GetFileName(My.Settings.MyMoviesXML)
            openMyMovies.InitialDirectory = System.IO.Path.GetDirectoryName(My.Settings.MyMoviesXML)
        End If

        If openMyMovies.ShowDialog = Windows.Forms.DialogResult.OK Then

            frmProg = New frmProgress

            ' The handlers are attached before the import so the progress window gets max-value,
            ' step and info events. The Finally block detaches them even when the import throws,
            ' so later mDB events no longer reach this window.
            AddHandler mDB.EVT_MAX_VALUE_SET, AddressOf frmProg.ProgressSetMaxValue
            AddHandler mDB.EVT_ITEM_PROCESSED, AddressOf frmProg.ProgressIncrease
            AddHandler mDB.EVT_INFO, AddressOf frmProg.AddInfo
            AddHandler mDB.EVT_SUBINFO, AddressOf frmProg.AddSubInfo

            frmProg.Text = GetString("Importing MyMovies XML...")
            frmProg.LabelText = GetString("Loading XML...")
            frmProg.Show(Me)
            frmProg.Refresh()

            Try
                mDB.ImportMyMoviesXML(openMyMovies.FileName)
                ' The database is reloaded before the final "Finished" info, so the lists show the
                ' imported data.
                ReloadDatabase()

                mDB.RaiseEventInfo(GetString("Finished"))
            Finally
                RemoveHandler mDB.EVT_MAX_VALUE_SET, AddressOf frmProg.ProgressSetMaxValue
                RemoveHandler mDB.EVT_ITEM_PROCESSED, AddressOf frmProg.ProgressIncrease
                RemoveHandler mDB.EVT_INFO, AddressOf frmProg.AddInfo
                RemoveHandler mDB.EVT_SUBINFO, AddressOf frmProg.AddSubInfo
            End Try

            ' The path is remembered only when the import returns normally, because an exception
            ' leaves through Finally and skips this line.
            My.Settings.MyMoviesXML = openMyMovies.FileName
        End If

    End Sub

    ''' <summary>
    ''' True asks PasteCastFromClipboard to append to the existing cast.
    ''' </summary>
    Private Sub cmnuPastAppendCast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuPastAppendCast.Click

        PasteCastFromClipboard(True)

    End Sub

    ''' <summary>
    ''' True asks PasteCrewFromClipboard to append to the existing crew.
    ''' </summary>
    Private Sub cmnuPasteAppendCrew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuPasteAppendCrew.Click

        PasteCrewFromClipboard(True)

    End Sub

    ''' <summary>
    ''' The menu item's Tag holds the link text, read through late binding; clipboard errors are
    ''' reported, not thrown.
    ''' </summary>
    Private Sub cmnuCopyLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuCopyLink.Click

        Try
            Clipboard.SetText(sender.Tag)
        Catch ex As Exception
            MessageBox.Show(GetString("Error copying link to clipboard"))
        End Try

    End Sub

    ''' <summary>
    ''' The URL comes from this item's Tag and is added to the last selected profile or episode.
    ''' </summary>
    Private Sub cmnuAddLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuAddLink.Click

        Dim sURL As String

        sURL = sender.Tag
        AddLink(mLastSelectedProfileOrEpisode, sURL, True)

    End Sub

    ''' <summary>
    ''' A right-click on the panel background hides "Copy Link" and blanks the add-link URL, so the
    ''' shared context menu offers only an empty add.
    ''' </summary>
    Private Sub panelLinks_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panelLinks.MouseDown
        'remember, when we clicked the context menu
        If e.Button = Windows.Forms.MouseButtons.Right Then
            cmnuCopyLink.Visible = False
            cmnuAddLink.Tag = ""
        End If
    End Sub

    ''' <summary>
    ''' Restores "Copy Link" so the next time the menu opens from a link it shows again.
    ''' </summary>
    Private Sub contextLinkLabel_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs) Handles contextLinkLabel.Closed
        cmnuCopyLink.Visible = True
    End Sub

    Private Sub mnuFilterEpisodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFilterEpisodes.Click

        Dim frmFilterEpisodes As frmFilter
        Dim tvFilterResult As clsCCVTVShows
        Dim tvOriginalList As clsCCVTVShows
        Dim EpisodesToCheck As clsCCVEpisodes
        Dim Filters As clsFilters

        frmFilterEpisodes = New frmFilter
        If frmFilterEpisodes.ShowDialog = Windows.Forms.DialogResult.OK Then

            ' The tab is created and set up only once; later filter runs reuse it and replace its
            ' list.
            If tabColList.TabPages.ContainsKey("FilteredTV") = False Then
                tabColList.TabPages.Add("FilteredTV", GetString("Filtered (TV)"))
                LoadColTab("FilteredTV")
            End If

            Filters = frmFilterEpisodes.Filters

            tvOriginalList = mDB.GetTVShows
            ' The shows are sorted before filtering, so the result keeps the same title order, by
            ' original title when that menu option is checked.
            tvOriginalList.SortByTitle(mnuUseOriginalTitle.Checked)

            tvFilterResult = New clsCCVTVShows

            For Each oTVShow As clsCCVTVShow In tvOriginalList

                EpisodesToCheck = oTVShow.Episodes

                For Each oEpisode As clsCCVEpisode In EpisodesToCheck

                    ' AND starts as passing and fails on the first missing tag; OR starts as
                    ' failing and passes on the first found tag. With tags A and B and an episode
                    ' tagged only A, AND gives False and OR gives True. With no filters, AND keeps
                    ' every episode and OR keeps none. Filter types other than tags leave the
                    ' value unchanged, and Exit For leaves only the filter loop.
                    Dim OneOneMustBeTrue As Boolean = Filters.ConditionAND
                    For Each fOneFilter As clsFilter In Filters
                        Select Case fOneFilter.FilterType
                            Case clsFilter.enmFilterType.enuTags
                                If Filters.ConditionAND Then
                                    'check all conditions and must be fulfilled
                                    If oEpisode.Tags.Contains(fOneFilter.FilterValue) = False Then
                                        OneOneMustBeTrue = False
                                        Exit For
                                    End If
                                Else
                                    'check all conditions or one must be fulfilled
                                    If oEpisode.Tags.Contains(fOneFilter.FilterValue) Then
                                        OneOneMustBeTrue = True
                                        Exit For
                                    End If
                                End If
                        End Select
                    Next

                    If OneOneMustBeTrue Then
                        'episode fullfills all criteria
                        Dim oNewTVShow As clsCCVTVShow
                        ' Result shows are keyed by SeriesID plus "_Dummy", so each series gets
                        ' one result show, created on its first matching episode with the source
                        ' show's titles copied over.
                        oNewTVShow = tvFilterResult.ItemByID(oEpisode.SeriesID & "_Dummy")
                        If oNewTVShow Is Nothing Then
                            'tv show does not exist --> create
                            oNewTVShow = tvFilterResult.Add(oEpisode.SeriesID & "_Dummy")
                            oNewTVShow.Title = oTVShow.Title
                            oNewTVShow.SortTitle = oTVShow.SortTitle
                            oNewTVShow.OriginalTitle = oTVShow.OriginalTitle
                            oNewTVShow.OriginalSortTitle = oTVShow.OriginalSortTitle
                            oNewTVShow.Episodes = New clsCCVEpisodes
                        End If
                        oNewTVShow.Episodes.AddEpisode(oEpisode)
                    End If


                Next

            Next

            ' Shows the result in the tab, refreshes the collection count and brings the tab to
            ' the front.
            ListTVShows(tvFilterResult, "FilteredTV")

            UpdateCollectionCount()

            tabColList.SelectedTab = tabColList.TabPages("FilteredTV")

        End If

    End Sub

    ''' <summary>
    ''' Loads CurrencyRates into a DataSet for editing in a grid. The column numbers in ORDER BY are
    ''' positions, so the rows are sorted by the second, third, then first column. On OK, the same
    ''' transaction object that OpenDataSet returned goes to SaveDataSet, and then the rates are
    ''' reloaded into mDB; Cancel saves nothing.
    ''' </summary>
    Private Sub mnuEditExchangeRates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditExchangeRates.Click

        Dim frmEdit As frmEditDatatable
        Dim dtExchangeRates As New DataTable
        Dim dsExchangeRates As New DataSet
        Dim dbTransaction As Object

        frmEdit = New frmEditDatatable
        mDB.TranslateForm(frmEdit, False)
        dbTransaction = mDB.OpenDataSet(dsExchangeRates, "SELECT * FROM CurrencyRates ORDER BY 2, 3, 1", "CurrencyRates")
        dtExchangeRates = dsExchangeRates.Tables("CurrencyRates")
        frmEdit.Text = GetString("Edit Exchange Rates")
        frmEdit.Table = dtExchangeRates
        If frmEdit.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                mDB.SaveDataSet(dbTransaction, dsExchangeRates, "CurrencyRates")
                mDB.ReloadExchangeRates()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

    End Sub

    Private Sub mnuExportExchangeRates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportExchangeRates.Click

        Dim saveFile As New SaveFileDialog()

        ' The filter lists 7z first, then xml, then csv, and .7z is the default extension.
        saveFile.Filter = GetString("Compressed Exchange Rates XML File") & "|*.7z|" & GetString("Exchange Rates XML File") & "|*.xml|" & GetString("Exchange Rates CSV File") & "|*.csv"
        saveFile.Title = GetString("Export Exchange Rates File")
        saveFile.FileName = "CCVExchangeRates"
        saveFile.DefaultExt = ".7z"
        saveFile.OverwritePrompt = True

        If saveFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            mDB.ExportExchangeRates(saveFile.FileName)
            MsgBox(GetString("Finished"))
        End If

    End Sub

    ''' <summary>
    ''' Imports a rate file of any of the three export formats, with a wait cursor shown during the
    ''' import.
    ''' </summary>
    Private Sub mnuImportExchangeRates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportExchangeRates.Click

        Dim ofdExchangeRates As New OpenFileDialog

        ofdExchangeRates.Filter = GetString("Exchange Rates File") & "|*.xml;*.7z;*.csv"
        ofdExchangeRates.Title = GetString("Import Exchange Rates File")

        If ofdExchangeRates.ShowDialog = Windows.Forms.DialogResult.OK Then
            Cursor = Cursors.WaitCursor
            mDB.ImportExchangeRates(ofdExchangeRates.FileName)
            Cursor = Cursors.Default
            MsgBox(GetString("Finished"))
        End If

    End Sub

    Private Sub mnuUpdateExchangeRates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUpdateExchangeRates.Click

        ' Downloads the "ExchangeRates" data set through mTools, passing the application version
        ' string.
        mTools.DownloadCCVData("ExchangeRates", VersionString)

    End Sub

    Private Sub cmnuCopyClipboardSeasonCastRegulars_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuCopyClipboardSeasonCastRegulars.Click

        ' First argument True selects cast; both season "regulars" handlers pass True as the
        ' second argument.
        CopyClipboardSeason(True, True)

    End Sub

    Private Sub cmnuCopyClipboardSeasonCrewRegulars_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuCopyClipboardSeasonCrewRegulars.Click

        ' First argument False selects crew.
        CopyClipboardSeason(False, True)

    End Sub

    Private Sub mnuCreateLastWatchedPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateLastWatchedPic.Click

        Dim ProfilesWatched As clsCCVProfiles
        Dim ListWatchedDates As List(Of String)
        Dim saveFile As SaveFileDialog

        ' Profiles come back ordered by their Watched event time, newest first, and their IDs are
        ' used in that order for the strip.
        ProfilesWatched = mDB.GetProfilesBySQL("SELECT DISTINCT p.ProfileID, EventTimeStamp FROM Profiles p INNER JOIN Events e ON e.ProfileID = p.ProfileID WHERE EventType = 'Watched' ORDER BY EventTimeStamp DESC")
        ListWatchedDates = ProfilesWatched.ProfileIDs

        saveFile = New SaveFileDialog
        saveFile.Title = GetString("'Last Watched' picture strip")
        ' The previous output path is offered only if that file still exists; otherwise a default
        ' name is suggested.
        If System.IO.File.Exists(My.Settings.LastWatchedStrip) Then
            saveFile.InitialDirectory = System.IO.Path.GetDirectoryName(My.Settings.LastWatchedStrip)
            saveFile.FileName = System.IO.Path.GetFileName(My.Settings.LastWatchedStrip)
        Else
            saveFile.FileName = "lastwatched.jpg"
        End If
        saveFile.Filter = GetString("JPG files") & "|*.jpg|" & GetString("PNG files") & "|*.png"
        If saveFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The caption is a format string whose {0:yyyy-MM-dd} item holds a date; the chosen
            ' path is saved to settings right away.
            mDB.CreatePictureStrip(ListWatchedDates, saveFile.FileName, 10, "Recently watched as of {0:yyyy-MM-dd}", 65, Color.Black, Color.White)
            My.Settings.LastWatchedStrip = saveFile.FileName
            My.Settings.Save()
        End If

    End Sub

    Private Sub mnuCreateLastPurchasesPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateLastPurchasesPic.Click

        Dim ProfilesPurchased As clsCCVProfiles
        Dim saveFile As SaveFileDialog
        Dim ListOfProfiles As List(Of String)

        ' Profiles are ordered by purchase date, newest first; only those with an empty Parent are
        ' kept, so child profiles do not appear in the strip.
        ProfilesPurchased = mDB.GetProfilesBySQL("SELECT DISTINCT p.ProfileID, PurchaseDate FROM Profiles p INNER JOIN PurchaseInfo i ON i.ProfileID = p.ProfileID ORDER BY PurchaseDate DESC")
        ListOfProfiles = New List(Of String)
        For Each oProfile As clsCCVProfile In ProfilesPurchased
            If oProfile.Parent = "" Then
                ListOfProfiles.Add(oProfile.ProfileID)
            End If
        Next

        saveFile = New SaveFileDialog
        saveFile.Title = GetString("'Last Bought' picture strip")
        If System.IO.File.Exists(My.Settings.LastBoughtStrip) Then
            saveFile.InitialDirectory = System.IO.Path.GetDirectoryName(My.Settings.LastBoughtStrip)
            saveFile.FileName = System.IO.Path.GetFileName(My.Settings.LastBoughtStrip)
        Else
            saveFile.FileName = "lastbought.jpg"
        End If
        saveFile.Filter = GetString("JPG files") & "|*.jpg|" & GetString("PNG files") & "|*.png"
        If saveFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            mDB.CreatePictureStrip(ListOfProfiles, saveFile.FileName, 10, "Recently purchased as of {0:yyyy-MM-dd}", 65, Color.Black, Color.White)
            My.Settings.LastBoughtStrip = saveFile.FileName
            My.Settings.Save()
        End If

    End Sub

    ''' <summary>
    ''' Exports the focused show from the current tab's list, which is that tab's first control,
    ''' with the clsCCVTVShow kept in the item's Tag.
    ''' </summary>
    Private Sub cmnuExportTVShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuExportTVShow.Click

        Dim sFileName As SaveFileDialog
        Dim lstList As ListView
        Dim tabTab As TabPage
        Dim oResult As DialogResult
        Dim tvSelectedTVShow As clsCCVTVShow
        Dim SeriesIds As List(Of String)

        tabTab = tabColList.SelectedTab
        lstList = tabTab.Controls(0)

        tvSelectedTVShow = lstList.FocusedItem.Tag

        sFileName = New SaveFileDialog
        sFileName.Title = GetString("Export TV Series (without personal information!)")
        ' Suggested name drops "Key_" and spaces, so "Key_My Show" becomes "MyShow".
        sFileName.FileName = tvSelectedTVShow.SeriesID.Replace("Key_", "").Replace(" ", "")
        sFileName.Filter = GetString("Compressed TV Series Collection File") & "|*.7z|" & GetString("TV Series Collection File") & "|*.xml"
        oResult = sFileName.ShowDialog
        If oResult = Windows.Forms.DialogResult.OK Then
            SeriesIds = New List(Of String)
            ' The export takes a list of series IDs; here it holds just the selected one.
            SeriesIds.Add(tvSelectedTVShow.SeriesID)
            mDB.ExportTVCollection(sFileName.FileName, SeriesIds, False)
            MessageBox.Show(GetString("Finished!"))
        End If

    End Sub

    ''' <summary>
    ''' Items that need a show are disabled when the current list has no focused item, so their
    ''' handlers are reached only with a show selected.
    ''' </summary>
    Private Sub contextListTVShows_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles contextListTVShows.Opening

        Dim lstList As ListView
        Dim tabTab As TabPage

        tabTab = tabColList.SelectedTab
        lstList = tabTab.Controls(0)

        If lstList.FocusedItem Is Nothing Then
            cmnuExportTVShow.Enabled = False
            cmnuRemoveTVSeries.Enabled = False
            cmnuEditTVShow.Enabled = False
        Else
            cmnuExportTVShow.Enabled = True
            cmnuRemoveTVSeries.Enabled = True
            cmnuEditTVShow.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Opens the gallery folder of the selected episode or profile in Explorer, creating the folder
    ''' first if it does not exist.
    ''' </summary>
    Private Sub btGalleryFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGalleryFolder.Click

        Dim oOwner As Object = GetCurrentlySelectedEpisodeOrProfile()
        Dim sGalleryFolder As String
        Dim sOwnerID As String

        If oOwner Is Nothing Then Exit Sub

        If TypeOf (oOwner) Is clsCCVEpisode Then
            sOwnerID = oOwner.EpisodeID
        Else
            sOwnerID = oOwner.ProfileID
        End If

        sOwnerID = sOwnerID.Replace("Key_", "")
        ' GetGalleryFolder is called late-bound, so it works for either owner type.
        sGalleryFolder = oOwner.GetGalleryFolder

        If Not System.IO.Directory.Exists(sGalleryFolder) Then
            System.IO.Directory.CreateDirectory(sGalleryFolder)
        End If
        System.Diagnostics.Process.Start("explorer.exe", sGalleryFolder)

    End Sub

    ''' <summary>
    ''' Does nothing while the gallery tab is detached from its parent, that is, not shown.
    ''' </summary>
    Public Sub LoadGallery(ByVal CCVProfile As clsCCVProfile)

        If tabGallery.Parent Is Nothing Then Exit Sub

        panelGallery.Controls.Clear()
        ' CancelAsync only requests a stop, so if a load is running, IsBusy is normally still True
        ' on the next line and this call starts no new load.
        If ThreadGallery.IsBusy Then ThreadGallery.CancelAsync()
        If Not ThreadGallery.IsBusy Then ThreadGallery.RunWorkerAsync(CCVProfile)

    End Sub

    ''' <summary>
    ''' Same flow as the profile overload, with the episode handed to the worker.
    ''' </summary>
    Public Sub LoadGallery(ByVal CCVEpisode As clsCCVEpisode)

        If tabGallery.Parent Is Nothing Then Exit Sub

        panelGallery.Controls.Clear()
        If ThreadGallery.IsBusy Then ThreadGallery.CancelAsync()
        If Not ThreadGallery.IsBusy Then ThreadGallery.RunWorkerAsync(CCVEpisode)

    End Sub

    ''' <summary>
    ''' Stores the new thumbnail width and reloads the gallery for the last selection; because
    ''' oOwner is typed Object, the matching LoadGallery overload is picked at runtime.
    ''' </summary>
    Private Sub sliderGallery_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sliderGallery.ValueChanged

        Dim oOwner As Object

        iGalleryWidth = sliderGallery.Value
        oOwner = mLastSelectedProfileOrEpisode
        If oOwner Is Nothing Then Exit Sub
        LoadGallery(oOwner)

    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if attached with AddHandler; it takes focus only
    ''' while this form is active, so hovering does not pull focus from other windows.
    ''' </summary>
    Private Sub flowGallery_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Form.ActiveForm Is Me Then sender.Focus()

    End Sub

End Class
