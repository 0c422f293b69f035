' Fills the profile editing form from a profile or episode object. Setting CCVProfile clears the
' episode flag and calls DisplayProfile, which copies each field into its control, loads pick
' lists from the database, and passes values through GetString. It also sets lock checkboxes from
' the profile's Locks collection and hands cast, crew, episodes, personal data and additional info
' to child controls. Setting CCVEpisode sets the flag, gives the cast and crew editors the series
' ID and database, then calls DisplayEpisode. Both paths read from mDB, so mDB must be assigned
' before either property is set.
Imports CCViewerUI
Imports FastColoredTextBoxNS


Imports CCViewerDb
Imports CCViewerDb.clsCCVStudios

Partial Public Class frmEditProfile
    Inherits System.Windows.Forms.Form

#Region " Properties "

    ''' <summary>
    ''' Assigning a profile displays it at once, so callers need no separate display call.
    ''' </summary>
    Public Property CCVProfile() As clsCCVProfile
        Get
            Return mCCVProfile
        End Get
        Set(ByVal value As clsCCVProfile)
            mCCVProfile = value
            ' Default episode flag
            mIsEpisode = False
            DisplayProfile()
        End Set
    End Property

    ''' <summary>
    ''' The value must not be Nothing, since SeriesID is read from it before anything is displayed;
    ''' the cast and crew editors are configured before DisplayEpisode runs.
    ''' </summary>
    Public Property CCVEpisode() As clsCCVEpisode
        Get
            Return mCCVEpisode
        End Get
        Set(ByVal value As clsCCVEpisode)
            mCCVEpisode = value
            ' Default episode flag
            mIsEpisode = True
            ctlEditCast.SetSeriesID(value.SeriesID)
            ctlEditCrew.SetSeriesID(value.SeriesID)
            ctlEditCast.SetCCVDB(mDB)
            ctlEditCrew.SetCCVDB(mDB)
            DisplayEpisode()
        End Set
    End Property

#End Region

#Region " Private Procedures "

    ''' <summary>
    ''' Returns without touching any control when no profile is set. For most combo boxes the list
    ''' is filled first and Text is set afterwards, so the current value can line up with a list
    ''' entry.
    ''' </summary>
    Private Sub DisplayProfile()
        If mCCVProfile Is Nothing Then
            Exit Sub
        End If
        ' Title and Edition Tab
        textTitle.Text = mCCVProfile.Title
        textSortTitle.Text = mCCVProfile.SortTitle
        textOriginalTitle.Text = mCCVProfile.OriginalTitle
        textOriginalSortTitle.Text = mCCVProfile.OriginalSortTitle
        textCustomTitle.Text = mCCVProfile.CustomTitle
        textCustomSortTitle.Text = mCCVProfile.CustomSortTitle
        textEdition.Text = mCCVProfile.Edition
        textUPC.Text = mCCVProfile.UPC
        Dim mediatype As String
        ' List entries and the profile's own value both pass through GetString, so
        ' comboMediaTypes.Text matches the entry as it appears in the list.
        For Each mediatype In mDB.GetMediaTypes()
            comboMediaTypes.Items.Add(GetString(mediatype))
        Next
        comboMediaTypes.Text = GetString(mCCVProfile.MediaType)
        ' A NumericUpDown raises an exception when Value lies outside its Minimum and Maximum, so
        ' the profile's year and running time must fit the control's range.
        numProductionYear.Value = mCCVProfile.ProductionYear
        textCollectionNumber.Text = mCCVProfile.CollectionNumber
        numRunningTime.Value = mCCVProfile.RunningTime
        ' Episode specific things
        comboSeason.Enabled = False
        lblSeason.Enabled = False
        numEpisodeNumber.Enabled = False
        lblEpisodeNumber.Enabled = False
        Dim collectiontype As String
        For Each collectiontype In mDB.GetCollectionTypes()
            comboCollectionType.Items.Add(GetString(collectiontype))
        Next
        comboCollectionType.Text = GetString(mCCVProfile.CollectionType)
        Dim Locality As String
        For Each Locality In mDB.GetLocalities()
            comboLocality.Items.Add(GetString(Locality))
        Next
        comboLocality.Text = GetString(mCCVProfile.Locality)
        ' Classement
        comboRatingSystem.Text = mCCVProfile.Rating.RatingSystem
        comboRating.Text = mCCVProfile.Rating.Rating
        textRatingDetails.Text = mCCVProfile.Rating.RatingDetails
        Dim i As Integer
        ' Regions holds indexes into listRegions, and each listed index is checked; an index at or
        ' beyond the item count raises an exception.
        For Each i In mCCVProfile.Regions
            listRegions.SetItemChecked(i, True)
        Next
        Dim coo As String
        For Each coo In mDB.CountryOfOrigins
            comboCountryOfOrigin.Items.Add(GetString(coo))
        Next
        Dim cootab() As String
        ' Country of origin is stored slash-separated and each part is translated on its own, so
        ' "A/B" becomes GetString("A") & "/" & GetString("B").
        cootab = Split(CCVProfile.CountryOfOrigin, "/")
        Dim j As Integer

        For j = 0 To cootab.Length - 1
            cootab(j) = GetString(cootab(j))
        Next
        comboCountryOfOrigin.Text = Join(cootab, "/")
        ' A DateTimePicker raises an exception for a date outside its MinDate and MaxDate.
        dateReleaseDate.Value = mCCVProfile.ReleaseDate
        'Case Type
        Dim casetype As String
        For Each casetype In mDB.CaseTypes
            comboCaseType.Items.Add(GetString(casetype))
        Next
        comboCaseType.Text = GetString(mCCVProfile.CaseType)
        chkSlipCover.Checked = mCCVProfile.SlipCover
        textDataSource.Text = mCCVProfile.DataSource
        ' Each lock checkbox is checked when Locks contains its key. Some keys differ from the
        ' control names: chkLockEdition reads "Description" and chkLockMediaTypes reads "Medium".
        chkLockTitle.Checked = mCCVProfile.Locks.Contains("Title")
        chkLockSortTitle.Checked = mCCVProfile.Locks.Contains("SortTitle")
        chkLockOriginalTitle.Checked = mCCVProfile.Locks.Contains("OriginalTitle")
        chkLockOriginalSortTitle.Checked = mCCVProfile.Locks.Contains("OriginalSortTitle")
        chkLockCustomTitle.Checked = mCCVProfile.Locks.Contains("CustomTitle")
        chkLockCustomSortTitle.Checked = mCCVProfile.Locks.Contains("CustomSortTitle")
        chkLockEdition.Checked = mCCVProfile.Locks.Contains("Description")
        chkLockUPC.Checked = mCCVProfile.Locks.Contains("UPC")
        chkLockMediaTypes.Checked = mCCVProfile.Locks.Contains("Medium")
        chkLockProductionYear.Checked = mCCVProfile.Locks.Contains("ProductionYear")
        chkLockCollectionNumber.Checked = mCCVProfile.Locks.Contains("CollectionNumber")
        chkLockRunningTime.Checked = mCCVProfile.Locks.Contains("RunningTime")
        ' Episode specific things
        chkLockSeason.Enabled = False
        chkLockEpisodeNumber.Enabled = False
        chkLockCollectionType.Checked = mCCVProfile.Locks.Contains("CollectionType")
        chkLockLocality.Checked = mCCVProfile.Locks.Contains("Locality")
        chkLockRating.Checked = mCCVProfile.Locks.Contains("Rating")
        chkLockRegions.Checked = mCCVProfile.Locks.Contains("Regions")
        chkLockCountryOfOrigin.Checked = mCCVProfile.Locks.Contains("CountryOfOrigin")
        chkLockReleaseDate.Checked = mCCVProfile.Locks.Contains("ReleaseDate")
        chkLockCaseType.Checked = mCCVProfile.Locks.Contains("CaseType")
        chkLockDataSource.Checked = mCCVProfile.Locks.Contains("DataSource")
        chkLockEntire.Checked = mCCVProfile.Locks.Contains("Entire")
        ' Features
        Dim feature As String
        ' The list shows this profile's features, while the combo below offers every distinct
        ' feature in the database.
        For Each feature In mCCVProfile.Features
            listFeatures.Items.Add(GetString(feature))
        Next
        ' Blank values from the query are skipped, so the combo holds no empty entry.
        Dim rsfeature As DataTable = mDB.OpenRecordSet("SELECT DISTINCT Feature FROM Features")
        For Each r As DataRow In rsfeature.Rows
            feature = r("Feature").ToString()
            If feature <> "" Then
                comboFeatures.Items.Add(GetString(feature))
            End If
        Next
        ' Genres
        Dim Genre As String
        For Each Genre In mCCVProfile.Genres
            listGenres.Items.Add(GetString(Genre))
        Next
        Dim rsgenres As DataTable = mDB.OpenRecordSet("SELECT DISTINCT Genre FROM Genres")
        For Each r As DataRow In rsgenres.Rows
            Genre = r("Genre").ToString()
            If Genre <> "" Then
                comboGenres.Items.Add(GetString(Genre))
            End If
        Next
        ' Subtitles
        Dim Subtitle As String
        For Each Subtitle In mCCVProfile.Subtitles
            listSubtitles.Items.Add(GetString(Subtitle))
        Next
        Dim rssubtitles As DataTable = mDB.OpenRecordSet("SELECT DISTINCT Subtitle FROM Subtitles")
        For Each r As DataRow In rssubtitles.Rows
            Subtitle = r("Subtitle").ToString()
            If Subtitle <> "" Then
                comboSubtitle.Items.Add(GetString(Subtitle))
            End If
        Next
        ' Studios
        For Each Studio As clsCCVStudio In mCCVProfile.Studios
            ' The studio object is kept in the row's Tag, and the type column shows the translated
            ' type.
            Dim lvi As ListViewItem = listStudios.Items.Add(Studio.Name)
            lvi.SubItems.Add(GetString(Studio.Type))
            lvi.Tag = Studio
        Next
        Dim rsstudio As DataTable = mDB.OpenRecordSet("SELECT DISTINCT Studio FROM Studios")
        For Each r As DataRow In rsstudio.Rows
            Dim StudioName As String = r("Studio").ToString()
            If StudioName <> "" Then
                ' Studio names are added untranslated, unlike the other suggestion lists.
                comboStudioNames.Items.Add(StudioName)
            End If
        Next
        ' "Media Company" is added first. Database types are then translated, blanks are skipped
        ' by the empty branch, and Contains prevents a type from appearing twice.
        comboStudioTypes.Items.Add(GetString("Media Company"))
        Dim rsstudiotype As DataTable = mDB.OpenRecordSet("SELECT DISTINCT [Type] FROM Studios")
        For Each Studiotype As DataRow In rsstudiotype.Rows
            Dim Studiotyp As String = GetString(Studiotype("Type").ToString())
            If Studiotyp = "" Then
            ElseIf Not comboStudioTypes.Items.Contains(Studiotyp) Then
                comboStudioTypes.Items.Add(Studiotyp)
            End If
        Next

        ' SRP
        numSRPValue.Value = mCCVProfile.SRPInfo.SRPValue
        ' Only the dictionary keys are listed, and the profile's Currency.ID is used as the text.
        ' The combo text stays as it is when the profile has no currency.
        For Each currency In mDB.Currencies
            comboSRPCurrency.Items.Add(currency.Key)
        Next
        If mCCVProfile.SRPInfo.Currency IsNot Nothing Then
            comboSRPCurrency.Text = mCCVProfile.SRPInfo.Currency.ID
        End If
        ' Lock icons
        chkLockFeatures.Checked = mCCVProfile.Locks.Contains("Features")
        chkLockGenres.Checked = mCCVProfile.Locks.Contains("Genres")
        chkLockSubtitles.Checked = mCCVProfile.Locks.Contains("Subtitles")
        chkLockStudios.Checked = mCCVProfile.Locks.Contains("Studios")
        chkLockSRPInfo.Checked = mCCVProfile.Locks.Contains("SRPInfo")
        ' Cast
        ctlEditCast.SetCast(mDB)
        ctlEditCast.gridSource.DataSource = mCCVProfile.Cast
        ctlEditCast.gridCredits.DataSource = ctlEditCast.gridSource
        chkLockCast.Checked = mCCVProfile.Locks.Contains("Cast")
        ' Crew
        ctlEditCrew.SetCrewTypes(mDB)
        ctlEditCrew.gridSource.DataSource = mCCVProfile.Crew
        ctlEditCrew.gridCredits.DataSource = ctlEditCrew.gridSource
        chkLockCrew.Checked = mCCVProfile.Locks.Contains("Crew")
        ' Overview
        textOverview.Text = mCCVProfile.Overview
        chkLockOverview.Checked = mCCVProfile.Locks.Contains("Overview")
        ' Easter eggs
        textEastereggs.Text = mCCVProfile.Eastereggs
        chkLockEastereggs.Checked = mCCVProfile.Locks.Contains("EasterEggs")
        ' Episode list
        ctlEpisodes.SetCCVDB(mDB, bUseOriginalTitle)
        ctlEpisodes.DisplayEpisodes(mCCVProfile.Episodes)
        ' Audio track(s)
        gridAudioSource.DataSource = mCCVProfile.AudioTracks
        gridAudio.DataSource = gridAudioSource
        chkLockAudio.Checked = mCCVProfile.Locks.Contains("AudioTracks")
        ' Video format
        chkLockVideo.Checked = mCCVProfile.Locks.Contains("VideoFormats")
        ' These aspect ratios are fixed choices; the profile's ratio is applied as text
        ' afterwards.
        comboAspectRatio.Items.Add("2.40")
        comboAspectRatio.Items.Add("2.35")
        comboAspectRatio.Items.Add("2.20")
        comboAspectRatio.Items.Add("1.85")
        comboAspectRatio.Items.Add("1.78")
        comboAspectRatio.Items.Add("1.66")
        comboAspectRatio.Items.Add("1.33")
        chkPanScan.Checked = mCCVProfile.VideoFormat.PanAndScan
        chkFullFrame.Checked = mCCVProfile.VideoFormat.FullFrame
        chkWidescreen.Checked = mCCVProfile.VideoFormat.Widescreen
        chkAnamorphic.Checked = mCCVProfile.VideoFormat.Anamorphic
        ' Anamorphic can only be ticked when widescreen is ticked; this sets that state for the
        ' loaded values.
        chkAnamorphic.Enabled = (chkWidescreen.Checked)
        comboAspectRatio.Text = mCCVProfile.VideoFormat.AspectRatio
        ' Any standard other than "NTSC" or "PAL", including an empty one, selects the Other
        ' option and shows the raw string.
        Select Case mCCVProfile.VideoFormat.VideoStandard
            Case "NTSC"
                radioNTSC.Checked = True
            Case "PAL"
                radioPAL.Checked = True
            Case Else
                radioFormatOther.Checked = True
                textVideoFormatOther.Text = mCCVProfile.VideoFormat.VideoStandard
        End Select
        comboVideoColor.Items.Add(GetString("Color"))
        comboVideoColor.Items.Add(GetString("Black & White"))
        comboVideoColor.Items.Add(GetString("Colorized"))
        comboVideoColor.Items.Add(GetString("Mixed"))
        ' The combined entry is built from two translated parts, matching how the profile's Color
        ' is translated part by part below. For example, "Color/Black & White" becomes
        ' GetString("Color") & "/" & GetString("Black & White"), which equals this fifth item.
        comboVideoColor.Items.Add(GetString("Color") & "/" & GetString("Black & White"))
        Dim couleurtab() As String = mCCVProfile.VideoFormat.Color.Split("/"c)
        Dim couleur2 As New List(Of String)

        For Each couleur As String In couleurtab
            couleur2.Add(GetString(couleur))
        Next
        comboVideoColor.Text = Join(couleur2.ToArray, "/")
        chkVideo2D.Checked = mCCVProfile.VideoFormat.Is2D
        chkVideo3DBluRay.Checked = mCCVProfile.VideoFormat.Is3DBluRay
        chkVideo3DAnaglyph.Checked = mCCVProfile.VideoFormat.Is3DAnaglyph
        ' Discs info
        gridDiscsSource.DataSource = mCCVProfile.Discs
        gridDiscs.DataSource = gridDiscsSource
        chkLockDiscs.Checked = mCCVProfile.Locks.Contains("Discs")
        ' Boxset childs
        CCVProfile.BoxsetChilds.SortByTitle(bUseOriginalTitle, bUseCustomTitle)
        For Each profile As CCViewerDb.clsCCVProfile In CCVProfile.BoxsetChilds
            Dim lvi As ListViewItem = listBoxsetChilds.Items.Add(GetTitle(profile))
            ' A year column is added only when the year is nonzero, so children without a year
            ' have a single column.
            If profile.ProductionYear <> 0 Then
                lvi.SubItems.Add(CStr(profile.ProductionYear))
            End If

            ' Each row keeps its child profile in Tag for later lookup.
            lvi.Tag = profile
        Next
        ctlPersonal.DisplayProfile(mCCVProfile)
        ' Private comments from notes field
        textNotes.Text = mCCVProfile.Notes
        ' Additional info
        ctlEditAdditionalInfos.CCVDB = mDB
        ctlEditAdditionalInfos.AdditionalInfos = mCCVProfile.AdditionalInfos
        chkLockAdditionalInfo.Checked = mCCVProfile.Locks.Contains("AdditionalInfo")
        ' Covers
        ShowCovers(mCCVProfile.ProfileID, picFrontCover, picBackCover)
        chkLockCoverImages.Checked = mCCVProfile.Locks.Contains("CoverImages")
    End Sub

#End Region

End Class
