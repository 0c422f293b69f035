' Fills a shared profile-editing form from an episode and writes the form's controls back to
' either a profile or an episode. DisplayEpisode loads the episode into the controls. It disables
' or removes the controls and tabs that have no episode field, and fills pick lists from distinct
' values stored in the database. UpdateProfile copies the controls into mCCVProfile, and
' UpdateEpisode copies the episode fields into mCCVEpisode. Display text is localized with
' GetString and mapped back with GetRevString on save, and each lock checkbox is saved through
' UpdateLock under a fixed key.
Imports CCViewerDb

Partial Public Class frmEditProfile
    Inherits System.Windows.Forms.Form

#Region "Private Methods"
    ''' <summary>
    ''' Returns at once when no episode is set, leaving the controls as designed; otherwise every
    ''' later step reads mCCVEpisode and mDB, so both must be assigned before this runs.
    ''' </summary>
    Private Sub DisplayEpisode()
        If mCCVEpisode Is Nothing Then
            Exit Sub
        End If

        'main
        textTitle.Text = mCCVEpisode.Title
        ' The sort, custom, edition, UPC, media, year and collection fields are disabled rather
        ' than cleared, because the episode has no such values and UpdateEpisode never reads these
        ' controls.
        textSortTitle.Enabled = False
        labelSortTitle.Enabled = False
        textOriginalTitle.Text = mCCVEpisode.OriginalTitle
        textOriginalSortTitle.Enabled = False
        labelOriginalSortTitle.Enabled = False
        textCustomTitle.Enabled = False
        labelCustomTitle.Enabled = False
        textCustomSortTitle.Enabled = False
        labelCustomSortTitle.Enabled = False
        textEdition.Enabled = False
        lblEdition.Enabled = False
        textUPC.Enabled = False
        lblUPC.Enabled = False
        comboMediaTypes.Enabled = False
        lblMediaTypes.Enabled = False
        numProductionYear.Enabled = False
        lblProductionYear.Enabled = False
        textCollectionNumber.Enabled = False
        lblCollectionNumber.Enabled = False
        numRunningTime.Value = mCCVEpisode.RunningTime

        'season
        Dim dt As DataTable = mDB.OpenRecordSet("SELECT DISTINCT Season FROM Episodes WHERE SeriesID = '" & ReplaceApos(mCCVEpisode.SeriesID) & "' ORDER BY 1")
        For Each row As DataRow In dt.Rows
            ' The stored English word "Season" is swapped for its localized text, so "Season 2"
            ' becomes the localized word followed by " 2"; entries already in the list are
            ' skipped.
            Dim sSeason As String = row("Season").ToString.Replace("Season", GetString("Season"))
            If Not comboSeason.Items.Contains(sSeason) Then
                comboSeason.Items.Add(sSeason)
            End If
        Next
        ' The current season gets the same substitution so it matches a list entry; UpdateEpisode
        ' performs the reverse replacement when saving.
        comboSeason.Text = CCVEpisode.Season.Replace("Season", GetString("Season"))
        numEpisodeNumber.Value = CCVEpisode.EpisodeNumber

        comboCollectionType.Enabled = False
        lblCollectionType.Enabled = False
        comboLocality.Enabled = False
        lblLocality.Enabled = False

        'rating
        comboRatingSystem.Text = mCCVEpisode.Rating.RatingSystem
        ' The rating list is built in a fixed order: "NR", then the ratings of the episode's
        ' rating system, then each distinct non-empty rating stored on any episode, then "Adult";
        ' items are added without a duplicate check.
        comboRating.Items.Add("NR")
        For Each sRating As String In mCCVEpisode.Rating.GetRatings
            comboRating.Items.Add(sRating)
        Next
        dt = mDB.OpenRecordSet("SELECT DISTINCT Rating FROM Episodes WHERE Rating <> '' ORDER BY 1")
        For Each row As DataRow In dt.Rows
            comboRating.Items.Add(row("Rating").ToString)
        Next
        comboRating.Items.Add("Adult")

        ' The text is set only after the list is filled, so the episode's stored rating is shown
        ' against the full set of choices.
        comboRating.Text = mCCVEpisode.Rating.Rating
        textRatingDetails.Text = mCCVEpisode.Rating.RatingDetails

        listRegions.Enabled = False
        lblRegions.Enabled = False
        comboCountryOfOrigin.Enabled = False
        lblCountryOfOrigin.Enabled = False
        ' The release date picker and its label are reused for the episode's air date.
        lblReleaseDate.Text = GetString("Air Date")
        dateReleaseDate.Value = mCCVEpisode.AirDate
        comboCaseType.Enabled = False
        lblCaseType.Enabled = False
        chkSlipCover.Enabled = False
        textDataSource.Enabled = False
        lblDataSource.Enabled = False

        ' Each enabled lock box is checked when Locks contains its key; the keys here, such as
        ' "SeasonName" for the season and "AirDate" for the date, are the same strings
        ' UpdateEpisode passes to UpdateLock.
        chkLockTitle.Checked = mCCVEpisode.Locks.Contains("Title")
        chkLockSortTitle.Enabled = False
        chkLockOriginalTitle.Checked = mCCVEpisode.Locks.Contains("OriginalTitle")
        chkLockOriginalSortTitle.Enabled = False
        chkLockCustomTitle.Enabled = False
        chkLockCustomSortTitle.Enabled = False
        chkLockEdition.Enabled = False
        chkLockUPC.Enabled = False
        chkLockMediaTypes.Enabled = False
        chkLockProductionYear.Enabled = False
        chkLockCollectionNumber.Enabled = False
        chkLockRunningTime.Checked = mCCVEpisode.Locks.Contains("RunningTime")
        chkLockSeason.Checked = mCCVEpisode.Locks.Contains("SeasonName")
        chkLockEpisodeNumber.Checked = mCCVEpisode.Locks.Contains("EpisodeNumber")
        chkLockCollectionType.Enabled = False
        chkLockLocality.Enabled = False
        chkLockRating.Checked = mCCVEpisode.Locks.Contains("Rating")
        chkLockRegions.Enabled = False
        chkLockCountryOfOrigin.Enabled = False
        chkLockReleaseDate.Checked = mCCVEpisode.Locks.Contains("AirDate")
        chkLockCaseType.Enabled = False
        chkLockDataSource.Enabled = False
        chkLockEntire.Checked = mCCVEpisode.Locks.Contains("Entire")

        'features
        For Each sFeature As String In mCCVEpisode.Features
            listFeatures.Items.Add(GetString(sFeature))
        Next
        ' The add-feature choices are every distinct non-empty feature in the Features table,
        ' localized; genres and subtitles below follow the same pattern.
        dt = mDB.OpenRecordSet("SELECT DISTINCT Feature FROM Features")
        For Each row As DataRow In dt.Rows
            Dim sFeature As String = row("Feature").ToString
            If sFeature <> "" Then
                comboFeatures.Items.Add(GetString(sFeature))
            End If
        Next

        'genres
        For Each sGenre As String In mCCVEpisode.Genres
            listGenres.Items.Add(GetString(sGenre))
        Next
        dt = mDB.OpenRecordSet("SELECT DISTINCT Genre FROM Genres")
        For Each row As DataRow In dt.Rows
            Dim sGenre As String = row("Genre").ToString
            If sGenre <> "" Then
                comboGenres.Items.Add(GetString(sGenre))
            End If
        Next

        'subtitles
        For Each sSubtitle As String In mCCVEpisode.Subtitles
            listSubtitles.Items.Add(GetString(sSubtitle))
        Next
        dt = mDB.OpenRecordSet("SELECT DISTINCT Subtitle FROM Subtitles")
        For Each row As DataRow In dt.Rows
            Dim sSubtitle As String = row("Subtitle").ToString
            If sSubtitle <> "" Then
                comboSubtitle.Items.Add(GetString(sSubtitle))
            End If
        Next

        'studios
        For Each studio As clsCCVStudio In mCCVEpisode.Studios
            ' The studio object itself is kept in Tag so UpdateEpisode can rebuild the studio
            ' collection from the list items without parsing the displayed name and type columns.
            Dim item As ListViewItem = listStudios.Items.Add(studio.Name)
            item.SubItems.Add(GetString(studio.Type))
            item.Tag = studio
        Next

        'srp
        frameSRPInfo.Enabled = False

        chkLockFeatures.Checked = mCCVEpisode.Locks.Contains("Features")
        chkLockGenres.Checked = mCCVEpisode.Locks.Contains("Genres")
        chkLockSubtitles.Checked = mCCVEpisode.Locks.Contains("Subtitles")
        chkLockStudios.Checked = mCCVEpisode.Locks.Contains("Studios")

        'cast
        ctlEditCast.SetCast(mDB)
        ctlEditCast.gridSource.DataSource = mCCVEpisode.Cast
        ctlEditCast.gridCredits.DataSource = ctlEditCast.gridSource
        chkLockCast.Checked = mCCVEpisode.Locks.Contains("Cast")

        'crew
        ctlEditCrew.SetCrewTypes(mDB)
        ctlEditCrew.gridSource.DataSource = mCCVEpisode.Crew
        ctlEditCrew.gridCredits.DataSource = ctlEditCrew.gridSource
        chkLockCrew.Checked = mCCVEpisode.Locks.Contains("Crew")

        'overview
        textOverview.Text = mCCVEpisode.Overview
        chkLockOverview.Checked = mCCVEpisode.Locks.Contains("Overview")

        'eastereggs
        tabMain.TabPages.Remove(tabEastereggs)

        'episodes
        tabMain.TabPages.Remove(tabEpisodes)

        'audio
        gridAudioSource.DataSource = mCCVEpisode.AudioTracks
        gridAudio.DataSource = gridAudioSource
        chkLockAudio.Checked = mCCVEpisode.Locks.Contains("AudioTracks")

        'video
        chkLockVideo.Checked = mCCVEpisode.Locks.Contains("VideoFormats")

        ' These are fixed aspect-ratio choices; the stored ratio is assigned as text below.
        comboAspectRatio.Items.Add("2.40")
        comboAspectRatio.Items.Add("2.35")
        comboAspectRatio.Items.Add("2.20")
        comboAspectRatio.Items.Add("1.85")
        comboAspectRatio.Items.Add("1.78")
        comboAspectRatio.Items.Add("1.66")
        comboAspectRatio.Items.Add("1.33")

        chkPanScan.Checked = mCCVEpisode.VideoFormat.PanAndScan
        chkFullFrame.Checked = mCCVEpisode.VideoFormat.FullFrame
        chkWidescreen.Checked = mCCVEpisode.VideoFormat.Widescreen
        chkAnamorphic.Checked = mCCVEpisode.VideoFormat.Anamorphic
        ' Anamorphic can be toggled only while Widescreen is checked.
        chkAnamorphic.Enabled = chkWidescreen.Checked
        comboAspectRatio.Text = mCCVEpisode.VideoFormat.AspectRatio
        ' "NTSC" and "PAL" select their radio buttons; any other value, empty included, selects
        ' Other and copies the raw text into its box.
        Select Case mCCVEpisode.VideoFormat.VideoStandard
            Case "NTSC" : radioNTSC.Checked = True
            Case "PAL" : radioPAL.Checked = True
            Case Else
                radioFormatOther.Checked = True
                textVideoFormatOther.Text = mCCVEpisode.VideoFormat.VideoStandard
        End Select

        comboVideoColor.Items.Add(GetString("Color"))
        comboVideoColor.Items.Add(GetString("Black & White"))
        comboVideoColor.Items.Add(GetString("Colorized"))
        comboVideoColor.Items.Add(GetString("Mixed"))
        comboVideoColor.Items.Add(GetString("Color") & "/" & GetString("Black & White"))
        ' Color is stored as "/"-separated English parts such as "Color/Black & White"; each part
        ' is localized and rejoined so the text matches the fifth combo entry.
        Dim s() As String = mCCVEpisode.VideoFormat.Color.Split("/"c)
        Dim ss As New List(Of String)
        For Each si As String In s
            ss.Add(GetString(si))
        Next
        comboVideoColor.Text = Join(ss.ToArray, "/")

        chkVideo2D.Checked = mCCVEpisode.VideoFormat.Is2D
        chkVideo3DBluRay.Checked = mCCVEpisode.VideoFormat.Is3DBluRay
        chkVideo3DAnaglyph.Checked = mCCVEpisode.VideoFormat.Is3DAnaglyph

        'discs
        tabMain.TabPages.Remove(tabDiscs)

        'boxset
        tabMain.TabPages.Remove(tabBoxset)

        'personal
        ctlPersonal.Enabled = False

        'notes
        textNotes.Text = mCCVEpisode.Notes

        'additional infos
        ctlEditAdditionalInfos.CCVDB = mDB
        ctlEditAdditionalInfos.AdditionalInfos = mCCVEpisode.AdditionalInfos
        chkLockAdditionalInfo.Checked = mCCVEpisode.Locks.Contains("AdditionalInfo")

        'cover images
        ShowCovers(mCCVEpisode.EpisodeID, picFrontCover, picBackCover)
        chkLockCoverImages.Checked = mCCVEpisode.Locks.Contains("CoverImages")
    End Sub

    ''' <summary>
    ''' Every value is copied into mCCVProfile, with text trimmed and localized combo text passed
    ''' through GetRevString to store the English form.
    ''' </summary>
    Private Sub UpdateProfile()
        mCCVProfile.Title = textTitle.Text.Trim
        mCCVProfile.SortTitle = textSortTitle.Text.Trim
        mCCVProfile.OriginalTitle = textOriginalTitle.Text.Trim
        mCCVProfile.OriginalSortTitle = textOriginalSortTitle.Text.Trim
        mCCVProfile.CustomTitle = textCustomTitle.Text.Trim
        mCCVProfile.CustomSortTitle = textCustomSortTitle.Text.Trim
        mCCVProfile.Edition = textEdition.Text.Trim
        mCCVProfile.UPC = textUPC.Text.Trim
        mCCVProfile.MediaType = GetRevString(comboMediaTypes.Text.Trim)
        mCCVProfile.ProductionYear = CInt(numProductionYear.Value)
        mCCVProfile.CollectionNumber = textCollectionNumber.Text.Trim
        mCCVProfile.RunningTime = CInt(numRunningTime.Value)
        mCCVProfile.CollectionType = GetRevString(comboCollectionType.Text.Trim)
        mCCVProfile.Locality = GetRevString(comboLocality.Text.Trim)
        mCCVProfile.Rating.RatingSystem = comboRatingSystem.Text.Trim
        mCCVProfile.Rating.Rating = comboRating.Text.Trim
        mCCVProfile.Rating.RatingDetails = textRatingDetails.Text.Trim

        ' Regions are rebuilt from scratch by storing the index of each checked item, so checking
        ' items 0 and 2 stores regions 0 and 2; the list order must match the region numbering.
        mCCVProfile.Regions.Clear()
        For i As Integer = 0 To listRegions.Items.Count - 1
            If listRegions.GetItemChecked(i) Then
                mCCVProfile.Regions.Add(i)
            End If
        Next
        ' The country text is trimmed as a whole, split on "/", and each part is reverse-localized
        ' before rejoining; for example, two countries give two parts, each translated separately.
        Dim s() As String = Split(comboCountryOfOrigin.Text.Trim, "/")
        For i As Integer = 0 To s.Length - 1
            s(i) = GetRevString(s(i))
        Next
        mCCVProfile.CountryOfOrigin = Join(s, "/")
        mCCVProfile.ReleaseDate = dateReleaseDate.Value
        mCCVProfile.CaseType = GetRevString(comboCaseType.Text.Trim)
        mCCVProfile.SlipCover = chkSlipCover.Checked
        mCCVProfile.DataSource = textDataSource.Text.Trim

        ' Lock keys are fixed strings; the edition box saves under "Description" and the media
        ' type box under "Medium", so these keys differ from the control names.
        UpdateLock("Title", chkLockTitle.Checked)
        UpdateLock("SortTitle", chkLockSortTitle.Checked)
        UpdateLock("OriginalTitle", chkLockOriginalTitle.Checked)
        UpdateLock("OriginalSortTitle", chkLockOriginalSortTitle.Checked)
        UpdateLock("CustomTitle", chkLockCustomTitle.Checked)
        UpdateLock("CustomSortTitle", chkLockCustomSortTitle.Checked)
        UpdateLock("Description", chkLockEdition.Checked)
        UpdateLock("UPC", chkLockUPC.Checked)
        UpdateLock("Medium", chkLockMediaTypes.Checked)
        UpdateLock("ProductionYear", chkLockProductionYear.Checked)
        UpdateLock("CollectionNumber", chkLockCollectionNumber.Checked)
        UpdateLock("RunningTime", chkLockRunningTime.Checked)
        UpdateLock("CollectionType", chkLockCollectionType.Checked)
        UpdateLock("Locality", chkLockLocality.Checked)
        UpdateLock("Rating", chkLockRating.Checked)
        UpdateLock("Regions", chkLockRegions.Checked)
        UpdateLock("CountryOfOrigin", chkLockCountryOfOrigin.Checked)
        UpdateLock("ReleaseDate", chkLockReleaseDate.Checked)
        UpdateLock("CaseType", chkLockCaseType.Checked)
        UpdateLock("DataSource", chkLockDataSource.Checked)
        UpdateLock("Entire", chkLockEntire.Checked)

        ' Features, genres and subtitles are each rebuilt as new collections from the list items,
        ' replacing the profile's previous collections.
        Dim fs As New clsCCVFeatures
        For Each f As String In listFeatures.Items
            fs.Add(GetRevString(f.Trim))
        Next
        mCCVProfile.Features = fs

        Dim gs As New clsCCVGenres
        For Each f As String In listGenres.Items
            gs.Add(GetRevString(f.Trim))
        Next
        mCCVProfile.Genres = gs

        Dim ss As New clsCCVSubtitles
        For Each f As String In listSubtitles.Items
            ss.Add(GetRevString(f.Trim))
        Next
        mCCVProfile.Subtitles = ss

        Dim ls As New clsCCVStudios
        For Each lvi As ListViewItem In listStudios.Items
            ' Studios come from the objects stored in each item's Tag, not from the displayed
            ' text.
            ls.AddStudio(CType(lvi.Tag, clsCCVStudio))
        Next
        mCCVProfile.Studios = ls

        ' A currency is looked up only when the combo has text; empty text leaves the profile's
        ' previous currency unchanged.
        mCCVProfile.SRPInfo.SRPValue = CDbl(numSRPValue.Value)
        If comboSRPCurrency.Text <> "" Then
            mCCVProfile.SRPInfo.Currency = mDB.Currencies(comboSRPCurrency.Text)
        End If
        UpdateLock("Features", chkLockFeatures.Checked)
        UpdateLock("Genres", chkLockGenres.Checked)
        UpdateLock("Subtitles", chkLockSubtitles.Checked)
        UpdateLock("Studios", chkLockStudios.Checked)
        UpdateLock("SRPInfo", chkLockSRPInfo.Checked)

        UpdateLock("Cast", chkLockCast.Checked)
        UpdateLock("Crew", chkLockCrew.Checked)

        ' Overview and easter eggs keep leading whitespace and drop only trailing whitespace.
        mCCVProfile.Overview = textOverview.Text.TrimEnd
        UpdateLock("Overview", chkLockOverview.Checked)

        mCCVProfile.Eastereggs = textEastereggs.Text.TrimEnd
        UpdateLock("EasterEggs", chkLockEastereggs.Checked)

        ' The episodes control writes its own data; this method saves only the episode-tab
        ' settings it owns.
        ctlEpisodes.UpdateEpisodes()

        UpdateLock("AudioTracks", chkLockAudio.Checked)
        UpdateLock("VideoFormats", chkLockVideo.Checked)
        mCCVProfile.VideoFormat.PanAndScan = chkPanScan.Checked
        mCCVProfile.VideoFormat.FullFrame = chkFullFrame.Checked
        mCCVProfile.VideoFormat.Widescreen = chkWidescreen.Checked
        mCCVProfile.VideoFormat.Anamorphic = chkAnamorphic.Checked
        mCCVProfile.VideoFormat.AspectRatio = comboAspectRatio.Text.Trim
        If radioNTSC.Checked Then
            mCCVProfile.VideoFormat.VideoStandard = "NTSC"
        ElseIf radioPAL.Checked Then
            mCCVProfile.VideoFormat.VideoStandard = "PAL"
        Else
            mCCVProfile.VideoFormat.VideoStandard = textVideoFormatOther.Text.Trim
        End If
        ' This reverses the color display step, translating each "/"-separated part back with
        ' GetRevString.
        Dim s3() As String = comboVideoColor.Text.Split("/"c)
        Dim ss3 As New List(Of String)
        For Each si As String In s3
            ss3.Add(GetRevString(si))
        Next
        mCCVProfile.VideoFormat.Color = Join(ss3.ToArray, "/")
        mCCVProfile.VideoFormat.Is2D = chkVideo2D.Checked
        mCCVProfile.VideoFormat.Is3DBluRay = chkVideo3DBluRay.Checked
        mCCVProfile.VideoFormat.Is3DAnaglyph = chkVideo3DAnaglyph.Checked

        UpdateLock("Discs", chkLockDiscs.Checked)

        ' The existing boxset child collection is cleared in place and refilled from the profile
        ' objects held in each list item's Tag.
        Dim ps As clsCCVBoxset = CCVProfile.BoxsetChilds
        ps.Clear()
        For Each lvi As ListViewItem In listBoxsetChilds.Items
            ps.Add(CType(lvi.Tag, clsCCVProfile))
        Next

        ' The personal-data control copies its own fields into the profile.
        ctlPersonal.UpdateProfile()

        mCCVProfile.Notes = textNotes.Text.TrimEnd

        mCCVProfile.AdditionalInfos = ctlEditAdditionalInfos.AdditionalInfos
        UpdateLock("AdditionalInfo", chkLockAdditionalInfo.Checked)

        UpdateLock("CoverImages", chkLockCoverImages.Checked)
    End Sub

    ''' <summary>
    ''' Mirrors UpdateProfile for only the fields DisplayEpisode leaves enabled, but text is stored
    ''' untrimmed; the lock keys match those read in DisplayEpisode.
    ''' </summary>
    Private Sub UpdateEpisode()
        mCCVEpisode.Title = textTitle.Text
        mCCVEpisode.OriginalTitle = textOriginalTitle.Text
        mCCVEpisode.RunningTime = CInt(numRunningTime.Value)
        ' The localized season word is turned back into the stored English form.
        mCCVEpisode.Season = comboSeason.Text.Replace(GetString("Season"), "Season")
        mCCVEpisode.EpisodeNumber = CInt(numEpisodeNumber.Value)
        mCCVEpisode.Rating.RatingSystem = comboRatingSystem.Text
        mCCVEpisode.Rating.Rating = comboRating.Text
        mCCVEpisode.Rating.RatingDetails = textRatingDetails.Text
        mCCVEpisode.AirDate = dateReleaseDate.Value

        UpdateLock("Title", chkLockTitle.Checked)
        UpdateLock("OriginalTitle", chkLockOriginalTitle.Checked)
        UpdateLock("RunningTime", chkLockRunningTime.Checked)
        UpdateLock("SeasonName", chkLockSeason.Checked)
        UpdateLock("EpisodeNumber", chkLockEpisodeNumber.Checked)
        UpdateLock("Rating", chkLockRating.Checked)
        UpdateLock("AirDate", chkLockReleaseDate.Checked)
        UpdateLock("Entire", chkLockEntire.Checked)

        ' The list items hold localized text, so each is passed through GetRevString before it is
        ' stored on the episode.
        Dim fs As New clsCCVFeatures
        For Each f As String In listFeatures.Items
            fs.Add(GetRevString(f))
        Next
        mCCVEpisode.Features = fs

        Dim gs As New clsCCVGenres
        For Each f As String In listGenres.Items
            gs.Add(GetRevString(f))
        Next
        mCCVEpisode.Genres = gs

        Dim ss As New clsCCVSubtitles
        For Each f As String In listSubtitles.Items
            ss.Add(GetRevString(f))
        Next
        mCCVEpisode.Subtitles = ss

        Dim ls As New clsCCVStudios
        For Each lvi As ListViewItem In listStudios.Items
            ls.AddStudio(CType(lvi.Tag, clsCCVStudio))
        Next
        mCCVEpisode.Studios = ls

        ' Cast, crew and audio track edits are not copied here because the grids were bound to the
        ' episode's own lists; only their locks are saved.
        UpdateLock("Features", chkLockFeatures.Checked)
        UpdateLock("Genres", chkLockGenres.Checked)
        UpdateLock("Subtitles", chkLockSubtitles.Checked)
        UpdateLock("Studios", chkLockStudios.Checked)

        UpdateLock("Cast", chkLockCast.Checked)
        UpdateLock("Crew", chkLockCrew.Checked)

        mCCVEpisode.Overview = textOverview.Text
        UpdateLock("Overview", chkLockOverview.Checked)

        UpdateLock("AudioTracks", chkLockAudio.Checked)
        UpdateLock("VideoFormats", chkLockVideo.Checked)
        mCCVEpisode.VideoFormat.PanAndScan = chkPanScan.Checked
        mCCVEpisode.VideoFormat.FullFrame = chkFullFrame.Checked
        mCCVEpisode.VideoFormat.Widescreen = chkWidescreen.Checked
        mCCVEpisode.VideoFormat.Anamorphic = chkAnamorphic.Checked
        mCCVEpisode.VideoFormat.AspectRatio = comboAspectRatio.Text
        If radioNTSC.Checked Then
            mCCVEpisode.VideoFormat.VideoStandard = "NTSC"
        ElseIf radioPAL.Checked Then
            mCCVEpisode.VideoFormat.VideoStandard = "PAL"
        Else
            mCCVEpisode.VideoFormat.VideoStandard = textVideoFormatOther.Text
        End If
        ' This applies the same "/"-split reverse translation as UpdateProfile, e.g. a localized
        ' "Color/Black & White" is stored in English.
        Dim s3() As String = comboVideoColor.Text.Split("/"c)
        Dim ss3 As New List(Of String)
        For Each si As String In s3
            ss3.Add(GetRevString(si))
        Next
        mCCVEpisode.VideoFormat.Color = Join(ss3.ToArray, "/")
        mCCVEpisode.VideoFormat.Is2D = chkVideo2D.Checked
        mCCVEpisode.VideoFormat.Is3DBluRay = chkVideo3DBluRay.Checked
        mCCVEpisode.VideoFormat.Is3DAnaglyph = chkVideo3DAnaglyph.Checked

        mCCVEpisode.Notes = textNotes.Text

        ' The control was given the episode's collection in DisplayEpisode, and its current
        ' collection is assigned back here.
        mCCVEpisode.AdditionalInfos = ctlEditAdditionalInfos.AdditionalInfos
        UpdateLock("AdditionalInfo", chkLockAdditionalInfo.Checked)

        UpdateLock("CoverImages", chkLockCoverImages.Checked)
    End Sub
#End Region
End Class
