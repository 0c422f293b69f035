Imports System.IO
Imports System.Security.Permissions
Imports Microsoft.WindowsAPICodePack
Imports Microsoft.WindowsAPICodePack.Shell
Imports CCViewerDb

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the window caption for a movie profile and writes it straight to Me.Text instead of
    ''' returning it. OriginalTitle and CustomTitle are each joined with "/" only when non-empty and
    ''' not already shown, then the year and media type are added. For example, Title "Alien",
    ''' OriginalTitle "Alien", year 1979 and media type "DVD" give "Alien (1979) - DVD".
    ''' </summary>
    Private Sub GetHeaderTitle(ByRef CCVProfile As clsCCVProfile)
        Dim sTitle As String = CCVProfile.Title

        If CCVProfile.OriginalTitle <> "" And CCVProfile.OriginalTitle <> sTitle Then
            sTitle &= "/" & CCVProfile.OriginalTitle
        End If

        If CCVProfile.CustomTitle <> "" And
            CCVProfile.CustomTitle <> CCVProfile.Title And
            CCVProfile.CustomTitle <> CCVProfile.OriginalTitle Then
            ' CustomTitle is checked against both Title and OriginalTitle, so a custom title equal
            ' to either one is not repeated.
            sTitle &= "/" & CCVProfile.CustomTitle
        End If

        ' A ProductionYear of 0 means no year, so no parentheses are added.
        If CCVProfile.ProductionYear <> 0 Then
            sTitle &= " (" & CCVProfile.ProductionYear & ")"
        End If

        If CCVProfile.MediaType <> "" Then
            sTitle &= " - " & CCVProfile.MediaType
        End If

        ' An empty Title with an OriginalTitle set leaves the caption starting with "/", e.g.
        ' "/Alien". TrimStart drops every leading slash, giving "Alien".
        If sTitle.Length > 0 AndAlso sTitle.StartsWith("/") Then
            sTitle = sTitle.TrimStart("/"c)
        End If

        Me.Text = sTitle
    End Sub

    ''' <summary>
    ''' Builds a TV show caption from the titles, the span of the episodes' air years and a
    ''' concluded marker, and writes it to Me.Text.
    ''' </summary>
    Private Sub GetHeaderTitle(ByRef CCVTVShow As clsCCVTVShow)

        Dim sTitle As String = CCVTVShow.Title
        ' The slash is added only when both titles exist and differ. The next check compares
        ' against this extended string, so "Haus" and "House" become "Haus/House". Equal titles
        ' leave a single "Dark", and an empty Title leaves just the OriginalTitle.
        If sTitle <> "" And CCVTVShow.OriginalTitle <> "" And CCVTVShow.OriginalTitle <> sTitle Then
            sTitle &= "/"
        End If

        If CCVTVShow.OriginalTitle <> sTitle Then
            sTitle &= CCVTVShow.OriginalTitle
        End If

        ' 9999 and 0 are starting bounds that any real year replaces. Year 1899 is skipped as an
        ' empty air date, the same #12/30/1899# value that the episode caption below treats as
        ' unset. Episodes from 2008, 2011 and 1899 give " (2008-2011)", and a single year gives "
        ' (2008)".
        Dim nYear_Min As Integer = 9999
        Dim nYear_Max As Integer = 0
        Dim nYear As Integer
        For Each episode As clsCCVEpisode In CCVTVShow.Episodes
            nYear = episode.AirDate.Year
            If nYear <> 1899 Then
                If nYear < nYear_Min Then nYear_Min = nYear
                If nYear > nYear_Max Then nYear_Max = nYear
            End If
        Next

        ' Min still at 9999 means no episode had a usable date, or the show has no episodes, so no
        ' year part is added.
        If nYear_Min <> 9999 Then
            sTitle &= " (" & nYear_Min
            If nYear_Max <> nYear_Min Then
                sTitle &= "-" & nYear_Max
            End If
            sTitle &= ")"
        End If

        ' The "concluded" text comes through GetString and is added after the year span.
        If CCVTVShow.IsConcluded = True Then
            sTitle &= " (" & GetString("concluded") & ")"
        End If

        Me.Text = sTitle

    End Sub

    ''' <summary>
    ''' Builds an episode caption. OriginalTitle replaces an empty Title and is appended after "/"
    ''' only when it is set and differs.
    ''' </summary>
    Private Sub GetHeaderTitle(ByRef CCVEpisode As clsCCVEpisode)
        Dim sTitle As String = CCVEpisode.Title
        If sTitle = "" Then
            sTitle = CCVEpisode.OriginalTitle
        ElseIf CCVEpisode.OriginalTitle <> "" And sTitle <> CCVEpisode.OriginalTitle Then
            sTitle &= "/" & CCVEpisode.OriginalTitle
        End If

        ' #12/30/1899# stands for an unset air date here, so no year is added for it.
        If CCVEpisode.AirDate <> #12/30/1899# Then
            sTitle &= " (" & CCVEpisode.AirDate.Year.ToString & ")"
        End If

        Me.Text = sTitle
    End Sub

    Private Sub GetHeaderTitle()
        Me.Text = "Cinematic Collection Viewer v" &
                My.Application.Info.Version.Major & "." &
                My.Application.Info.Version.Minor & "." &
                My.Application.Info.Version.Revision
    End Sub

    ''' <summary>
    ''' Stretches column 1 to fill the client width left over by column 0. The guard skips resizing
    ''' when column 0 already fills the control, which would give a width of zero or less.
    ''' </summary>
    Private Sub listCast_Resize(sender As Object, e As EventArgs) Handles listCast.Resize
        If listCast.ClientSize.Width - listCast.Columns(0).Width > 0 Then
            listCast.Columns(1).Width = listCast.ClientSize.Width - listCast.Columns(0).Width
        End If
    End Sub

    ''' <summary>
    ''' Same fill rule as the cast list, applied to the crew list.
    ''' </summary>
    Private Sub listCrew_Resize(sender As Object, e As EventArgs) Handles listCrew.Resize
        If listCrew.ClientSize.Width - listCrew.Columns(0).Width > 0 Then
            listCrew.Columns(1).Width = listCrew.ClientSize.Width - listCrew.Columns(0).Width
        End If
    End Sub

    ''' <summary>
    ''' Load order: make sure the DB object exists, upgrade settings, create folders, cache images,
    ''' set up the script engine with macros, restore the window, open a database, then hook DB
    ''' events. mFormInitializing is cleared only at the very end.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        If mDB Is Nothing Then mDB = New clsCCVDB
        UpgradeMySettings()
        'Disable sound
        CoInternetSetFeatureEnabled(FEATURE_DISABLE_NAVIGATION_SOUNDS, 2, True)

        'Create Folders
        CreateFolder(DocFolder & "Headshots")
        ' Folder names are joined to DocFolder directly, so DocFolder must already end with a path
        ' separator.
        CreateFolder(DocFolder & "Covers")
        CreateFolder(DocFolder & "Charts")
        CreateFolder(DocFolder & "Skins")
        CreateFolder(DocFolder & "Gallery")
        CreateFolder(DocFolder & "Macros")
        CreateFolder(DocFolder & "Scripts")

        ' Each cached image is keyed by its lower-cased file name without extension, with spaces
        ' turned into underscores. For example, "Flag_United States.png" becomes
        ' "flag_united_states".
        Dim dir As DirectoryInfo
        Dim sFile As String
        Dim sFlagPath As String
        Dim sRatingPath As String
        Dim sRegionPath As String
        Dim sTargetFile As String

        'Load all images in ccviewer directory
        If Directory.Exists(AppFolder & "images\flags") Then
            ' Dictionary.Add throws on a key that already exists, so two files that differ only by
            ' extension would collide here.
            For Each sFlagPath In Directory.GetFiles(AppFolder & "images\flags", "flag_*.*")
                sFile = Path.GetFileNameWithoutExtension(sFlagPath)
                mDicImagesFromDisc.Add(sFile.ToLower.Replace(" ", "_"), Image.FromFile(sFlagPath.Replace("\", "/")))
            Next
        End If

        If Directory.Exists(AppFolder & "images\ratings") Then
            ' Ratings use the same key scheme and the same dictionary as flags. The "rating_"
            ' prefix keeps their keys apart from the flag keys.
            For Each sRatingPath In Directory.GetFiles(AppFolder & "images\ratings", "rating_*.*")
                sFile = Path.GetFileNameWithoutExtension(sRatingPath)
                mDicImagesFromDisc.Add(sFile.ToLower.Replace(" ", "_"), Image.FromFile(sRatingPath.Replace("\", "/")))
            Next
        End If

        If Directory.Exists(AppFolder & "images\regions") Then
            ' Regions follow the same scheme with the "region_" prefix.
            For Each sRegionPath In Directory.GetFiles(AppFolder & "images\regions", "region_*.*")
                sFile = Path.GetFileNameWithoutExtension(sRegionPath)
                mDicImagesFromDisc.Add(sFile.ToLower.Replace(" ", "_"), Image.FromFile(sRegionPath.Replace("\", "/")))
            Next
        End If

        'Load User Macros
        mScriptControl.Language = "VBScript"
        ' mDB is exposed to macros as CCVDB, and the True flag also makes its members reachable
        ' without that prefix.
        mScriptControl.AddObject("CCVDB", mDB, True)
        mScriptControl.Timeout = -1

        dir = New DirectoryInfo(AppFolder & "Macros")
        Dim diMacro As FileInfo
        ' Bundled macros are copied into the user's Macros folder only when no file of that name
        ' is there yet, so macros the user has edited are kept.
        For Each diMacro In dir.GetFiles("*.ccv-m")
            sTargetFile = DocFolder & "Macros\" & diMacro.Name
            If Not File.Exists(sTargetFile) Then
                File.Copy(diMacro.FullName, sTargetFile)
            End If
        Next

        dir = New DirectoryInfo(DocFolder & "Macros")
        ' Every user macro is added to one shared script context. This includes the ones just
        ' copied in by the previous loop.
        For Each diMacro In dir.GetFiles("*.ccv-m")
            mScriptControl.AddCode(File.ReadAllText(diMacro.FullName))
        Next

        'Wait until form handler is created and then set the last
        'size and state of the window
        Do Until Me.IsHandleCreated : Threading.Thread.Sleep(100) : Loop
        ' The window state is restored first. Size and location are applied only in the Normal
        ' state, and only when a size was saved; a 0x0 size means none was saved.
        Me.WindowState = My.Settings.MainWindowState
        If Me.WindowState = FormWindowState.Normal Then
            If My.Settings.MainWindowSize <> New Size(0, 0) Then
                Me.Size = My.Settings.MainWindowSize
                Me.DesktopLocation = My.Settings.MainWindowLocation
            End If
        End If

        Dim sLastDB As String = ""
        ' The first command-line argument takes precedence over the last-used database setting.
        ' Its quotes are stripped first.
        If My.Application.CommandLineArgs.Count > 0 Then
            sLastDB = My.Application.CommandLineArgs(0).Replace("""", "")
            If sLastDB.EndsWith(".ccv-db") Then
                ' A .ccv-db stub stands for the .mdb of the same name next to it, e.g.
                ' "Films.ccv-db" becomes "Films.mdb", or for the .db3 of that name where only that
                ' exists. The 7 is the length of ".ccv-db". The match is case-sensitive.
                sLastDB = sLastDB.Substring(0, sLastDB.Length - 7) & ".mdb"
                If Not File.Exists(sLastDB) AndAlso File.Exists(Path.ChangeExtension(sLastDB, ".db3")) Then sLastDB = Path.ChangeExtension(sLastDB, ".db3")
            End If
        Else
            sLastDB = My.Settings.LastDatabasePath
        End If

        ' A database opens only when the file exists; otherwise the form starts with none open. An
        ' opened database is also added to the taskbar jump list.
        If File.Exists(sLastDB) Then
            Me.lblDatabaseName.Text = System.IO.Path.GetFileName(sLastDB)
            mDB.Open(sLastDB)
            AddToJumpList(sLastDB)
        End If

        ' The handlers are attached after Open, so events raised during that Open call are not
        ' handled by these methods.
        If mDB Is Nothing Then mDB = New clsCCVDB
        AddHandler mDB.EVT_ERROR, AddressOf ShowDBError
        AddHandler mDB.EVT_ERROR_MSG, AddressOf ShowDBErrorMessage
        AddHandler mDB.EVT_RELOAD_DATABASE, AddressOf ReloadDatabase

        mFormInitializing = False
    End Sub

    ''' <summary>
    ''' Makes sure a .ccv-db stub exists next to the database, e.g. "C:\Data\Films.mdb" gives
    ''' "C:\Data\Films.ccv-db", and registers the stub as recent. This is the stub the Load code
    ''' maps back to the database file. An existing stub is left as it is.
    ''' </summary>
    Private Sub AddToJumpList(FilePath As Object)
        Dim sCCVdbPath As String = Path.Combine(Path.GetDirectoryName(CStr(FilePath)),
                                                Path.GetFileNameWithoutExtension(CStr(FilePath)) & ".ccv-db")

        If Not File.Exists(sCCVdbPath) Then
            Dim sDBContent As String = "File needed to registered an extension for database files without distroying MS Access file registration." & vbCrLf
            sDBContent &= "If executed (by double click or Windows 7 jump list), then the database with the same name next to this file is opened."
            File.WriteAllText(sCCVdbPath, sDBContent)
        End If

        Try
            ' Any exception from the jump list call is swallowed, so a failure there never stops
            ' the open.
            Microsoft.WindowsAPICodePack.Taskbar.JumpList.AddToRecent(sCCVdbPath)
        Catch
        End Try
    End Sub

    Private Sub mnuImportTables_Click(sender As Object, e As System.EventArgs) Handles mnuImportTables.Click
        ' Any answer other than Yes, including Cancel, leaves before the file dialog opens.
        If MessageBox.Show("Import will delete all existing data in database!! Continue?",
                           "WARNING!",
                           MessageBoxButtons.YesNoCancel,
                           MessageBoxIcon.Warning) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub

        Dim dlg As New OpenFileDialog
        dlg.Title = "Import Database Tables"
        dlg.Filter = "Database Tables XML File|*.xml;*.7z"

        If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Dim pb As New CCViewerUI.frmProgress()
            ' The progress form receives DB events only for this import and is unsubscribed
            ' afterwards, so later DB work doesn't keep feeding it.
            AddHandler mDB.EVT_MAX_VALUE_SET, AddressOf pb.ProgressSetMaxValue
            AddHandler mDB.EVT_ITEM_PROCESSED, AddressOf pb.ProgressIncrease
            AddHandler mDB.EVT_SUBINFO, AddressOf pb.AddSubInfo
            AddHandler mDB.EVT_INFO, AddressOf pb.AddInfo
            AddHandler mDB.EVT_SET_PROGRESS, AddressOf pb.ProgressPercentage

            pb.Text = "Importing Database XML..."
            pb.Show(Me)
            ' Refresh paints the dialog before the import starts, because the import runs on this
            ' thread.
            pb.Refresh()

            mDB.ImportTables(dlg.FileName)

            pb.AddInfo(GetString("Reload Database..."))
            LoadDatabase()
            mDB.RaiseEventSetProgress(100)
            mDB.RaiseEventInfo(GetString("Finished"))

            RemoveHandler mDB.EVT_MAX_VALUE_SET, AddressOf pb.ProgressSetMaxValue
            RemoveHandler mDB.EVT_ITEM_PROCESSED, AddressOf pb.ProgressIncrease
            RemoveHandler mDB.EVT_SUBINFO, AddressOf pb.AddSubInfo
            RemoveHandler mDB.EVT_INFO, AddressOf pb.AddInfo
            RemoveHandler mDB.EVT_SET_PROGRESS, AddressOf pb.ProgressPercentage
        End If
    End Sub

    ''' <summary>
    ''' The file dialog is pre-filled with the last imported XML, but only when that file still
    ''' exists.
    ''' </summary>
    Private Sub mnuImportProfiler3_Click(sender As Object, e As System.EventArgs) Handles mnuImportProfiler3.Click
        Dim dlg As New OpenFileDialog
        dlg.Filter = "DVD Profiler 3 XML|*.xml;*.7z"
        If File.Exists(My.Settings.CollectionXML) Then
            dlg.FileName = System.IO.Path.GetFileName(My.Settings.CollectionXML)
            dlg.InitialDirectory = System.IO.Path.GetDirectoryName(My.Settings.CollectionXML)
        End If
        If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Dim pb As New CCViewerUI.frmProgress()
            AddHandler mDB.EVT_MAX_VALUE_SET, AddressOf pb.ProgressSetMaxValue
            AddHandler mDB.EVT_ITEM_PROCESSED, AddressOf pb.ProgressIncrease
            AddHandler mDB.EVT_INFO, AddressOf pb.AddInfo
            AddHandler mDB.EVT_SUBINFO, AddressOf pb.AddSubInfo
            AddHandler mDB.EVT_SET_PROGRESS, AddressOf pb.ProgressPercentage

            pb.Text = GetString("Importing DVD Profiler XML...")
            pb.LabelText = GetString("Loading XML...")
            pb.Show(Me)
            pb.Refresh()

            mDB.ImportProfiler3XML(dlg.FileName)

            ReloadDatabase()

            mDB.RaiseEventSetProgress(100)
            mDB.RaiseEventInfo(GetString("Finished"))

            RemoveHandler mDB.EVT_MAX_VALUE_SET, AddressOf pb.ProgressSetMaxValue
            RemoveHandler mDB.EVT_ITEM_PROCESSED, AddressOf pb.ProgressIncrease
            RemoveHandler mDB.EVT_INFO, AddressOf pb.AddInfo
            RemoveHandler mDB.EVT_SUBINFO, AddressOf pb.AddSubInfo
            RemoveHandler mDB.EVT_SET_PROGRESS, AddressOf pb.ProgressPercentage

            ' The path is saved only after the import has run.
            My.Settings.CollectionXML = dlg.FileName
        End If
    End Sub

    ''' <summary>
    ''' Removes the focused profile of the current tab after confirmation, then selects whichever
    ''' item holds focus after the removal.
    ''' </summary>
    Private Sub RemoveProfile()
        Dim CCVProfile As clsCCVProfile
        Dim colList As ListView = tabColList.SelectedTab.Controls(0)
        If colList.FocusedItem Is Nothing Then Exit Sub
        CCVProfile = colList.FocusedItem.Tag
        If MsgBox(GetString("Delete profile '{0}'?", GetTitle(CCVProfile)),
                  MsgBoxStyle.YesNoCancel,
                  GetString("Delete Profile")) = MsgBoxResult.Yes Then
            RemoveProfile(CCVProfile)
            If colList.FocusedItem IsNot Nothing Then
                colList.FocusedItem.Selected = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes the profile from every list tab except the two TV tabs, then from the database.
    ''' Items are matched by reference with Is, so only rows holding this same object are removed.
    ''' </summary>
    Private Sub RemoveProfile(CCVProfile As clsCCVProfile)
        Dim colList As ListView
        For Each tNewTabPage As TabPage In tabColList.TabPages
            If tNewTabPage.Name = "TV_Shows" Or tNewTabPage.Name = "FilteredTV" Then
                Continue For
            End If

            colList = tNewTabPage.Controls(0)
            For Each lItem As ListViewItem In colList.Items
                If lItem.Tag Is CCVProfile Then
                    lItem.Remove()
                End If
            Next
        Next
        mDB.RemoveProfile(CCVProfile.ProfileID)

        UpdateCollectionCount()
    End Sub

    Private Sub cmnuEditProfile_Click(sender As Object, e As System.EventArgs) Handles cmnuEditProfile.Click
        EditProfile()
    End Sub

    ''' <summary>
    ''' Event-handler signature wrapper around EditProfile. No Handles clause is attached here.
    ''' </summary>
    Private Sub EditProfile(sender As Object, e As System.EventArgs)
        EditProfile()
    End Sub

    Private Sub EditProfile()
        Dim colList As ListView = tabColList.SelectedTab.Controls(0)
        If colList.FocusedItem Is Nothing Then Exit Sub
        EditProfile(colList.FocusedItem)
    End Sub

    ''' <summary>
    ''' Opens the editor for the row's profile. The IDs of its box set children are taken before the
    ''' dialog, so a change in membership can be detected afterwards.
    ''' </summary>
    Private Function EditProfile(lItem As ListViewItem) As Boolean

        Dim frmEP As New frmEditProfile(mDB)
        Dim CCVProfile As clsCCVProfile = lItem.Tag
        Dim sOldCollectionType As String = CCVProfile.CollectionType
        Dim oldProfileIDs As New List(Of String)
        For Each profile As clsCCVProfile In CCVProfile.BoxsetChilds
            oldProfileIDs.Add(profile.ProfileID)
        Next

        frmEP.CCVProfile = CCVProfile
        If frmEP.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            mDB.SaveToDB(CCVProfile)

            ' Leaves the symmetric difference of old and new child IDs. For example, old {A,B} and
            ' new {B,C} leave {A,C}, so Count is 2 and the database is fully reloaded.
            For Each profile As clsCCVProfile In CCVProfile.BoxsetChilds
                If oldProfileIDs.Contains(profile.ProfileID) Then
                    oldProfileIDs.Remove(profile.ProfileID)
                Else
                    oldProfileIDs.Add(profile.ProfileID)
                End If
            Next

            ' A change in box set membership triggers a full reload. A new collection type moves
            ' the row to that type's tab, creating the tab if needed. Otherwise only the list
            ' items and the detail view are refreshed.
            If oldProfileIDs.Count > 0 Then
                ReloadDatabase()
                DisplayColItemByObject(CCVProfile)
            ElseIf sOldCollectionType <> CCVProfile.CollectionType Then
                mDB.ReloadCollectionTypes()

                If tabColList.TabPages.ContainsKey(CCVProfile.CollectionType) = False Then
                    LoadColTab(CCVProfile.CollectionType)
                End If

                'Remove Profile from old tab page and the list
                RemoveProfileFromLists(CCVProfile)
                'Add profile to new page
                InitProfileAndGroup(CCVProfile)

                DisplayColItemByObject(CCVProfile)
            Else
                UpdateCollectionListItems()
                LoadProfile(CCVProfile)
            End If

            ' Media types are reloaded on every OK path, whichever branch above ran.
            mDB.ReloadMediaTypes()

            UpdateCollectionCount()
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Uses the same tab filter and match by reference as RemoveProfile, but leaves the database
    ''' untouched. It is used to move a profile between tabs.
    ''' </summary>
    Private Sub RemoveProfileFromLists(ByRef CCVProfile As clsCCVProfile)
        For Each tNewTabPage As TabPage In tabColList.TabPages
            If tNewTabPage.Name = "TV_Shows" Or tNewTabPage.Name = "FilteredTV" Then
                Continue For
            End If

            Dim colList As ListView = tNewTabPage.Controls(0)
            For Each lItem As ListViewItem In colList.Items
                If lItem.Tag Is CCVProfile Then
                    colList.Items.Remove(lItem)
                End If
            Next
        Next
        UpdateCollectionCount()
    End Sub

    ''' <summary>
    ''' Overload taking the object: it saves and refreshes the list items, without the box set or
    ''' tab handling of the row overload.
    ''' </summary>
    Private Function EditProfile(ByRef CCVProfile As clsCCVProfile) As Boolean

        Dim frmEP As New frmEditProfile(mDB)
        frmEP.CCVProfile = CCVProfile

        If frmEP.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            mDB.SaveToDB(frmEP.CCVProfile)
            UpdateCollectionListItems()
            Return True
        End If
        Return False
    End Function

    Private Sub EditEpisode(sender As Object, e As System.EventArgs) Handles listEpisodes.DoubleClick
        EditEpisode()
    End Sub

    Private Sub EditEpisode()
        If Me.listEpisodes.FocusedItem Is Nothing Then Exit Sub
        EditEpisode(Me.listEpisodes.FocusedItem)
    End Sub

    ''' <summary>
    ''' The row's Tag is reset to the dialog's episode, so the row and the detail view use the
    ''' object the dialog returns.
    ''' </summary>
    Private Function EditEpisode(lItem As ListViewItem) As Boolean

        Dim frmEp As New frmEditProfile(mDB)
        frmEp.CCVEpisode = lItem.Tag
        If frmEp.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            mDB.SaveToDB(frmEp.CCVEpisode)
            lItem.Tag = frmEp.CCVEpisode
            UpdateEpisodeListItems()

            LoadEpisode(lItem.Tag)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Unlike the row overload, this one does not reload the episode detail view.
    ''' </summary>
    Private Function EditEpisode(ByRef CCVEpisode As clsCCVEpisode) As Boolean

        Dim frmEp As New frmEditProfile(mDB)
        frmEp.CCVEpisode = CCVEpisode

        If frmEp.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            mDB.SaveToDB(frmEp.CCVEpisode)
            UpdateEpisodeListItems()
            Return True
        End If
        Return False

    End Function

    Private Sub EditTVShow(sender As Object, e As System.EventArgs)
        EditTVShow()
    End Sub

    Private Sub EditTVShow()
        ' Works only from the "TV_Shows" tab; the "FilteredTV" tab is ignored.
        If Not tabColList.SelectedTab.Name = "TV_Shows" Then Exit Sub
        Dim colList As ListView = tabColList.SelectedTab.Controls(0)
        If colList.FocusedItem Is Nothing Then Exit Sub
        EditTVShow(colList.FocusedItem)
    End Sub

    ''' <summary>
    ''' The TV show editor is built without the database object, unlike the profile editor.
    ''' </summary>
    Private Function EditTVShow(lItem As ListViewItem) As Boolean
        Dim frmEp As New frmEditTVShow

        frmEp.TVShow = lItem.Tag
        If frmEp.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            mDB.SaveToDB(frmEp.TVShow)
            ' The Tag is reset to the edited show, and that object is then shown in the detail
            ' view.
            lItem.Tag = frmEp.TVShow
            UpdateCollectionListItems()

            LoadTVShow(lItem.Tag)
            Return True
        End If
        Return False
    End Function

    Private Function EditTVShow(ByRef CCVTVShow As clsCCVTVShow) As Boolean
        Dim frmEp As New frmEditTVShow

        frmEp.TVShow = CCVTVShow
        If frmEp.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            mDB.SaveToDB(frmEp.TVShow)
            UpdateCollectionListItems()
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The menu check mark is the source of truth: the flag copies it, and then both lists are
    ''' rebuilt.
    ''' </summary>
    Private Sub mnuUseOriginalTitle_Click(sender As Object, e As System.EventArgs) Handles mnuUseOriginalTitle.Click
        mnuUseOriginalTitle.Checked = Not mnuUseOriginalTitle.Checked
        bUseOriginalTitle = mnuUseOriginalTitle.Checked
        ReloadCollectionListItems()
    End Sub

    Private Sub mnuUseCustomTitle_Click(sender As Object, e As System.EventArgs) Handles mnuUseCustomTitle.Click
        mnuUseCustomTitle.Checked = Not mnuUseCustomTitle.Checked
        bUseCustomTitle = mnuUseCustomTitle.Checked
        ReloadCollectionListItems()
    End Sub

    ''' <summary>
    ''' Rebuilds both the profile lists and the TV show list, so the title options take effect
    ''' everywhere.
    ''' </summary>
    Private Sub ReloadCollectionListItems()
        ListAllProfiles()
        ListAllTVShows()
    End Sub

    ''' <summary>
    ''' Opens the skin editor for the last shown item. Checked skins are remembered by name, because
    ''' the list is rebuilt from GetSkinList after the dialog closes.
    ''' </summary>
    Private Sub mnuEditSkins_Click(sender As Object, e As System.EventArgs) Handles mnuEditSkins.Click
        Dim frmEdit As New frmEditSkin

        frmEdit.Profile = mLastSelectedProfileOrEpisode
        frmEdit.SkinName = CurrentSkin

        Dim sCheckedItems As New List(Of String)
        For Each itmSkin As ListViewItem In listSkins.Items
            If itmSkin.Checked = True Then
                sCheckedItems.Add(itmSkin.Text)
            End If
        Next

        ' Size and state are read from settings here; saving them back is left to the dialog.
        frmEdit.Size = My.Settings.EditSkinSize
        frmEdit.WindowState = My.Settings.EditSkinState
        frmEdit.ShowDialog(Me)

        listSkins.Items.Clear()
        ' mUpdateSkins is held False while rows are re-added and re-checked, and is set again
        ' before the skins are redrawn.
        mUpdateSkins = False
        For Each skin As String In GetSkinList()
            Dim itmSkin As ListViewItem = listSkins.Items.Add(skin)
            If sCheckedItems.Contains(skin) Then
                itmSkin.Checked = True
            End If
        Next
        mUpdateSkins = True

        ShowSkins(mLastSelectedProfileOrEpisode)
        UpdateViewSkins()
    End Sub

End Class
