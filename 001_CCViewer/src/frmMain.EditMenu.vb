' Handles the main form's Edit and tools menu actions: downloading update data, enabling edit
' items for the current selection, editing and moving cast and crew credits through the clipboard,
' editing lookup tables, exporting additional info, laying out the general info panel, starting a
' web title search and compacting the database. The cast and crew context menu handlers work on
' the shared field mLastSelectedProfileOrEpisode and return at once when it is Nothing. A
' clipboard paste reads the text, wraps bare fragments in the expected root, parses it and asks
' for confirmation. It then merges or replaces the credits, saves the object through mDB and
' redraws the list. Each table editor fills a DataSet through OpenDataSet and saves it with the
' returned object only after the dialog closes with OK, then rereads that table.
Imports CCViewerDb
Imports CCViewerUI

Imports System.Xml

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' Last selected profile or episode

#Region "Button click handlers"

    Private Sub mnuUpdateAliases_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUpdateAliases.Click
        ' The version string is passed along with the data kind; the language download in the next
        ' handler is the only download here that is called without it.
        mTools.DownloadCCVData("Alias", VersionString)
    End Sub

    Private Sub mnuUpdateTranslation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUpdateTranslation.Click
        ' While translation is on, the form goes through TranslateForm with True before the new
        ' language data is downloaded and with False after it.
        If mnuUseTranslation.Checked Then mDB.TranslateForm(Me, True)
        mTools.DownloadCCVData("Language")
        ' The question is asked only when translation is off; No, Cancel or closing the box all
        ' leave it off, so the TranslateForm call at the end is skipped.
        If Not mnuUseTranslation.Checked Then
            Dim result As DialogResult = MessageBox.Show("Enable translation?", _
                "Translation", MessageBoxButtons.YesNoCancel)
            If result = Windows.Forms.DialogResult.Yes Then
                mnuUseTranslation.Checked = True
                mDB.UseTranslation = True
            End If
        End If
        ' The checkbox is read again here, so this call also runs when the user has just enabled
        ' translation above.
        If mnuUseTranslation.Checked Then mDB.TranslateForm(Me, False)
    End Sub

    Private Sub mnuUpdateTools_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUpdateTools.Click
        mTools.DownloadCCVData("Tool", VersionString)
    End Sub

#End Region

