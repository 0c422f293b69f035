' Fills the general-information panel and the tag, review, event and clearing views of the main
' form for a selected profile or episode. panelGeneralInfo is used as a two-column table. Each
' caption added through AddGeneralInfo opens a new fixed-height row and grows frameGeneralInfo by
' that height, and the control added next fills the value cell of that row. The two
' ShowGeneralInfo overloads first clear the panel and reset the frame to 20 pixels, then add
' caption/value pairs in display order. For profiles, a final full-width row holds the rating
' picture and region images, and its height is only known once all of them are placed.
Imports System.Text.RegularExpressions
Imports Microsoft.WindowsAPICodePack.Shell
Imports System.IO
Imports System.Data.OleDb
Imports CCViewerDb

Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Shared by every picture added in ShowGeneralInfo; emptied at the start of the profile
    ''' overload so tooltips from the previous profile are dropped.
    ''' </summary>
    Private mGeneralInfoToolTip As New ToolTip

#Region "Global Routines (Big Ones In Main File)"
    ''' <summary>
    ''' Order matters: each caption call must be followed by exactly one value control, or later
    ''' values slide into the wrong column.
    ''' </summary>
    Private Sub ShowGeneralInfo(ByRef CCVProfile As clsCCVProfile)
        mGeneralInfoToolTip.RemoveAll()
        panelGeneralInfo.Controls.Clear()
        panelGeneralInfo.RowStyles.Clear()
        frameGeneralInfo.Height = 20

        ' An empty caption opens the first row, whose value cell is the LinkLabel below showing
        ' the UPC.
        AddGeneralInfo("", False)
        Dim lblProfileID As New LinkLabel
        lblProfileID.Font = New Font(strFontName, Convert.ToSingle(decFontSize))
        lblProfileID.Text = CCVProfile.UPC
        If lblProfileID.Text <> "" Then
            ' Only set when the UPC is non-empty, so an empty label gets no click handler. The
            ' data is a web address ending in ProfileID with "Key_", dashes and "Disc ID:"
            ' removed.
            lblProfileID.Links(0).LinkData = "http://www.invelos.com/Forums.aspx?task=contributionnotes&type=DVD&ProfileUPC=" & CCVProfile.ProfileID.Replace("Key_", "").Replace("-", "").Replace("Disc ID:", "")
            AddHandler lblProfileID.LinkClicked, AddressOf LinkLabel_Clicked
        End If
        lblProfileID.Margin = New Padding(0, 0, 0, 0)
        lblProfileID.Width = 1000
        panelGeneralInfo.Controls.Add(lblProfileID)

        AddGeneralInfo("Title:", False)
        AddGeneralInfo(CCVProfile.Title)

        AddGeneralInfo("Original Title:", False)
        AddGeneralInfo(CCVProfile.OriginalTitle)

        AddGeneralInfo("Custom Title:", False)
        AddGeneralInfo(CCVProfile.CustomTitle)

        AddGeneralInfo("Produced:", False)
        ' The value cell for "Produced:" is a panel holding the year at x 0 to 35, followed by one
        ' 16x16 flag per country that has an image. For example, two known countries sit at x 35
        ' and x 55.
        Dim mProductionYear As New Panel
        mProductionYear.Dock = DockStyle.Fill
        Dim lblProductionYear As New Label
        lblProductionYear.Parent = mProductionYear
        lblProductionYear.Width = 35
        ' A year of 0 means no year, so the label stays blank.
        If CCVProfile.ProductionYear.ToString <> "0" Then lblProductionYear.Text = CCVProfile.ProductionYear.ToString
        Dim mLeft As Integer = 35
        For Each CountryOfOrigin As String In CCVProfile.CountriesOfOrigin
            ' Flag keys are "flag_" plus the lowercased country with spaces turned into
            ' underscores; countries without a stored image are skipped silently.
            Dim FileName As String = ReplaceInvalidFileCharacters("flag_" & CountryOfOrigin.ToLower.Replace(" ", "_"), "_")
            If mDicImagesFromDisc.ContainsKey(FileName) Then
                Dim pic As New PictureBox
                pic.Size = New Size(16, 16)
                pic.SizeMode = PictureBoxSizeMode.Zoom
                pic.Image = mDicImagesFromDisc(FileName)
                pic.Parent = mProductionYear
                pic.Left = mLeft
                mGeneralInfoToolTip.SetToolTip(pic, GetString(CountryOfOrigin))
                mLeft = mLeft + 20
            End If
        Next
        mProductionYear.Parent = panelGeneralInfo

        AddGeneralInfo("Collection Number:", False)
        AddGeneralInfo(CCVProfile.CollectionNumber)

        ' Studios of type "Media Company" are kept out here and listed separately under "Media
        ' Companies:" further down.
        Dim lstNames As New List(Of String)
        For Each Studio As clsCCVStudio In CCVProfile.Studios
            If Studio.Type <> "Media Company" Then
                lstNames.Add(Studio.Name)
            End If
        Next
        If lstNames.Count > 0 Then
            ' Row height grows 14 pixels per extra name so the line-joined list fits; three
            ' studios give 20 + 2*14 = 48.
            AddGeneralInfo("Studios:", False, 20 + ((lstNames.Count - 1) * 14))
            AddGeneralInfo(String.Join(vbCrLf, lstNames.ToArray))
        End If

        AddGeneralInfo("Collection Type:", False)
        AddGeneralInfo(GetString(CCVProfile.CollectionType))

        AddGeneralInfo("Running Time:", False)
        Dim RunTime As Integer = CCVProfile.RunningTime
        ' The minutes become a TimeSpan so hours and minutes can be split; 135 displays as "135
        ' min (2:15)".
        Dim ts As New TimeSpan(0, RunTime, 0)
        AddGeneralInfo(String.Format("{0} min ({1}:{2:00})", ts.TotalMinutes, ts.Hours, ts.Minutes))

        AddGeneralInfo("Case Type:", False)
        Dim CaseType As String = GetString(CCVProfile.CaseType)
        If CCVProfile.SlipCover = True Then
            CaseType = CaseType & ", " & GetString("Slip Cover")
        End If
        AddGeneralInfo(CaseType)

        'Add Region & Locality Flag Image With Tooltip
        AddGeneralInfo("Locality:", False)
        ' With a stored flag for the locality, the value cell is a small panel showing the flag
        ' with the localized name as tooltip; otherwise the localized text is shown, and an empty
        ' locality still adds a value so the row stays filled.
        If CCVProfile.Locality <> "" Then
            Dim mCountryFileName As String = ReplaceInvalidFileCharacters("flag_" & CCVProfile.Locality.ToLower.Replace(" ", "_"), "_")
            If mDicImagesFromDisc.ContainsKey(mCountryFileName) = False Then
                AddGeneralInfo(GetString(CCVProfile.Locality))
            Else
                Dim mLocalityControls As New Panel
                mLocalityControls.Parent = panelGeneralInfo
                Dim pic As New PictureBox
                pic.Size = New Size(16, 16)
                pic.SizeMode = PictureBoxSizeMode.Zoom
                pic.Image = mDicImagesFromDisc(mCountryFileName)
                pic.Parent = mLocalityControls
                mGeneralInfoToolTip.SetToolTip(pic, GetString(CCVProfile.Locality))
                pic.Left = 3
            End If
        Else
            AddGeneralInfo(GetString(CCVProfile.Locality))
        End If

        AddGeneralInfo("Release Date:", False)
        Dim reDate As String = FormatDateTime(CCVProfile.ReleaseDate, vbShortDate)
        ' 30 Dec 1899 serves as the empty date; comparing formatted strings blanks any release
        ' date on that day.
        If reDate = FormatDateTime(New Date(CInt("1899"), CInt("12"), CInt("30")), vbShortDate) Then
            reDate = ""
        End If
        AddGeneralInfo(reDate)

        Dim lstMCNames As New List(Of String)
        For Each Studio As clsCCVStudio In CCVProfile.Studios
            If Studio.Type = "Media Company" Then
                lstMCNames.Add(Studio.Name)
            End If
        Next
        If lstMCNames.Count > 0 Then
            AddGeneralInfo("Media Companies:", False, 20 + ((lstMCNames.Count - 1) * 14))
            AddGeneralInfo(String.Join(vbCrLf, lstMCNames.ToArray))
        End If

        AddGeneralInfo("Purchased:", False)
        Dim mpDate As String = FormatDateTime(CCVProfile.PurchaseInfo.PurchaseDate, vbShortDate)
        If mpDate = FormatDateTime(New Date(CInt("1899"), CInt("12"), CInt("30")), vbShortDate) Then
            mpDate = ""
        End If
        ' The place name is appended in parentheses even when the date was blanked, giving a value
        ' such as " (Place)".
        If CCVProfile.PurchaseInfo.PurchasePlace.Name <> "" Then mpDate = mpDate & " (" & CCVProfile.PurchaseInfo.PurchasePlace.Name & ")"
        AddGeneralInfo(mpDate)

        AddGeneralInfo("Purchase Price:", False)
        Dim mpPrice As String = ""
        ' A gift shows "Gift", optionally followed by the localized " from {0}" text, instead of
        ' any price.
        If CCVProfile.PurchaseInfo.IsGift = True Then
            mpPrice = GetString("Gift")
            If CCVProfile.PurchaseInfo.ReceivedFrom.Name <> "" Then mpPrice = mpPrice & GetString(" from {0}", CCVProfile.PurchaseInfo.ReceivedFrom.Name)
        Else
            Dim mPrice As Double = CCVProfile.PurchaseInfo.Price
            Dim mID As String = CCVProfile.PurchaseInfo.Currency.ID
            Dim mSymbol As String = CCVProfile.PurchaseInfo.Currency.Symbol
            Dim mName As String = CCVProfile.PurchaseInfo.Currency.Name

            ' Converts only when a display currency is chosen and differs from the purchase
            ' currency. ConvertedPrice returning -1 keeps the original price and the original
            ' currency details.
            If strDisplayCurrency <> "" And strDisplayCurrency <> mID Then
                mPrice = CCVProfile.PurchaseInfo.ConvertedPrice(strDisplayCurrency)
                If mPrice = -1 Then
                    mPrice = CCVProfile.PurchaseInfo.Price
                Else
                    mID = strDisplayCurrency
                    ' Symbol and name come from the database currency list; an unknown ID shows no
                    ' symbol and uses the ID itself as the name.
                    If mDB.Currencies.ContainsKey(mID) Then
                        mSymbol = mDB.Currencies(mID).Symbol
                        mName = mDB.Currencies(mID).Name
                    Else
                        mSymbol = ""
                        mName = mID
                    End If
                End If
            End If
            ' A zero price leaves the value blank; otherwise, for example, symbol "$" and 12.5
            ' give "$12.50" followed by the name in parentheses.
            If mPrice <> 0 Then
                mpPrice = String.Format("{0}{1:0.00}", mSymbol, mPrice)
                If mName <> "" Then mpPrice = mpPrice & " (" & mName & ")"
            End If
        End If
        AddGeneralInfo(mpPrice)

        ' Rating image keys are "rating_<locality>_<rating>", lowercased with spaces as
        ' underscores. The characters + ( ) [ ] are escaped next so the key can be used inside the
        ' regex.
        Dim mRatingFileName As String = ReplaceInvalidFileCharacters(String.Format("rating_{0}_{1}", CCVProfile.Locality, CCVProfile.Rating.Rating).ToLower.Replace(" ", "_"), "_")
        mRatingFileName = mRatingFileName.Replace("+", "\+")
        mRatingFileName = mRatingFileName.Replace("(", "\(")
        mRatingFileName = mRatingFileName.Replace(")", "\)")
        mRatingFileName = mRatingFileName.Replace("[", "\[")
        mRatingFileName = mRatingFileName.Replace("]", "\]")
        ' The pattern matches a key ending in the rating name, optionally followed by "_yyyy_mm",
        ' which marks a dated variant of the image.
        Dim rgxRating As New Regex(mRatingFileName & "(_(\d{4})_(\d{2}))?$")
        Dim imgRating As Image = Nothing
        ' An undated match is taken but the loop keeps going, so a later undated match replaces
        ' it. A dated match is taken, and ends the search, only when the release date is set and
        ' falls before its cutoff.
        For Each Image As KeyValuePair(Of String, Image) In mDicImagesFromDisc
            If rgxRating.IsMatch(Image.Key) Then
                Dim match As Match = rgxRating.Match(Image.Key)
                If match.Groups(1).Value <> "" Then
                    Dim myYear As Integer = Integer.Parse(match.Groups(2).Value)
                    ' The cutoff is the first day of the month after the key's month; "_2004_12"
                    ' rolls over to 1 Jan 2005.
                    Dim myMonth As Integer = Integer.Parse(match.Groups(3).Value) + 1
                    If myMonth = 13 Then
                        myMonth = 1
                        myYear = myYear + 1
                    End If
                    If CCVProfile.ReleaseDate <> New Date(CInt("1899"), CInt("12"), CInt("30")) And CCVProfile.ReleaseDate < New Date(myYear, myMonth, 1) Then
                        imgRating = Image.Value
                        Exit For
                    End If
                Else
                    imgRating = Image.Value
                End If
            End If
        Next

        'Add Rating Label Or Image With Tooltip
        Dim panelDetails As New Panel
        panelDetails.Dock = DockStyle.Fill
        ' This row style is shared by the full-width details row. It is added to RowStyles now to
        ' keep row order, and its height is filled in after the region images are measured.
        Dim myRowStyle As New RowStyle
        Dim mMaxHeight As Integer = 0
        Dim intRgnPos As Integer = 3
        ' Without a matching image, rating and details appear as ordinary text rows. With one, a
        ' clickable picture tagged "Rating" shows them in its tooltip instead.
        If imgRating Is Nothing Then
            AddGeneralInfo("Rating:", False)
            AddGeneralInfo(CCVProfile.Rating.Rating)

            AddGeneralInfo("Rating Details:", False)
            AddGeneralInfo(GetString(CCVProfile.Rating.RatingDetails))

            panelGeneralInfo.RowStyles.Add(myRowStyle)
        Else
            panelGeneralInfo.RowStyles.Add(myRowStyle)
            Dim picRating As New PictureBox
            picRating.SizeMode = PictureBoxSizeMode.AutoSize
            picRating.Image = imgRating
            picRating.Cursor = Cursors.Hand
            picRating.Tag = "Rating"
            AddHandler picRating.Click, AddressOf QuickEditLabel
            ' The details row must be at least 10 pixels taller than the rating picture; region
            ' images may raise this further.
            mMaxHeight = picRating.Height + 10
            picRating.Parent = panelDetails
            Dim Tooltip As String = GetString(CCVProfile.Rating.RatingDescription)
            If Tooltip <> "" Then Tooltip = Tooltip & vbCrLf
            Tooltip = Tooltip & GetString(CCVProfile.Rating.RatingDetails)
            mGeneralInfoToolTip.SetToolTip(picRating, Tooltip)
            picRating.Left = 2
        End If
        panelGeneralInfo.SetColumnSpan(panelDetails, 2)
        panelDetails.Parent = panelGeneralInfo

        'Add Region Images With Tooltips
        Dim mPanelWidth As Integer = frameGeneralInfo.ClientSize.Width
        ' Region images are laid out right to left from 10 pixels inside the frame's right edge.
        ' Iterating the list backwards leaves the first region leftmost.
        intRgnPos = mPanelWidth - 10
        For x As Integer = CCVProfile.Regions.Count - 1 To 0 Step -1
            Dim rgn As Integer = CCVProfile.Regions.Item(x)
            Dim pic As New PictureBox
            pic.Parent = panelDetails
            pic.SizeMode = PictureBoxSizeMode.AutoSize
            ' For Blu-ray media, region codes 1, 2, 3 and 0 map to the A, B, C and ABC images; any
            ' other code leaves the picture empty. DVD images are looked up by the region number
            ' itself.
            If CCVProfile.MediaTypes.Contains("Blu-ray Disc") Or CCVProfile.MediaTypes.Contains("Blu-ray") Then
                Select Case rgn
                    Case 1
                        pic.Image = mDicImagesFromDisc("region_bluray_a")
                    Case 2
                        pic.Image = mDicImagesFromDisc("region_bluray_b")
                    Case 3
                        pic.Image = mDicImagesFromDisc("region_bluray_c")
                    Case 0
                        pic.Image = mDicImagesFromDisc("region_bluray_abc")
                End Select
            Else
                pic.Image = mDicImagesFromDisc("region_dvd_" & rgn)
            End If
            If pic.Height + 10 > mMaxHeight Then mMaxHeight = pic.Height + 10
            ' Each image moves left by its own width plus a 10-pixel gap; for example, widths 30
            ' and 40 from position 290 give lefts 250 and 200.
            intRgnPos = intRgnPos - (pic.Width + 10)
            pic.Left = intRgnPos
            ' Tops are computed against the tallest height seen so far, which keeps each picture
            ' 10 pixels above the bottom of the row as known at that point.
            pic.Top = mMaxHeight - pic.Height - 10
        Next

        myRowStyle.Height = mMaxHeight
        ' Only now is the details row height known, so the frame grows by it here rather than when
        ' the row style was added.
        frameGeneralInfo.Height = frameGeneralInfo.Height + myRowStyle.Height

        'Show Feature Specifications
        lblGenres.Visible = False
        ' The feature labels are reset to hidden for every profile before the lists are passed to
        ' the Show methods below.
        lblGenreValues.Visible = False
        lblFeatures.Visible = False
        lblFeatureValues.Visible = False
        lblSubtitles.Visible = False
        lblSubtitleValues.Visible = False
        lblAudioTracks.Visible = False
        lblAudioTrackValues.Visible = False
        lblVideoFormats.Visible = False
        lblVideoFormatValues.Visible = False

        ShowGenres(CCVProfile.Genres)
        ShowFeatures(CCVProfile.Features)
        ShowSubtitles(CCVProfile.Subtitles)
        ShowAudioTracks(CCVProfile.AudioTracks)
        ' The second argument is True when the media types do not include "DVD".
        ShowVideoFormats(CCVProfile.VideoFormat, CCVProfile.MediaTypes.Contains("DVD") = False)

        ShowPersonInfo(False)
    End Sub

    ''' <summary>
    ''' Builds the same table layout for an episode with fewer rows and no details row or pictures.
    ''' All studios are listed here with no media-company split, and the shared tooltip is not
    ''' cleared.
    ''' </summary>
    Private Sub ShowGeneralInfo(ByRef CCVEpisode As clsCCVEpisode)
        panelGeneralInfo.Controls.Clear()
        panelGeneralInfo.RowStyles.Clear()
        frameGeneralInfo.Height = 20

        AddGeneralInfo("Title:", False)
        AddGeneralInfo(CCVEpisode.Title)

        AddGeneralInfo("Original Title:", False)
        AddGeneralInfo(CCVEpisode.OriginalTitle)

        Dim lstSNames As New List(Of String)
        For Each Studio As clsCCVStudio In CCVEpisode.Studios
            lstSNames.Add(Studio.Name)
        Next
        If lstSNames.Count > 0 Then
            AddGeneralInfo("Studios:", False, 20 + ((lstSNames.Count - 1) * 14))
            AddGeneralInfo(String.Join(vbCrLf, lstSNames.ToArray))
        End If

        AddGeneralInfo("Running Time:", False)
        Dim RunTime As Integer : RunTime = 0
        RunTime = CCVEpisode.RunningTime
        Dim ts As New TimeSpan(0, RunTime, 0)
        AddGeneralInfo(String.Format("{0} min ({1}:{2:00})", ts.TotalMinutes, ts.Hours, ts.Minutes))

        AddGeneralInfo("Rating:", False)
        AddGeneralInfo(CCVEpisode.Rating.Rating)

        AddGeneralInfo("Rating Details:", False)
        AddGeneralInfo(GetString(CCVEpisode.Rating.RatingDetails))


        AddGeneralInfo("Air Date:", False)
        Dim airDate As String = FormatDateTime(CCVEpisode.AirDate, vbShortDate)
        ' As with the release date, a date formatting the same as 30 Dec 1899 is shown as blank.
        If airDate = FormatDateTime(New Date(CInt("1899"), CInt("12"), CInt("30")), vbShortDate) Then
            airDate = ""
        End If
        AddGeneralInfo(airDate)

        'Show Feature Specifications
        lblGenres.Visible = False
        lblGenreValues.Visible = False
        lblFeatures.Visible = False
        lblFeatureValues.Visible = False
        lblSubtitles.Visible = False
        lblSubtitleValues.Visible = False
        lblAudioTracks.Visible = False
        lblAudioTrackValues.Visible = False
        lblVideoFormats.Visible = False
        lblVideoFormatValues.Visible = False

        ShowGenres(CCVEpisode.Genres)
        ShowFeatures(CCVEpisode.Features)
        ShowSubtitles(CCVEpisode.Subtitles)
        ShowAudioTracks(CCVEpisode.AudioTracks)
        ShowVideoFormats(CCVEpisode.VideoFormat, False)

        ShowPersonInfo(False)
    End Sub

    ''' <summary>
    ''' Clears every check in the tag tree, then checks each node whose Name equals a tag's
    ''' FullName, so a tag with no node changes nothing.
    ''' </summary>
    Private Sub ShowTags(ByRef CCVTags As clsCCVTags)
        UncheckTags(treeTags.Nodes)
        For Each Tag As clsCCVTag In CCVTags
            CheckTags(treeTags.Nodes, Tag.FullName)
        Next
    End Sub

    ''' <summary>
    ''' Recurses through every level so no check from the previous item survives.
    ''' </summary>
    Private Sub UncheckTags(ByRef nodes As TreeNodeCollection)
        For Each node As TreeNode In nodes
            node.Checked = False
            UncheckTags(node.Nodes)
        Next
    End Sub

    ''' <summary>
    ''' Searches the whole tree rather than stopping at the first hit, so every node with a matching
    ''' Name at any depth is checked.
    ''' </summary>
    Private Sub CheckTags(ByRef nodes As TreeNodeCollection, ByVal key As String)
        For Each node As TreeNode In nodes
            If node.Name = key Then
                node.Checked = True
            End If
            CheckTags(node.Nodes, key)
        Next
    End Sub

    ''' <summary>
    ''' Refresh is called after each value so the review controls redraw immediately.
    ''' </summary>
    Private Sub ShowReview(ByRef CCVReview As clsCCVReview)
        revFilm.Value = CCVReview.Film
        revFilm.Refresh()
        revVideo.Value = CCVReview.Video
        revVideo.Refresh()
        revAudio.Value = CCVReview.Audio
        revAudio.Refresh()
        revExtras.Value = CCVReview.Extras
        revExtras.Refresh()
    End Sub

    ''' <summary>
    ''' Binds the grid to a copy of the events with localized event types, leaving the original
    ''' collection unchanged. The grid's DataSource is cleared first so it rebinds to the new list.
    ''' </summary>
    Private Sub ShowEvents(ByVal CCVEvents As clsCCVEvents)
        Dim tempEvents As New clsCCVEvents
        For Each Event1 As clsCCVEvent In CCVEvents
            Dim newEvent As New clsCCVEvent
            tempEvents.AddEvent(newEvent)
            newEvent.EventType = GetString(Event1.EventType)
            newEvent.Timestamp = Event1.Timestamp
            newEvent.User = Event1.User
            newEvent.Comment = Event1.Comment
        Next
        gridEvents.DataSource = Nothing
        ClsCCVEventsBindingSource.DataSource = tempEvents
        gridEvents.DataSource = ClsCCVEventsBindingSource
    End Sub

    ''' <summary>
    ''' Resets every detail view before another item is displayed. The browser views get an empty
    ''' page that still carries the overview stylesheet.
    ''' </summary>
    Private Sub ClearAllControls()
        panelGeneralInfo.Controls.Clear()
        panelLinks.Controls.Clear()
        listEpisodes.Items.Clear()
        listAppearances.Items.Clear()
        treeAwards.Nodes.Clear()
        labelAwards.Text = ""
        picBackCover.ImageLocation = ""
        picFrontCover.ImageLocation = ""
        picHeadshot.ImageLocation = ""
        ' Element 0 holds a text value and element 1 a number; both are reset along with the
        ' headshot picture.
        mCurrentHeadShotCredit(0) = ""
        mCurrentHeadShotCredit(1) = 0
        listCast.Items.Clear()
        listCrew.Items.Clear()
        Dim emptyPage As String = "<html><head><style type='text/css'> body { margin: 10px; font: 10pt Arial; text-align: justify; } p { margin: 0.5em auto }</style></head><body/></html>"
        webOverview.DocumentText = emptyPage
        webNotes.DocumentText = emptyPage
        webEastereggs.DocumentText = emptyPage
        layoutSkins.Controls.Clear()
        lblGenreValues.Text = ""
        lblFeatureValues.Text = ""
        lblSubtitleValues.Text = ""
        lblAudioTrackValues.Text = ""
        lblVideoFormatValues.Text = ""

        revFilm.Value = 0
        revVideo.Value = 0
        revAudio.Value = 0
        revExtras.Value = 0

        ClsCCVEventsBindingSource.DataSource = Nothing

        ClsCCVDiscsBindingSource.DataSource = Nothing
        gridDiscs.DataSource = Nothing
        gridEvents.DataSource = Nothing

        listInfoNames.Items.Clear()
        textInfoValue.Text = ""
    End Sub

    ''' <summary>
    ''' Captions (IsValue False) are translated, start a new absolute-height row and grow the frame
    ''' by Height. Values only fill the next cell and add no row.
    ''' </summary>
    Private Sub AddGeneralInfo(ByVal val As String, Optional ByVal IsValue As Boolean = True, Optional ByVal Height As Integer = 20)
        Dim lbl As New Label
        If IsValue = True Then
            ' Ampersands are doubled because a Label would otherwise treat a single "&" as a
            ' mnemonic marker and hide it.
            lbl.Text = val.Replace("&", "&&")
        Else
            lbl.Text = GetString(val).Replace("&", "&&")
            ' The colon is stripped so the caption can be checked against the fixed list of
            ' quick-editable fields. Matching captions become clickable and carry the field name
            ' in Tag for QuickEditLabel.
            val = val.Replace(":", "")
            If val = "Title" Or val = "Original Title" Or val = "Custom Title" Or val = "Case Type" Or val = "Collection Type" Or val = "Collection Number" Or val = "Rating" Or val = "Media Type" Or val = "Locality" Or val = "Rating Details" Or val = "Running Time" Then
                lbl.Tag = val
                lbl.Cursor = Cursors.Hand
                AddHandler lbl.Click, AddressOf QuickEditLabel
            End If
        End If
        lbl.Dock = DockStyle.Fill
        lbl.TextAlign = ContentAlignment.TopLeft
        lbl.Font = New Font(strFontName, Convert.ToSingle(decFontSize))
        lbl.Parent = panelGeneralInfo
        ' A wide label with Dock Fill takes the whole cell width, so long values are not clipped
        ' by a narrow default width.
        lbl.Width = 1000
        If IsValue = False Then
            Dim myRowStyle As New RowStyle
            myRowStyle.SizeType = SizeType.Absolute
            myRowStyle.Height = Height
            panelGeneralInfo.RowStyles.Add(myRowStyle)
            frameGeneralInfo.Height = frameGeneralInfo.Height + Height
        End If
    End Sub

#End Region


End Class
