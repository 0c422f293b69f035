' Adds profiles, TV shows and episodes through edit dialogs, and fills the detail panel for the
' item being shown. Each Add method works on the first control of the selected tab, which it casts
' to a ListView. It runs the edit dialog and, only if that returns True, stores the object in mDB
' or its parent show. It then rebuilds the lists and finds the new object again by its ID so it
' can be selected and loaded. The detail sections stack vertically: features, subtitles, audio and
' video each place their labels below the previous section's value label. They must therefore run
' in that order, after ShowGenres.
Imports CCViewerDb
Imports CCViewerUI

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub AddProfile()
        Dim oProfile As New clsCCVProfile
        Dim oSourceView As ListView = DirectCast(tabColList.SelectedTab.Controls(0), ListView)

        ' When the selected tab is named after a collection type, the new profile starts with that
        ' type; on the TV_Shows and All tabs it is left unset.
        If tabColList.SelectedTab.Name <> "TV_Shows" And tabColList.SelectedTab.Name <> "All" Then
            oProfile.CollectionType = tabColList.SelectedTab.Name
        End If

        If EditProfile(oProfile) = True Then
            mDB.GetProfiles.AddProfile(oProfile)
            Dim sTag As String = oProfile.CollectionType
            ' A profile without a collection type is listed on the "All" tab, so the key is mapped
            ' before checking whether a tab must be created.
            If sTag = "" Then
                sTag = "All"
            End If
            ' The tab is loaded only when missing, so adding to an existing type never builds a
            ' duplicate tab.
            If tabColList.TabPages.ContainsKey(sTag) = False Then
                LoadColTab(sTag)
            End If

            InitProfileAndGroup(oProfile)

            DisplayColItemByObject(oProfile)
            UpdateCollectionCount()
        End If

    End Sub

    Private Sub AddEpisode()
        Dim oView As ListView = DirectCast(tabColList.SelectedTab.Controls(0), ListView)
        ' A TV show must be focused in the current list, because the new episode takes its
        ' SeriesID.
        If oView.FocusedItem Is Nothing Then Exit Sub
        Dim oTVShow As clsCCVTVShow = DirectCast(oView.FocusedItem.Tag, clsCCVTVShow)
        Dim oEpisode As New clsCCVEpisode
        oEpisode.SeriesID = oTVShow.SeriesID

        If listEpisodes.FocusedItem IsNot Nothing Then
            Dim oPrevEpisode As clsCCVEpisode
            ' The template is the last episode in the focused episode's group, not the focused
            ' episode itself. For example, if a season holds episodes 1 to 10 and episode 3 is
            ' focused, the new episode gets number 11 in that season.
            oPrevEpisode = DirectCast(listEpisodes.FocusedItem.Group.Items(listEpisodes.FocusedItem.Group.Items.Count - 1).Tag, clsCCVEpisode)
            oEpisode.Season = oPrevEpisode.Season
            oEpisode.EpisodeNumber = oPrevEpisode.EpisodeNumber + 1
            ' This date value counts as an unset air date and is not carried over; otherwise the
            ' new episode airs seven days after the template.
            If oPrevEpisode.AirDate <> #12/30/1899# Then
                oEpisode.AirDate = oPrevEpisode.AirDate.AddDays(7)
            End If
            Dim sGenre As String
            For Each sGenre In oPrevEpisode.Genres
                oEpisode.Genres.Add(sGenre)
            Next

            ' Each cast credit is copied field by field into a new object, so editing the new
            ' episode's cast does not change the template episode's credits.
            Dim oCast As New clsCCVCredits(True)
            Dim oCredit As clsCCVCredit
            Dim oNewCredit As clsCCVCredit
            For Each oCredit In oPrevEpisode.Cast
                oNewCredit = New clsCCVCredit
                oNewCredit.FullName = oCredit.FullName
                oNewCredit.Role = oCredit.Role
                oNewCredit.BirthYear = oCredit.BirthYear
                oNewCredit.DubbingArtist = oCredit.DubbingArtist
                oNewCredit.IsCreditOnly = oCredit.IsCreditOnly
                oNewCredit.IsRegular = oCredit.IsRegular
                oNewCredit.IsUncredited = oCredit.IsUncredited
                oNewCredit.IsVoice = oCredit.IsVoice
                oCast.AddCredit(oNewCredit)
            Next

            oEpisode.Cast = oCast

            ' The crew is copied the same way into a separate collection built with False, which
            ' keeps it distinct from the cast collection.
            Dim oCrew As New clsCCVCredits(False)
            Dim oPrevCrewMember As clsCCVCredit
            Dim oNewCrewMember As clsCCVCredit
            For Each oPrevCrewMember In oPrevEpisode.Crew
                oNewCrewMember = New clsCCVCredit
                oNewCrewMember.FullName = oPrevCrewMember.FullName
                oNewCrewMember.Role = oPrevCrewMember.Role
                oNewCrewMember.BirthYear = oPrevCrewMember.BirthYear
                oNewCrewMember.DubbingArtist = oPrevCrewMember.DubbingArtist
                oNewCrewMember.IsCreditOnly = oPrevCrewMember.IsCreditOnly
                oNewCrewMember.IsRegular = oPrevCrewMember.IsRegular
                oNewCrewMember.IsUncredited = oPrevCrewMember.IsUncredited
                oNewCrewMember.IsVoice = oPrevCrewMember.IsVoice
                oCrew.AddCredit(oNewCrewMember)
            Next

            oEpisode.Crew = oCrew
        Else
            ' With no focused episode, an empty list starts at "Season 1", episode 1. Otherwise
            ' the new episode follows the last item of the last group, and that item's
            ' EpisodeNumber is read through late binding on Tag.
            If listEpisodes.Groups.Count = 0 Then
                oEpisode.Season = "Season 1"
                oEpisode.EpisodeNumber = 1
            Else
                oEpisode.Season = listEpisodes.Groups(listEpisodes.Groups.Count - 1).Name
                oEpisode.EpisodeNumber = listEpisodes.Groups(listEpisodes.Groups.Count - 1).Items(listEpisodes.Groups(listEpisodes.Groups.Count - 1).Items.Count - 1).Tag.EpisodeNumber + 1
            End If
        End If

        If EditEpisode(oEpisode) = True Then
            oTVShow.Episodes.AddEpisode(oEpisode)
            ' The whole episode list is rebuilt, so the new item is found by EpisodeID rather than
            ' by position.
            mTools.ShowEpisodes(listEpisodes, oTVShow.Episodes, bUseOriginalTitle, False)
            Dim oLI As ListViewItem
            Dim oLoopEp As clsCCVEpisode
            For Each oLI In listEpisodes.Items
                oLoopEp = DirectCast(oLI.Tag, clsCCVEpisode)
                If oLoopEp.EpisodeID = oEpisode.EpisodeID Then
                    oView.FocusedItem = oLI
                    oLI.Selected = True
                    oLI.EnsureVisible()
                    LoadEpisode(oLoopEp)
                    Exit For
                End If
            Next
            ' Show titles include the episode count, so they are rewritten after an episode is
            ' added.
            UpdateTVShowTitleList()
        End If
    End Sub

    ''' <summary>
    ''' Rewrites every show row as its title plus the episode count, so a show with 12 episodes
    ''' reads "Title (12)". The TV_Shows tab must exist; the FilteredTV tab is updated only when
    ''' present.
    ''' </summary>
    Private Sub UpdateTVShowTitleList()
        Dim oView As ListView = DirectCast(tabColList.TabPages("TV_Shows").Controls(0), ListView)
        Dim oTVShow As clsCCVTVShow
        Dim oLI As ListViewItem
        Dim sTitle As String
        For Each oLI In oView.Items
            oTVShow = DirectCast(oLI.Tag, clsCCVTVShow)
            sTitle = GetTitle(oTVShow)
            sTitle += " (" & oTVShow.Episodes.Count & ")"
            oLI.Text = sTitle
        Next

        If tabColList.TabPages.ContainsKey("FilteredTV") Then
            oView = DirectCast(tabColList.TabPages("FilteredTV").Controls(0), ListView)
            For Each oLI In oView.Items
                oTVShow = DirectCast(oLI.Tag, clsCCVTVShow)
                sTitle = GetTitle(oTVShow)
                sTitle += " (" & oTVShow.Episodes.Count & ")"
                oLI.Text = sTitle
            Next
        End If
    End Sub

    Private Sub AddTVShow()
        Dim oView As ListView = DirectCast(tabColList.SelectedTab.Controls(0), ListView)
        Dim oTVShow As New clsCCVTVShow
        ' Nothing is stored unless the dialog returns True.
        If EditTVShow(oTVShow) Then
            mDB.GetTVShows.AddTVShow(oTVShow)
            ' The list is rebuilt from the database, and the new show is then located by SeriesID
            ' so it can be selected and loaded.
            ListAllTVShows()
            UpdateCollectionCount()
            Dim oLI As ListViewItem
            Dim oLoopShow As clsCCVTVShow
            For Each oLI In oView.Items
                oLoopShow = DirectCast(oLI.Tag, clsCCVTVShow)
                If oLoopShow.SeriesID = oTVShow.SeriesID Then
                    oView.FocusedItem = oLI
                    oLI.Selected = True
                    oLI.EnsureVisible()
                    LoadTVShow(oLoopShow)
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' A left click opens the link only if it is an http or https address. A right click stores the
    ''' URL and the label text in the context menu items' Tag for their handlers to use.
    ''' </summary>
    Private Sub LinkLabel_Clicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        Dim oLinkLabel As LinkLabel = DirectCast(sender, LinkLabel)

        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            If IsWebLink(e.Link.LinkData.ToString) Then
                Process.Start(e.Link.LinkData.ToString)
            End If
        ElseIf e.Button = System.Windows.Forms.MouseButtons.Right Then
            cmnuCopyLink.Tag = e.Link.LinkData.ToString
            cmnuAddLink.Tag = oLinkLabel.Text
        End If
    End Sub

    ''' <summary>
    ''' Returns True only for absolute http or https URIs. Relative text fails TryCreate and returns
    ''' False, and an absolute URI with another scheme, such as ftp, also returns False.
    ''' </summary>
    Private Shared Function IsWebLink(ByVal sLink As String) As Boolean
        Dim oUri As Uri = Nothing
        If Not Uri.TryCreate(sLink, UriKind.Absolute, oUri) Then Return False
        Return oUri.Scheme = Uri.UriSchemeHttp OrElse oUri.Scheme = Uri.UriSchemeHttps
    End Function

    ''' <summary>
    ''' One tooltip is shared by all link labels; ShowLinks clears its associations before building
    ''' new labels.
    ''' </summary>
    Private ReadOnly mLinkToolTip As New ToolTip()

    Private Sub ShowLinks(ByRef Infos As clsCCVInfos)
        mLinkToolTip.RemoveAll()
        ' Disposing a control removes it from its parent's collection, so this loop shrinks the
        ' collection until it is empty.
        Do While panelLinks.Controls.Count > 0
            panelLinks.Controls(0).Dispose()
        Loop
        panelLinks.Controls.Clear()

        Dim oInfo As clsCCVInfo
        Dim oLink As LinkLabel
        Dim sUrl As String

        For Each oInfo In Infos
            ' Only IMDb entries whose value is not "n/a", and entries typed "Link", become
            ' clickable labels. ShowAdditionalInfos lists the other entries.
            If (oInfo.Name = "IMDb" And oInfo.Value <> "n/a") Or oInfo.Type = "Link" Then
                oLink = New LinkLabel
                oLink.AutoSize = True
                oLink.Parent = panelLinks
                oLink.Text = oInfo.Name
                sUrl = oInfo.Value
                ' An IMDb value is treated as a title ID and appended to the IMDb title path;
                ' other link values are used as stored.
                If oInfo.Name = "IMDb" Then
                    sUrl = "http://www.imdb.com/title/" & sUrl
                End If
                ' A new LinkLabel has one link covering its whole text, and its LinkData is what
                ' the click handler reads back.
                oLink.Links(0).LinkData = sUrl
                AddHandler oLink.LinkClicked, AddressOf LinkLabel_Clicked
                mLinkToolTip.SetToolTip(oLink, sUrl)
                oLink.ContextMenuStrip = contextLinkLabel
            End If
        Next
    End Sub

    ''' <summary>
    ''' Translates each genre through GetString and sorts the translated strings, so the order
    ''' matches the displayed language. The results are joined with ", ". Ampersands are doubled so
    ''' the label shows them instead of treating them as mnemonic markers.
    ''' </summary>
    Private Sub ShowGenres(ByRef CCVGenres As clsCCVGenres)

        Dim oList As List(Of String)
        oList = CCVGenres.ToList
        Dim oTranslated As New List(Of String)
        Dim sGenre As String
        For Each sGenre In oList
            oTranslated.Add(GetString(sGenre))
        Next
        oTranslated.Sort()
        If oTranslated.Count > 0 Then
            lblGenreValues.Text = String.Join(", ", oTranslated).Replace("&", "&&")
        Else
            lblGenreValues.Text = ""
        End If
    End Sub

    Private Sub ShowFeatures(ByRef CCVFeatures As clsCCVFeatures)

        ' Placed 10 pixels below the genre values, with the value label 5 pixels below its
        ' heading. This uses the genre label's current height, so ShowGenres must run first.
        lblFeatures.Top = lblGenreValues.Top + lblGenreValues.Height + 10
        lblFeatureValues.Top = lblFeatures.Top + lblFeatures.Height + 5

        Dim oList As List(Of String)
        oList = CCVFeatures.ToList
        Dim oTranslated As New List(Of String)
        Dim sFeature As String
        For Each sFeature In oList
            oTranslated.Add(GetString(sFeature))
        Next
        oTranslated.Sort()
        If oTranslated.Count > 0 Then
            lblFeatureValues.Text = String.Join(", ", oTranslated).Replace("&", "&&")
        Else
            lblFeatureValues.Text = ""
        End If
    End Sub

    Private Sub ShowSubtitles(ByRef CCVSubtitles As clsCCVSubtitles)

        ' Positioned below the feature values, so ShowFeatures must run first. Translation,
        ' sorting and escaping work as in ShowGenres.
        lblSubtitles.Top = lblFeatureValues.Top + lblFeatureValues.Height + 10
        lblSubtitleValues.Top = lblSubtitles.Top + lblSubtitles.Height + 5

        Dim oList As List(Of String)
        oList = CCVSubtitles.ToList
        Dim oTranslated As New List(Of String)
        Dim sSubtitle As String
        For Each sSubtitle In oList
            oTranslated.Add(GetString(sSubtitle))
        Next
        oTranslated.Sort()
        If oTranslated.Count > 0 Then
            lblSubtitleValues.Text = String.Join(", ", oTranslated).Replace("&", "&&")
        Else
            lblSubtitleValues.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Writes one line per track. The line shows the language, followed by ": compression channels"
    ''' when a compression is set. Channels are escaped but not translated.
    ''' </summary>
    Private Sub ShowAudioTracks(ByRef CCVAudio As clsCCVAudioTracks)
        lblAudioTracks.Top = lblSubtitleValues.Top + lblSubtitleValues.Height + 10
        lblAudioTrackValues.Top = lblAudioTracks.Top + lblAudioTracks.Height + 5
        lblAudioTrackValues.Text = ""

        Dim oTrack As clsCCVAudioTrack
        For Each oTrack In CCVAudio
            lblAudioTrackValues.Text += GetString(oTrack.Language).Replace("&", "&&")
            If Not oTrack.Compression = "" Then
                lblAudioTrackValues.Text += ": " & GetString(oTrack.Compression).Replace("&", "&&") & " " & oTrack.Channels.Replace("&", "&&")
            End If
            lblAudioTrackValues.Text += vbCrLf
        Next

    End Sub

    Private Sub ShowVideoFormats(ByRef CCVVideo As clsCCVVideoFormat, ByVal IgnoreNTSC As Boolean)

        lblVideoFormats.Top = lblAudioTrackValues.Top + lblAudioTrackValues.Height + 10
        lblVideoFormatValues.Top = lblVideoFormats.Top + lblVideoFormats.Height + 5
        lblVideoFormatValues.Text = ""

        ' Not binds tighter than Or, so the standard is hidden only when IgnoreNTSC is True and
        ' the standard is "NTSC".
        If Not IgnoreNTSC Or CCVVideo.VideoStandard <> "NTSC" Then
            lblVideoFormatValues.Text = CCVVideo.VideoStandard
        End If

        If Not lblVideoFormatValues.Text = "" Then
            lblVideoFormatValues.Text += vbCrLf
        End If

        ' Anamorphic takes precedence, so at most one widescreen label is shown before the aspect
        ' ratio.
        If CCVVideo.Anamorphic Then
            lblVideoFormatValues.Text += GetString("Anamorphic Widescreen").Replace("&", "&&") & " "
        ElseIf CCVVideo.Widescreen Then
            lblVideoFormatValues.Text += GetString("Widescreen").Replace("&", "&&") & " "
        End If

        lblVideoFormatValues.Text += CCVVideo.AspectRatio

        If CCVVideo.FullFrame Then
            lblVideoFormatValues.Text += vbCrLf & GetString("Full Frame").Replace("&", "&&")
        End If

        If CCVVideo.PanAndScan Then
            lblVideoFormatValues.Text += vbCrLf & GetString("Pan & Scan").Replace("&", "&&")
        End If

        Dim oFormats As New List(Of String)
        If Not CCVVideo.Color = "" Then
            ' A multi-part color value is split on "/", each part is translated, and the parts are
            ' rejoined with "/". For example, "Color/Black & White" becomes two translated parts.
            Dim sColorFormats() As String = CCVVideo.Color.Split("/"c)
            Dim oColorList As New List(Of String)
            Dim sTmp As String
            For Each sTmp In sColorFormats
                oColorList.Add(GetString(sTmp))
            Next
            oFormats.Add(Join(oColorList.ToArray, "/"))
        End If

        If CCVVideo.Is2D Then
            oFormats.Add(GetString("2D"))
        End If

        If CCVVideo.Is3DBluRay Then
            oFormats.Add(GetString("3D Blu-ray"))
        End If

        If CCVVideo.Is3DAnaglyph Then
            oFormats.Add(GetString("3D Anaglyph"))
        End If

        ' Color and the 2D and 3D flags share one final line joined with ", ". Ampersands are
        ' escaped here once for all of them, including the translated color parts.
        If oFormats.Count > 0 Then
            lblVideoFormatValues.Text += vbCrLf & Join(oFormats.ToArray, ", ").Replace("&", "&&")
        End If
    End Sub

    Private Sub ShowDiscs(ByRef CCVDiscs As clsCCVDiscs)
        ' The disc collection is wrapped in a new BindingSource each time, so the grid is rebound
        ' to the current item's discs.
        Dim oDiscSrc As New BindingSource
        oDiscSrc.DataSource = CCVDiscs
        gridDiscs.DataSource = oDiscSrc
    End Sub

    Private Sub ShowAdditionalInfos(ByRef CCVInfos As clsCCVInfos)

        ' The value box is cleared because no info entry is selected after the list is rebuilt.
        textInfoValue.Text = ""
        listInfoNames.Items.Clear()
        Dim Info As clsCCVInfo
        Dim oLI As ListViewItem
        For Each Info In CCVInfos
            ' Link-type and IMDb entries are skipped because ShowLinks shows them. Each list item
            ' keeps its info object in Tag so the value can be looked up when the item is chosen.
            If Info.Type <> "Link" And Info.Name <> "IMDb" Then
                oLI = listInfoNames.Items.Add(Info.Name)
                oLI.Tag = Info
            End If
        Next

    End Sub

End Class