#Region "Menu menu item handlers"

    Private Sub mnuEditProfile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditProfile.Click
        EditProfile()
    End Sub

    Private Sub mnuEdit_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdit.DropDownOpening
        ' The state is worked out each time the Edit menu opens, so the profile and episode items
        ' match the selection at that moment.
        If GetCurrentlySelectedProfile() IsNot Nothing Then
            mnuEditProfile.Enabled = True
        Else
            mnuEditProfile.Enabled = False
        End If
        If GetCurrentlySelectedEpisode() IsNot Nothing Then
            mnuEditEpisode.Enabled = True
        Else
            mnuEditEpisode.Enabled = False
        End If
    End Sub

    Private Sub cmnuEditCast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuEditCast.Click
        If mLastSelectedProfileOrEpisode Is Nothing Then Return
        ' EditCredits gets True for cast (False in the crew handler below); the list is then
        ' redrawn from the object's Cast, so changes show without selecting the item again.
        mTools.EditCredits(mLastSelectedProfileOrEpisode, True)
        mTools.ShowCastList(listCast, mLastSelectedProfileOrEpisode.Cast, bLastNameFirst)
    End Sub

    Private Sub cmnuEditCrew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuEditCrew.Click
        If mLastSelectedProfileOrEpisode Is Nothing Then Return
        mTools.EditCredits(mLastSelectedProfileOrEpisode, False)
        mTools.ShowCrewList(listCrew, mLastSelectedProfileOrEpisode.Crew, bLastNameFirst)
    End Sub

    Private Sub listCast_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles listCast.MouseEnter
        ' Focus is taken only while this form is the active window, so hovering over the list
        ' while another window is in front does not pull focus away.
        If Form.ActiveForm Is Me Then listCast.Focus()
    End Sub

    Private Sub listEpisodes_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles listEpisodes.MouseEnter
        If Form.ActiveForm Is Me Then listEpisodes.Focus()
    End Sub

    Private Sub listAppearances_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles listAppearances.MouseEnter
        If Form.ActiveForm Is Me Then listAppearances.Focus()
    End Sub

    Private Sub mnuUpdateSkins_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUpdateSkins.Click
        mTools.DownloadCCVData("Skin", VersionString)
    End Sub

    Private Sub mnuExportAdditionalInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportAdditionalInfo.Click
        ' The first entry is the localized all-infos text, followed by each distinct InfoName in
        ' alphabetical order; SelectedIndex 0 selects that all entry in advance.
        Dim frm As New frmInputCombo(ComboBoxStyle.DropDownList)

        frm.AddItem(GetString("<All Infos>"))
        frm.AddBySQL(mDB.OpenRecordSet("SELECT DISTINCT InfoName FROM AdditionalInfo ORDER BY InfoName"))
        frm.Text = GetString("Export Additional Info")
        frm.LabelText = GetString("Select info name to export")
        frm.SelectedIndex = 0
        If Not frm.ShowDialog = Windows.Forms.DialogResult.OK Then Exit Sub

        Dim sInfoName As String = frm.InputText
        ' InputText holds the localized text, so GetRevString maps it back to the untranslated key
        ' before the comparison; an empty name then selects the export of every info.
        If GetRevString(sInfoName) = "<All Infos>" Then sInfoName = ""

        Dim frmSave As New SaveFileDialog()
        frmSave.Title = GetString("Export Additional Info")
        frmSave.FileName = "CCV_AdditionalInfos"
        ' The filter has two entries, a compressed .7z file and a plain .xml file; the path chosen
        ' in the dialog is passed unchanged to the export call.
        frmSave.Filter = GetString("Compressed Additional Info File") & "|*.7z|" & _
            GetString("Additional Info File") & "|*.xml"
        If frmSave.ShowDialog = Windows.Forms.DialogResult.OK Then
            If sInfoName = "" Then
                mDB.ExportAdditionalInfos(frmSave.FileName)
            Else
                mDB.ExportAdditionalInfo(frmSave.FileName, sInfoName)
            End If
            MessageBox.Show(GetString("Export finished!"))
        End If
    End Sub

    Private Sub cmnuCopyCastToClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuCopyCastToClipboard.Click
        If mLastSelectedProfileOrEpisode Is Nothing Then Return
        Dim Credits As clsCCVCredits
        Dim Title As String
        ' The title of the selected profile or episode goes to the clipboard with the Cast
        ' credits; the crew handler below does the same with Crew.
        Title = Globals.GetTitle(mLastSelectedProfileOrEpisode)
        Credits = mLastSelectedProfileOrEpisode.Cast
        mTools.CopyCreditsToClipboard(Credits, Title)
    End Sub

    Private Sub cmnuCopyCrewToClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuCopyCrewToClipboard.Click
        If mLastSelectedProfileOrEpisode Is Nothing Then Return
        Dim Credits As clsCCVCredits
        Dim Title As String
        Title = Globals.GetTitle(mLastSelectedProfileOrEpisode)
        Credits = mLastSelectedProfileOrEpisode.Crew
        mTools.CopyCreditsToClipboard(Credits, Title)
    End Sub

    Private Sub mnuPasteCastFromClipboard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuPasteCastFromClipboard.Click
        ' This menu always passes False, so a paste from here replaces the cast instead of
        ' appending to it.
        PasteCastFromClipboard(False)
    End Sub

    ''' <summary>
    ''' Replaces the cast of the last selected profile or episode (Append False) or extends it
    ''' (Append True) with credits parsed from clipboard XML. Nothing is written when there is no
    ''' selection, the text does not parse, the root is wrong or the user declines the confirmation.
    ''' </summary>
    Private Sub PasteCastFromClipboard(ByVal Append As Boolean)
        If mLastSelectedProfileOrEpisode Is Nothing Then Return

        ' Create a XmlNode from the credit
        Dim XmlDoc As New XmlDocument
        ' With no resolver, LoadXml does not fetch external DTDs or entities named in the pasted
        ' text.
        XmlDoc.XmlResolver = Nothing
        Try
            Dim Temp As String = Clipboard.GetText
            ' Bare fragments are wrapped in the root and container that the lookups below need;
            ' for example, '<Actor .../><Actor .../>' becomes
            ' '<CastInformation><Actors>...</Actors></CastInformation>'. Without the wrapper, more
            ' than one top-level element would make LoadXml fail.
            If Temp.Contains("<Actor ") And Not Temp.Contains("<CastInformation") Then
                Temp = "<CastInformation><Actors>" & Temp & "</Actors></CastInformation>"
            ElseIf Temp.Contains("<CastMember>") And Not Temp.Contains("<Cast>") Then
                Temp = "<CastInformation><Cast>" & Temp & "</Cast></CastInformation>"
            End If
            ' Clipboard.GetText returns an empty string when the clipboard holds no text, and
            ' LoadXml then throws, which ends in the error box below.
            XmlDoc.LoadXml(Temp)
        Catch ex As Exception
            MessageBox.Show(ex.Message, GetString("Error loading XML data"), _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' A bare element name only matches the document element, so XML with any other root stops
        ' here with a warning.
        Dim RootNode As XmlNode = XmlDoc.SelectSingleNode("CastInformation")
        If RootNode Is Nothing Then
            MsgBox(GetString("Clipboard does not contain valid cast information"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        ' The Cast container is tried first and Actors second, matching the two wrapping forms
        ' above.
        Dim Node As XmlNode = RootNode.SelectSingleNode("Cast")
        Dim Credits As clsCCVCredits
        If Not Node Is Nothing Then
            Credits = mDB.GetCastFromXML(Node)
        Else
            Node = RootNode.SelectSingleNode("Actors")
            Credits = mDB.GetCastFromXML(Node)
        End If

        Dim Message As String
        If Append Then
            Message = GetString("Paste clipboard data? This will append to existing data!")
        Else
            Message = GetString("Paste clipboard data? This will overwrite existing data!")
        End If

        ' Only an explicit Yes goes on; No and Cancel both leave the stored cast as it was.
        If MsgBox(Message, (MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question), GetString("Paste data")) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        ' When appending, each parsed credit is copied field by field into a new clsCCVCredit and
        ' added to the existing Cast collection, which then becomes the value written back.
        ' IsRegular is copied only when the target is an episode, so credits pasted into a profile
        ' keep the value a new clsCCVCredit starts with.
        If Append Then
            Dim CastTemplate As clsCCVCredits = mLastSelectedProfileOrEpisode.Cast
            For Each Credit As clsCCVCredit In Credits
                Dim NewCredit As New clsCCVCredit
                With NewCredit
                    .FullName = Credit.FullName
                    .BirthYear = Credit.BirthYear
                    .Role = Credit.Role
                    .DubbingArtist = Credit.DubbingArtist
                    .IsCreditOnly = Credit.IsCreditOnly
                    If TypeOf mLastSelectedProfileOrEpisode Is clsCCVEpisode Then .IsRegular = Credit.IsRegular
                    .IsUncredited = Credit.IsUncredited
                    .IsVoice = Credit.IsVoice
                End With
                CastTemplate.AddCredit(NewCredit)
            Next
            Credits = CastTemplate
        End If
        ' In append mode, Cast is given back the same collection it already held; the object is
        ' then saved and the list is redrawn from the credits just assigned.
        mLastSelectedProfileOrEpisode.Cast = Credits
        mDB.SaveToDB(mLastSelectedProfileOrEpisode)
        mTools.ShowCastList(listCast, Credits, bLastNameFirst)
    End Sub

    Private Sub cmnuPasteCrewFromClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuPasteCrewFromClipboard.Click
        PasteCrewFromClipboard(False)
    End Sub

    ''' <summary>
    ''' Follows the same steps as the cast paste, using CrewInformation as the root, Crew or Credits
    ''' as the container and GetCrewFromXML as the parser.
    ''' </summary>
    Private Sub PasteCrewFromClipboard(ByVal Append As Boolean)
        If mLastSelectedProfileOrEpisode Is Nothing Then Return

        ' Create a XmlNode from the credit
        Dim XmlDoc As New XmlDocument
        XmlDoc.XmlResolver = Nothing
        Try
            Dim Temp As String = Clipboard.GetText
            ' For example, '<Credit .../>' is wrapped as
            ' '<CrewInformation><Credits>...</Credits></CrewInformation>', while '<CrewMember>'
            ' fragments go under a Crew element.
            If Temp.Contains("<Credit ") And Not Temp.Contains("<CrewInformation") Then
                Temp = "<CrewInformation><Credits>" & Temp & "</Credits></CrewInformation>"
            ElseIf Temp.Contains("<CrewMember>") And Not Temp.Contains("<Crew>") Then
                Temp = "<CrewInformation><Crew>" & Temp & "</Crew></CrewInformation>"
            End If
            XmlDoc.LoadXml(Temp)
        Catch ex As Exception
            MessageBox.Show(ex.Message, GetString("Error loading XML data"), _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        Dim RootNode As XmlNode = XmlDoc.SelectSingleNode("CrewInformation")
        If RootNode Is Nothing Then
            MsgBox(GetString("Clipboard does not contain valid crew information"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        Dim Node As XmlNode = RootNode.SelectSingleNode("Crew")
        Dim Credits As clsCCVCredits
        If Not Node Is Nothing Then
            Credits = mDB.GetCrewFromXML(Node)
        Else
            Node = RootNode.SelectSingleNode("Credits")
            Credits = mDB.GetCrewFromXML(Node)
        End If

        Dim Message As String
        If Append Then
            Message = GetString("Paste clipboard data? This will append to existing data!")
        Else
            Message = GetString("Paste clipboard data? This will overwrite existing data!")
        End If

        If MsgBox(Message, (MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question), GetString("Paste data")) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        If Append Then
            ' Appending adds copies of the pasted credits to the existing Crew collection and
            ' keeps the episode-only rule for IsRegular.
            Dim CrewTemplate As clsCCVCredits = mLastSelectedProfileOrEpisode.Crew
            For Each Credit As clsCCVCredit In Credits
                Dim NewCredit As New clsCCVCredit
                With NewCredit
                    .FullName = Credit.FullName
                    .BirthYear = Credit.BirthYear
                    .Role = Credit.Role
                    .DubbingArtist = Credit.DubbingArtist
                    .IsCreditOnly = Credit.IsCreditOnly
                    If TypeOf mLastSelectedProfileOrEpisode Is clsCCVEpisode Then .IsRegular = Credit.IsRegular
                    .IsUncredited = Credit.IsUncredited
                    .IsVoice = Credit.IsVoice
                End With
                CrewTemplate.AddCredit(NewCredit)
            Next
            Credits = CrewTemplate
        End If
        mLastSelectedProfileOrEpisode.Crew = Credits
        mDB.SaveToDB(mLastSelectedProfileOrEpisode)
        mTools.ShowCrewList(listCrew, Credits, bLastNameFirst)

    End Sub

    Private Sub cmnuCopyAppearencesToClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuCopyAppearencesToClipboard.Click
        ' Copies whatever listAppearances currently shows, independent of the selected profile or
        ' episode.
        CopyListToClipboard(listAppearances)
    End Sub

    Private Sub mnuEditUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditUsers.Click
        Dim frmEditProfiles As New frmEditDatatable
        mDB.TranslateForm(frmEditProfiles, False)

        'Variables for data shown in the datagridview
        Dim Table As New DataTable
        Dim DataSet As New DataSet
        ' OpenDataSet fills the Users table of the DataSet and returns an object that is later
        ' handed to SaveDataSet together with the same DataSet and table name.
        Dim dbTransaction As Object = mDB.OpenDataSet(DataSet, "SELECT * FROM Users ORDER BY UserID", "Users")
        Table = DataSet.Tables("Users")
        frmEditProfiles.Text = GetString("Edit Users")
        frmEditProfiles.Table = Table

        ' Show the form
        If frmEditProfiles.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                ' Saving happens only on OK; RereadUsers then refreshes the in-memory user data.
                ' An error from either call is shown in a message box instead of being raised.
                mDB.SaveDataSet(dbTransaction, DataSet, "Users")
                mDB.RereadUsers()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    Private Sub mnuEditRetailers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditRetailers.Click
        Dim frmEditProfiles As New frmEditDatatable
        mDB.TranslateForm(frmEditProfiles, False)

        'Variables for data shown in the datagridview
        Dim Table As New DataTable
        Dim DataSet As New DataSet
        ' Same open, edit and save sequence as the users editor, for the Retailers table sorted by
        ' Name, followed by RereadRetailers.
        Dim dbTransaction As Object = mDB.OpenDataSet(DataSet, "SELECT * FROM Retailers ORDER BY Name", "Retailers")
        Table = DataSet.Tables("Retailers")
        frmEditProfiles.Text = GetString("Edit Retailers")
        frmEditProfiles.Table = Table

        ' Show the form
        If frmEditProfiles.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                mDB.SaveDataSet(dbTransaction, DataSet, "Retailers")
                mDB.RereadRetailers()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    Private Sub mnuEditCurrencies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditCurrencies.Click
        Dim frmEditProfiles As New frmEditDatatable
        mDB.TranslateForm(frmEditProfiles, False)

        'Variables for data shown in the datagridview
        Dim Table As New DataTable
        Dim DataSet As New DataSet
        ' Same sequence for Currencies, sorted by CurrencyID, followed by RereadCurrencies.
        Dim dbTransaction As Object = mDB.OpenDataSet(DataSet, "SELECT * FROM Currencies ORDER BY CurrencyID", "Currencies")
        Table = DataSet.Tables("Currencies")
        frmEditProfiles.Text = "Edit Currencies"
        frmEditProfiles.Table = Table

        ' Show the form
        If frmEditProfiles.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                mDB.SaveDataSet(dbTransaction, DataSet, "Currencies")
                mDB.RereadCurrencies()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    Private Sub mnuAppendEdition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAppendEdition.Click
        ' The check mark is toggled here and copied into bUseEdition, and the collection list
        ' items are then rebuilt with the new setting.
        mnuAppendEdition.Checked = Not mnuAppendEdition.Checked
        bUseEdition = mnuAppendEdition.Checked
        UpdateCollectionListItems()
    End Sub

#End Region

#Region "Resize handlers"

    Private Sub frameGeneralInfo_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles frameGeneralInfo.SizeChanged
        ' The headshot frame sits 10 px below frameGeneralInfo, is half its width and 1.4 times as
        ' tall as wide, and is right-aligned with a 10 px inset. For example, a 300 px wide frame
        ' gives a 150 x 210 headshot whose left edge is 140 px right of the frame's left edge.
        frameHeadshot.Top = frameGeneralInfo.Top + frameGeneralInfo.Height + 10
        frameHeadshot.Width = CInt(frameGeneralInfo.Width / 2)
        frameHeadshot.Height = CInt(1.4 * frameHeadshot.Width)
        frameHeadshot.Left = frameGeneralInfo.Left + frameGeneralInfo.Width - frameHeadshot.Width - 10

        btSwitchProfileInfo.Left = frameHeadshot.Left
        btSwitchProfileInfo.Top = frameHeadshot.Top + frameHeadshot.Height + 10
        btSwitchProfileInfo.Width = frameHeadshot.Width

        lblPersonInfo.Top = CInt(frameHeadshot.Top + 30)
        lblPersonInfo.Left = frameGeneralInfo.Left + 10
        ' A MaximumSize height of 0 leaves the height unlimited, so an auto-sized label wraps at
        ' the width limit and grows downward.
        lblPersonInfo.MaximumSize = New Size(frameHeadshot.Width - 15, 0)

        ' Each value label is stacked under its caption, and each next caption under the previous
        ' value label. The order of these lines matters because every Top reads the Height of a
        ' label placed just before it.
        lblGenres.Top = frameHeadshot.Top
        lblGenreValues.Left = lblGenres.Left
        lblGenreValues.Top = lblGenres.Top + lblGenres.Height + 5
        lblGenreValues.MaximumSize = New Size(frameGeneralInfo.Width - 5, 0)
        lblFeatures.Top = lblGenreValues.Top + lblGenreValues.Height + 10
        lblFeatureValues.Left = lblFeatures.Left
        lblFeatureValues.Top = lblFeatures.Top + lblFeatures.Height + 5
        lblFeatureValues.MaximumSize = lblGenreValues.MaximumSize
        lblSubtitles.Top = lblFeatureValues.Top + lblFeatureValues.Height + 10
        lblSubtitleValues.Left = lblSubtitles.Left
        lblSubtitleValues.Top = lblSubtitles.Top + lblSubtitles.Height + 5
        lblSubtitleValues.MaximumSize = lblGenreValues.MaximumSize

        lblAudioTracks.Left = lblSubtitles.Left
        lblAudioTracks.Top = lblSubtitleValues.Top + lblSubtitleValues.Height + 10
        lblAudioTrackValues.Left = lblAudioTracks.Left
        lblAudioTrackValues.Top = lblAudioTracks.Top + lblAudioTracks.Height + 5
        lblAudioTrackValues.MaximumSize = lblSubtitleValues.MaximumSize
        lblVideoFormats.Left = lblAudioTracks.Left
        lblVideoFormats.Top = lblAudioTrackValues.Top + lblAudioTrackValues.Height + 10
        lblVideoFormatValues.Left = lblVideoFormats.Left
        lblVideoFormatValues.Top = lblVideoFormats.Top + lblVideoFormats.Height + 5
        lblVideoFormatValues.MaximumSize = lblAudioTrackValues.MaximumSize
    End Sub
#End Region

#Region "DB tools"

    Private Sub mnuSearchIMDBByTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSearchIMDBByTitle.Click
        ' A search runs only for profiles; episodes and an empty selection do nothing. The
        ' original title is URL-encoded into the query string and opened with the default handler
        ' through Process.Start.
        Dim Profile As Object = GetCurrentlySelectedProfileOrEpisode()
        If TypeOf Profile Is clsCCVProfile Then
            Dim URL As String = "http://akas.imdb.com/find?q="
            URL = URL & System.Net.WebUtility.UrlEncode(CStr(Globals.GetOriginalTitle(Profile))) & "&s=tt"
            System.Diagnostics.Process.Start(URL)
        End If
    End Sub

    Private Sub mnuCompactDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCompactDatabase.Click
        ' Without an open database there is no path or type to work on, so the handler stops here.
        If Not mDB.IsDBOpen Then
            MsgBox("Currently no database is open!")
            Exit Sub
        End If

        ' Compact the Database
        Me.Cursor = Cursors.WaitCursor
        ' The marquee bar and wait cursor show that the form is busy while the compaction below
        ' runs on the UI thread; both are reset once it returns.
        progressStatusBar.Style = ProgressBarStyle.Marquee
        progressStatusBar.MarqueeAnimationSpeed = 10

        Dim Path As String = mDB.DatabasePath
        ' An .mdb file is closed, compacted and reopened at the path read before closing. A .db3
        ' database is compacted in place with VACUUM while it stays open. Any other type skips
        ' straight to resetting the progress bar and cursor.
        If mDB.Type = ".mdb" Then
            mDB.Close()
            mDB.CompactDatabase(Path)
            mDB.Open(Path)
        ElseIf mDB.Type = ".db3" Then
            mDB.ExecuteSQL("VACUUM")
        End If

        progressStatusBar.Style = ProgressBarStyle.Blocks
        Me.Cursor = Cursors.Default
        MsgBox(GetString("Finished!"))
    End Sub

#End Region

End Class
