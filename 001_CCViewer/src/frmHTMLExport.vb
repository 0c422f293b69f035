' Drives the dialog that exports the collection database as a static offline HTML site. On load it
' restores its options from the database through ReadDbInfo, and btSaveSettings_Click writes them
' back under the same HTML_ keys. btStart_Click hands off to CreateOfflineHTML. That routine
' narrows profiles with an optional saved SQL filter, loads skin templates into mSkinTemplates via
' AddSkinTemplate, writes crosslink scripts and static assets, then walks each chosen collection
' or media type to build profile pages plus the list, index, start and phone pages. Pages come
' from CreateHTMLProfile, which recurses into episodes and, through CreateHTMLListChilds, into box
' set children, while CheckExportProfile keeps per-profile timestamps in mXMLIDs (Checks.xml) so
' an incremental run regenerates only changed profiles.
Imports System.Text
Imports CCViewerDb
Imports CCViewerUI
Imports System.Xml

Public Class frmHTMLExport

    ''' <summary>
    ''' The numeric values match the HTML_CoverSource setting: btSaveSettings_Click stores 1, 2 or 3
    ''' for the three cover radio buttons, and the Load handler maps them back.
    ''' </summary>
    Public Enum enHTMLCover
        enCopyLocalCover = 1
        enUseMyProfilerCover = 2
        enLinkLocalCover = 3
    End Enum

    Private mSkinHandler As New clsSkinHandler
    Private mTools As New clsCCVTools
    ''' <summary>
    ''' Holds the default skin's Skin.html text as loaded by SetSkinTemplate, where it is only
    ''' inspected to enable or disable the episode options.
    ''' </summary>
    Private mSkinTemplate As String
    Private mSkinEpisodeTemplate As String
    ''' <summary>
    ''' Template cache keyed by "CCVProfiles", "CCVEpisodes" or a media type name. It is rebuilt at
    ''' the start of every export, and CreateHTMLProfile picks a page template from it.
    ''' </summary>
    Private mSkinTemplates As Dictionary(Of String, String)
    Private mDB As clsCCVDB
    ''' <summary>
    ''' Holds the Checks.xml document: one Check element per profile ID, whose text is the timestamp
    ''' the profile had when its page was last considered.
    ''' </summary>
    Private mXMLIDs As XmlDocument = New XmlDocument

    ''' <summary>
    ''' Must be set before the form loads, because the Load handler reads every setting and list
    ''' through mDB.
    ''' </summary>
    Public WriteOnly Property CCVDB() As clsCCVDB
        Set(ByVal value As clsCCVDB)
            mDB = value
        End Set
    End Property

    Private Sub frmHTMLExport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i As Integer

        mDB.TranslateForm(Me, False)

        ' transfer
        textExportPath.Text = mDB.ReadDbInfo("HTML_ExportPath", "")
        ' Flags are stored as strings and read back with CBool. The second ReadDbInfo argument
        ' applies when the key is absent, so a fresh database sorts by title, groups by collection
        ' type, and generates episodes and crosslinks.
        opSortByTitle.Checked = CBool(mDB.ReadDbInfo("HTML_SortByTitle", "1"))
        opSortByCollectionNumber.Checked = Not opSortByTitle.Checked
        opUseCollectionType.Checked = CBool(mDB.ReadDbInfo("HTML_UseCollectionType", "1"))
        opUseMediaType.Checked = Not opUseCollectionType.Checked
        chkOmitCollectionNumber.Checked = CBool(mDB.ReadDbInfo("HTML_OmitColNo", "0"))
        ' Values 1 and 2 select copying local scans and the online scans. Any other stored value,
        ' including 3, selects linking the local scans.
        Select Case CInt(mDB.ReadDbInfo("HTML_CoverSource", "1"))
            Case 1
                opCopyLocalCoverScans.Checked = True
                opUseMyProfilerScans.Checked = False
                opUseLocalCoverScans.Checked = False
            Case 2
                opCopyLocalCoverScans.Checked = False
                opUseMyProfilerScans.Checked = True
                opUseLocalCoverScans.Checked = False
            Case Else
                opCopyLocalCoverScans.Checked = False
                opUseMyProfilerScans.Checked = False
                opUseLocalCoverScans.Checked = True
        End Select
        chkUseThumbNail.Checked = LoadReadBoolDatabaseSetting("HTML_UseThumbnail", False)
        chkGenerateEpisodes.Checked = CBool(mDB.ReadDbInfo("HTML_GenerateEpisodeHTML", "1"))
        comboEpisodeSkin.Enabled = chkGenerateEpisodes.Checked
        ' Without saved values, the title and edition options follow the global bUseOriginalTitle
        ' (inverted) and bUseEdition settings.
        opUseTitle.Checked = CBool(mDB.ReadDbInfo("HTML_UseTitle", ConvertBooleanToString(Not bUseOriginalTitle, False)))
        opUseOriginalTitle.Checked = Not opUseTitle.Checked
        chkUseCustomTitle.Checked = CBool(mDB.ReadDbInfo("HTML_UseCustomTitle", "0"))
        chkAppendEdition.Checked = CBool(mDB.ReadDbInfo("HTML_AppendEdition", ConvertBooleanToString(bUseEdition, False)))
        chkGenerateCrosslinks.Checked = CBool(mDB.ReadDbInfo("HTML_GenerateCrosslinks", "1"))
        checkIncrementalUpdate.Checked = CBool(mDB.ReadDbInfo("HTML_IncrementalUpdate", "1"))

        ' fill combos
        comboDefaultSkin.Items.AddRange(GetSkinList.ToArray)
        comboEpisodeSkin.Items.AddRange(GetSkinList.ToArray)
        comboDefaultSkin.Text = mDB.ReadDbInfo("HTML_Skin", CurrentSkin)
        ' The episode skin falls back to whatever the default skin combo shows after the line
        ' above.
        comboEpisodeSkin.Text = mDB.ReadDbInfo("HTML_SkinEpisode", comboDefaultSkin.Text)

        ' fill list of coltypes
        Dim arrColTypes() As String
        ' HTML_ColTypesOrder holds the saved order as names joined by '|', defaulting to "Owned".
        ' Items are shown translated through GetString.
        arrColTypes = Split(mDB.ReadDbInfo("HTML_ColTypesOrder", "Owned"), "|")
        For i = 0 To UBound(arrColTypes)
            listCollectionTypes.Items.Add(GetString(arrColTypes(i)))
        Next
        Dim bFound As Boolean = False
        ' The checked state works as a "still exists" marker here. Saved types matching a current
        ' database type are checked. Database types missing from the saved order are appended and
        ' checked, so they appear after the saved ones.
        For Each strColType As String In mDB.GetCollectionTypes
            bFound = False
            For i = 0 To listCollectionTypes.Items.Count - 1
                If GetRevString(listCollectionTypes.Items(i)) = strColType Then
                    bFound = True
                    listCollectionTypes.SetItemChecked(i, True)
                End If
            Next
            If Not bFound Then
                listCollectionTypes.Items.Add(strColType)
                ' After the inner For loop ends, i equals the item count before the Add, which is
                ' exactly the new item's index. For example, three items leave i = 3 and the new
                ' item sits at index 3. An empty list leaves i = 0.
                listCollectionTypes.SetItemChecked(i, True)
            End If
        Next
        ' remove unused
        For i = listCollectionTypes.Items.Count - 1 To 0 Step -1
            ' Walking backwards keeps the remaining indices valid as RemoveAt shifts later items.
            ' This drops saved types that no longer exist in the database.
            If Not listCollectionTypes.GetItemChecked(i) Then
                listCollectionTypes.Items.RemoveAt(i)
            End If
        Next
        ' remove excluded
        Dim arrExcludedColTypes() As String
        ' Once pruning is done, the checks take on their real meaning: types listed in
        ' HTML_ExcludedColTypes are unchecked, comparing stored names against each item's
        ' GetRevString value.
        arrExcludedColTypes = Split(mDB.ReadDbInfo("HTML_ExcludedColTypes", ""), "|")
        For i = 0 To listCollectionTypes.Items.Count - 1
            For iindex = 0 To UBound(arrExcludedColTypes)
                If arrExcludedColTypes(iindex) = GetRevString(listCollectionTypes.Items(i)) Then listCollectionTypes.SetItemChecked(i, False)
            Next
        Next

        ' fill Media Types
        Dim arrSkins() As String = Split(mDB.ReadDbInfo("HTML_MediaSkins", ""), "|")
        Dim arrSkin() As String
        Dim strMediaType As String, liItem As ListViewItem
        ' Each row shows its skin as Text (or the translated "<use default>") and keeps the media
        ' type in SubItems(1). HTML_MediaSkins holds "Medium=Skin" pairs joined by '|', e.g.
        ' "MediaA=SkinX|MediaB=SkinY". Empty media type names get no row.
        For Each strMediaType In mDB.GetMediaTypes
            If strMediaType <> "" Then
                liItem = listMediaTypes.Items.Add(GetString("<use default>"))
                For i = 0 To UBound(arrSkins)
                    ' With an empty setting, the single empty entry gives arrSkin(0) = "", which
                    ' never equals the non-empty media type, so the row keeps the default text.
                    arrSkin = Split(arrSkins(i), "=")
                    If arrSkin(0) = strMediaType Then
                        liItem.Text = arrSkin(1)
                        Exit For
                    End If
                Next
                liItem.SubItems.Add(strMediaType)
            End If
        Next

        ' fill filters
        comboFilter.Items.Clear()
        ' The leading empty entry stands for "no filter". Only saved queries flagged IsFilter are
        ' offered. The saved filter is reselected only if a query with that name still exists.
        comboFilter.Items.Add("")
        Dim objSQLQuery As clsCCVSQLQuery
        For Each objSQLQuery In mDB.GetSQLQueries
            If objSQLQuery.IsFilter Then
                comboFilter.Items.Add(objSQLQuery.Name)
            End If
        Next
        If mDB.ReadDbInfo("HTML_Filter", "") <> "" Then
            Dim filter As String = mDB.ReadDbInfo("HTML_Filter", "")

            If comboFilter.Items.Contains(filter) Then
                comboFilter.Text = filter
            End If
        End If
    End Sub

    Private Sub btBrowseExportPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBrowseExportPath.Click
        Dim dlgFolder As New FolderBrowserDialog
        dlgFolder.Description = GetString("Browse for HTML Export folder")
        dlgFolder.SelectedPath = textExportPath.Text

        If dlgFolder.ShowDialog = DialogResult.OK Then
            textExportPath.Text = dlgFolder.SelectedPath
        End If
    End Sub

    Private Sub btExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExit.Click
        Me.Close()
    End Sub

    Private Sub btStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btStart.Click
        ' Both preconditions are checked here rather than in CreateOfflineHTML: the export folder
        ' must already exist, and an empty default skin silently does nothing.
        If Not IO.Directory.Exists(textExportPath.Text) Then
            MsgBox(GetString("Export Path does not exist!"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If comboDefaultSkin.Text = "" Then Exit Sub

        CreateOfflineHTML(textExportPath.Text, comboDefaultSkin.Text)
    End Sub

    Private Sub chkGenerateEpisodes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGenerateEpisodes.CheckedChanged
        comboEpisodeSkin.Enabled = CBool(chkGenerateEpisodes.Checked)
    End Sub

    Private Sub comboDefaultSkin_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboDefaultSkin.SelectedIndexChanged
        SetSkinTemplate()
    End Sub

    ''' <summary>
    ''' Looks under DocFolder's Skins first and falls back to AppFolder, so a same-named skin under
    ''' DocFolder takes precedence. ReadAllText throws if the chosen folder has no Skin.html. The
    ''' template is only scanned for a form named episodes; the export itself reloads templates
    ''' through AddSkinTemplate.
    ''' </summary>
    Private Sub SetSkinTemplate()
        Dim strSkinFolder As String

        If comboDefaultSkin.Text = "" Then Exit Sub

        ' load skin.html
        If IO.File.Exists(DocFolder & "Skins\" & comboDefaultSkin.Text & "\Skin.html") Then
            strSkinFolder = DocFolder & "Skins\" & comboDefaultSkin.Text & "\"
        Else
            strSkinFolder = AppFolder & "Skins\" & comboDefaultSkin.Text & "\"
        End If

        mSkinTemplate = IO.File.ReadAllText(strSkinFolder & "Skin.html")
        mSkinTemplate = Replace(mSkinTemplate, "$DPIMAGES.", "../Images/")

        ' EPISODES?
        If InStr(1, LCase(mSkinTemplate), "name=""episodes""") Then
            chkGenerateEpisodes.Enabled = True
            comboEpisodeSkin.Enabled = CBool(chkGenerateEpisodes.Checked)
            ' An unset episode skin defaults to the default skin.
            If comboEpisodeSkin.Text = "" Then comboEpisodeSkin.Text = comboDefaultSkin.Text
        Else
            ' Disabling the checkbox matters at export time, because CreateOfflineHTML only
            ' honours chkGenerateEpisodes while it is enabled.
            chkGenerateEpisodes.Enabled = False
            comboEpisodeSkin.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Loads each key once. A second call with the same SkinType returns immediately, keeping the
    ''' first template and skipping the folder copy. The copy target is mSkinHandler.ExportPath; in
    ''' CreateOfflineHTML every call comes after ExportHTMLOptions has received the export folder.
    ''' </summary>
    Private Sub AddSkinTemplate(ByVal SkinType As String, ByVal SkinName As String)
        Dim strSkinFolder As String
        Dim strSkinTemplate As String
        Dim strDirectory As String
        Dim arrDirectories() As String

        If mSkinTemplates.ContainsKey(SkinType) Then Exit Sub

        ' load skin.html
        If IO.File.Exists(DocFolder & "Skins\" & SkinName & "\Skin.html") Then
            strSkinFolder = DocFolder & "Skins\" & SkinName & "\"
        Else
            strSkinFolder = AppFolder & "Skins\" & SkinName & "\"
        End If

        strSkinTemplate = IO.File.ReadAllText(strSkinFolder & "Skin.html")
        ' $DPIMAGES. becomes ../Images/ because pages are written one folder below the export root
        ' (Profiles\ or Episodes\), so the relative path reaches the exported Images folder.
        strSkinTemplate = Replace(strSkinTemplate, "$DPIMAGES.", "../Images/")

        ' With crosslinks on, a script tag for ../common/0.js is inserted right after the opening
        ' head tag, with its single quotes turned into double quotes. Only the all-lower and
        ' all-upper spellings of the tag are matched.
        If chkGenerateCrosslinks.Checked Then
            Dim strInsert As String
            strInsert = "<script type='text/javascript' src='../common/0.js'></script>" & vbNewLine
            strSkinTemplate = Replace(strSkinTemplate, "<head>", "<head>" & vbNewLine & Replace(strInsert, "'", """"))
            strSkinTemplate = Replace(strSkinTemplate, "<HEAD>", "<HEAD>" & vbNewLine & Replace(strInsert, "'", """"))
        End If

        mSkinTemplates.Add(SkinType, strSkinTemplate)

        ' copy all directories!
        arrDirectories = IO.Directory.GetDirectories(strSkinFolder)
        ' Each subdirectory of the skin folder is copied under its own name into the export root,
        ' next to Profiles\ and Episodes\.
        For Each strDirectory In arrDirectories
            CopyDirectory(strDirectory, mSkinHandler.ExportPath & IO.Path.GetFileName(strDirectory), True)
        Next

    End Sub

    ''' <summary>
    ''' Reacts only to a selection, not a deselection, and edits the focused row. The choices are
    ''' "&lt;use default&gt;" plus every default-skin entry. InputCombo returning Nothing is treated
    ''' as cancel and leaves the row alone; an empty answer becomes the default marker.
    ''' </summary>
    Private Sub listMediaTypes_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles listMediaTypes.ItemSelectionChanged
        Dim strCurrent As String
        Dim lItems As List(Of String)

        If Not e.IsSelected Then Exit Sub
        'the user clicked and selected one item
        If listMediaTypes.FocusedItem Is Nothing Then Exit Sub

        strCurrent = listMediaTypes.FocusedItem.Text

        lItems = New List(Of String)
        lItems.Add(GetString("<use default>"))

        For Each strItem As String In comboDefaultSkin.Items
            lItems.Add(strItem)
        Next
        strCurrent = mTools.InputCombo(GetString("Select Skin for media type {0}", listMediaTypes.FocusedItem.SubItems(1).Text), ComboBoxStyle.DropDownList, lItems, GetString("Skin Selection"), Me, strCurrent)
        If strCurrent Is Nothing Then
            Exit Sub
        End If
        If strCurrent = "" Then
            strCurrent = GetString("<use default>")
        End If
        listMediaTypes.FocusedItem.Text = strCurrent
    End Sub

    ''' <summary>
    ''' Reduces a group name to something usable as a JavaScript variable and element id prefix:
    ''' letters, digits, '_' and '$' survive, and characters with an Asc value above 127 go. For
    ''' example, "blu-ray disc" becomes "bluraydisc". String.Replace removes every occurrence of a
    ''' character at once, while the loop walks a snapshot of the original characters.
    ''' </summary>
    Private Function RemoveInvalidCharsInJavaName(ByVal JavaString As String) As String
        If JavaString = "" Then Return JavaString

        Dim arrInvalidChars() As Char
        Dim strFileName As String = Replace(JavaString, "/", "")

        strFileName = Replace(strFileName, " ", "")
        strFileName = Replace(strFileName, "?", "")
        strFileName = Replace(strFileName, "-", "")
        strFileName = Replace(strFileName, "'", "")
        strFileName = Replace(strFileName, """", "")
        strFileName = Replace(strFileName, "&", "")
        strFileName = Replace(strFileName, "+", "")

        arrInvalidChars = strFileName.ToCharArray
        For Each c As Char In arrInvalidChars
            If Asc(c) > 127 OrElse Not (Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "$"c) Then
                strFileName = strFileName.Replace(c, "")
            End If
        Next

        Return strFileName
    End Function

    ''' <summary>
    ''' Empty or Nothing is returned unchanged. Apostrophes are forced to &amp;#39; because the
    ''' generated markup uses single-quoted attributes such as href='...' and title='...'.
    ''' </summary>
    Private Function EncodeHtml(ByVal Text As String) As String
        If String.IsNullOrEmpty(Text) Then Return Text
        Return System.Net.WebUtility.HtmlEncode(Text).Replace("'", "&#39;")
    End Function

    Private Sub opSortByTitle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opSortByTitle.CheckedChanged
        chkOmitCollectionNumber.Enabled = True
    End Sub

    ''' <summary>
    ''' Omitting the collection number is only allowed when sorting by title. Switching to
    ''' collection-number order clears and disables the option; choosing title order re-enables it
    ''' without restoring the check.
    ''' </summary>
    Private Sub opSortByCollectionNumber_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opSortByCollectionNumber.CheckedChanged
        chkOmitCollectionNumber.Checked = False
        chkOmitCollectionNumber.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs the whole export. A cancelled filter prompt, a failing filter query or a missing
    ''' Skin.html exit before the progress form exists. Later exits (missing episode skin, no
    ''' checked collection type) must detach the mDB handlers and dispose the form, which is why
    ''' each of them calls RemoveProgressHandlers first.
    ''' </summary>
    Private Sub CreateOfflineHTML(ByVal ExportPath As String, ByVal strSkinName As String)
        Dim enCoverSource As enHTMLCover
        Dim strSkinFolder As String
        Dim bCreateEpisodeHTML As Boolean
        Dim strEpisodeSkinFolder As String
        Dim strCollectionTypeList As String
        Dim strIndex1Javascript As String
        Dim strIndex1Vars As String
        Dim strIndex2HTML As String
        Dim strIndex1HTML As String
        Dim strSortCollectionID As String
        Dim intCollTypeIndex As Integer
        Dim strTitle As String
        Dim strTitleSQL As String, strLine As String
        Dim strStartHTML As String, strStartContent As String, strStartJS As String
        Dim strIPhoneHTML As String
        Dim strCommonJS As String
        Dim strBoxSetChildsHTML As String

        Dim strCollectionListing As String

        Dim strOrderSQL As String

        Dim strWhereClause2 As String
        Dim dbColTypes As DataTable
        Dim dbColAll As DataTable
        Dim dbEpisodes As DataTable

        Dim strFilter As String
        Dim rs As DataTable
        ' FilterID collects the distinct ProfileIDs the filter returns. YesFilter tells the
        ' profile loop to skip every profile not in that list.
        Dim FilterID As List(Of String) = New List(Of String)
        Dim YesFilter As Boolean = False

        If comboFilter.Text <> "" Then

            strFilter = mDB.GetSQLQueries.GetItemByName(comboFilter.Text).Statement

            Dim strUserSQL As String = ReplaceOldBoolInSQL(strFilter)

            ' The stored filter SQL passes through ReplaceOldBoolInSQL and then UserInputSQLQuery,
            ' with this form as owner. A Nothing result aborts the export; otherwise its first
            ' item is the SQL that is actually run.
            Dim arrResult As Collection = UserInputSQLQuery(strUserSQL, Me)

            If arrResult Is Nothing Then
                Exit Sub
            End If

            strFilter = CStr(arrResult.Item(1))

            Try
                rs = mDB.OpenRecordSet(strFilter)
            Catch ex As Exception
                MsgBox(GetString("Error in Filter"), MsgBoxStyle.Exclamation)

                Exit Sub
            End Try

            For Each dsRow As DataRow In rs.Rows
                ' The filter result must expose a ProfileID column. Empty IDs are ignored and
                ' duplicates collapse, so queries that repeat a profile add it only once.
                If dsRow("ProfileID").ToString <> "" Then
                    If Not FilterID.Contains(dsRow("ProfileID").ToString) Then
                        FilterID.Add(dsRow("ProfileID").ToString)
                    End If
                End If
            Next

            YesFilter = True
        End If

        ' ---------- CHECK FOLDERS AND SKIN AND EPISODES -------------
        If IO.Directory.Exists(DocFolder & "Skins\" & strSkinName) Then
            ' The skin folder is resolved DocFolder first, and Skin.html must exist there before
            ' any output is written.
            strSkinFolder = DocFolder & "Skins\" & strSkinName & "\"
        Else
            strSkinFolder = AppFolder & "Skins\" & strSkinName & "\"
        End If

        If Not IO.File.Exists(strSkinFolder & "Skin.html") Then
            MsgBox(GetString("Skin {0} does not exist!", strSkinName), MsgBoxStyle.Exclamation, GetString("Skin.html missing"))
            Exit Sub
        End If

        bCreateEpisodeHTML = False
        ' check for episodes settings
        If chkGenerateEpisodes.Enabled Then
            bCreateEpisodeHTML = CBool(chkGenerateEpisodes.Checked)
        End If

        ' ENDSLASH
        ExportPath = ExportPath & "\"

        ' ---------- CREATE AND LOAD PROGRESS FORM -------------
        Dim frmProgress As New CCViewerUI.frmProgress
        ' Progress is event driven: the RaiseEvent... calls on mDB below reach this form through
        ' these handlers. Because mDB holds delegates to the form, every exit after this point
        ' detaches them via RemoveProgressHandlers.
        frmProgress.Text = GetString("Creating HTML Export...")
        AddHandler mDB.EVT_MAX_VALUE_SET, AddressOf frmProgress.ProgressSetMaxValue
        AddHandler mDB.EVT_ITEM_PROCESSED, AddressOf frmProgress.ProgressIncrease
        AddHandler mDB.EVT_INFO, AddressOf frmProgress.AddInfo
        AddHandler mDB.EVT_SUBINFO, AddressOf frmProgress.AddSubInfo
        AddHandler mDB.EVT_SET_PROGRESS, AddressOf frmProgress.ProgressPercentage

        frmProgress.Show(Me)
        mDB.RaiseEventMaxValueSet(1)

        ' ---------- GENERATE SKIN.JS AND SEARCH.JS .. depending on options AND SET CUSTOM PATHS -------------
        mSkinHandler.ExportHTMLOptions(ExportPath, bCreateEpisodeHTML, CBool(chkGenerateCrosslinks.Checked), opUseLocalCoverScans.Checked, opUseMyProfilerScans.Checked, opUseOriginalTitle.Checked, chkUseCustomTitle.Checked)

        ' -------------------------------------- LOAD SKIN TEMPLATE -------------------------------------------------
        mDB.RaiseEventInfo(GetString("Preparing HTML Export..."))
        ' The cache is rebuilt per export, so edits to skins between runs are picked up. The
        ' default skin goes in under CCVProfiles, which CreateHTMLProfile uses whenever no media
        ' type key matches.
        mSkinTemplates = New Dictionary(Of String, String)
        mSkinTemplates.Clear()
        ' defaultskin
        AddSkinTemplate("CCVProfiles", comboDefaultSkin.Text)

        ' episodes?
        strEpisodeSkinFolder = ""
        ' The episode skin is resolved DocFolder first, like the default skin, and stored under
        ' CCVEpisodes.
        If bCreateEpisodeHTML Then
            If IO.Directory.Exists(DocFolder & "Skins\" & comboEpisodeSkin.Text) Then
                strEpisodeSkinFolder = DocFolder & "Skins\" & comboEpisodeSkin.Text & "\"
            Else
                strEpisodeSkinFolder = AppFolder & "Skins\" & comboEpisodeSkin.Text & "\"
            End If

            If Not IO.File.Exists(strEpisodeSkinFolder & "Skin.html") Then
                MsgBox(GetString("Episode Skin {0} does not exist!", comboEpisodeSkin.Text), MsgBoxStyle.Exclamation, GetString("Skin.html missing"))
                RemoveProgressHandlers(frmProgress)
                frmProgress.Dispose()
                Exit Sub
            End If

            If comboEpisodeSkin.Text = "" Then
                MsgBox(GetString("No episode skin given!"), MsgBoxStyle.Exclamation, GetString("No Episode Skin"))
                RemoveProgressHandlers(frmProgress)
                frmProgress.Dispose()
                Exit Sub
            End If
            AddSkinTemplate("CCVEpisodes", comboEpisodeSkin.Text)
        End If

        ' MediaTypes
        Dim liItem As ListViewItem
        ' Rows left on "<use default>" add nothing, so those media types fall back to CCVProfiles.
        ' The comparison goes through GetRevString because the row shows the translated marker.
        For Each liItem In listMediaTypes.Items
            If GetRevString(liItem.Text) = "<use default>" Then Continue For
            AddSkinTemplate(liItem.SubItems(1).Text, liItem.Text)
        Next

        ' cover scans
        If opCopyLocalCoverScans.Checked Then
            enCoverSource = enHTMLCover.enCopyLocalCover
        ElseIf opUseMyProfilerScans.Checked Then
            enCoverSource = enHTMLCover.enUseMyProfilerCover
        Else
            enCoverSource = enHTMLCover.enLinkLocalCover
        End If

        ' ---------- NO WE CREATE THE LIST OF PROFILES WE WANT TO EXPORT ------------------
        strCollectionTypeList = ""
        ' Builds an OR chain over the checked types, then strips the leading " OR " (4
        ' characters). For example, Owned and Ordered give " OR ColType = 'Owned' OR ColType =
        ' 'Ordered'", which becomes " (ColType = 'Owned' OR ColType = 'Ordered')". ReplaceApos is
        ' applied to each name. With nothing checked, the export stops here.
        For Each strColType As String In listCollectionTypes.CheckedItems
            strCollectionTypeList = strCollectionTypeList & " OR ColType = '" & ReplaceApos(GetRevString(strColType)) & "'"
        Next

        If strCollectionTypeList <> "" Then
            strCollectionTypeList = " (" & strCollectionTypeList.Substring(4, strCollectionTypeList.Length - 4) & ")"
        Else
            RemoveProgressHandlers(frmProgress)
            frmProgress.Dispose()
            Exit Sub
        End If

        ' All output folders are created up front. Episodes is created only when episode pages
        ' will be generated.
        CreateFolder(ExportPath & "Images")
        CreateFolder(ExportPath & "Profiles")
        CreateFolder(ExportPath & "Covers")
        If bCreateEpisodeHTML Then CreateFolder(ExportPath & "Episodes")
        CreateFolder(ExportPath & "common")
        CreateFolder(ExportPath & "Headshots")
        CreateFolder(ExportPath & "crosslink")

        ' DELETE OLD CROSSLINK FILES
        mDB.RaiseEventInfo(GetString("Deleting old Crosslink Files..."))
        ' Old crosslink scripts are deleted on every run, whether or not crosslinks are generated
        ' this time, so the folder never mixes runs.
        For Each strJSFile As String In IO.Directory.GetFiles(ExportPath & "crosslink", "*.js")
            IO.File.Delete(strJSFile)
        Next

        ' IF NEW CROSSLINKS, CREATE THEM AND DELETE OLD FILES
        If chkGenerateCrosslinks.Checked Then
            mDB.RaiseEventInfo(GetString("Retrieving Credit Info..."))
            ' Each cast/crew row resolves to a display name: the CommonName of a matching Alias
            ' row, otherwise the name itself. Empty names and roles matching '?Div%' are dropped.
            ' ORDER BY 1 sorts by the resolved name, so all rows for one person are adjacent.
            dbColAll = mDB.OpenRecordSet("SELECT iif(a.CommonName IS NULL, c.Name, a.CommonName) AS [RealCommonName], c.ProfileID FROM CastCrew c LEFT JOIN Alias a ON a.AliasName = c.Name WHERE c.Role NOT LIKE '?Div%' AND c.Name <> '' ORDER BY 1")

            mDB.RaiseEventInfo(GetString("Creating Crosslink Files..."))
            Dim strLastName As String = ""
            Dim lProfiles As New List(Of String)
            Dim lLines As New List(Of String)
            Dim strRealCommonName As String
            Dim strJS As String
            Dim intIndex As Integer = 0
            ' Consecutive rows with the same name are gathered in lProfiles. When the name
            ' changes, the finished group becomes one 'name':[ids] entry in lLines. Entries pile
            ' up until GetCrosslinkFileName yields a different file, then they are flushed to the
            ' previous name's file.
            For Each dbDRow As DataRow In dbColAll.Rows
                intIndex += 1
                strRealCommonName = dbDRow("RealCommonName").ToString
                ' new name?
                If strLastName <> strRealCommonName Then
                    ' add line!
                    lLines.Add("'" & mSkinHandler.GetCrosslinkName(strLastName) & "':[" & Join(lProfiles.ToArray, ", ") & "]")

                    ' new file name?
                    If strLastName <> "" Then
                        If mSkinHandler.GetCrosslinkFileName(strLastName) <> mSkinHandler.GetCrosslinkFileName(strRealCommonName) Then
                            Dim strFilePath As String
                            ' generate file!
                            strFilePath = ExportPath & "crosslink\" & mSkinHandler.GetCrosslinkFileName(strLastName)
                            If IO.File.Exists(strFilePath) Then
                                ' JOIN STUFF
                                strJS = IO.File.ReadAllText(strFilePath, Encoding.UTF8)
                                ' A file already written earlier in this run is extended. Its
                                ' closing "}]" (2 characters) is cut, the new entries are appended
                                ' after a comma, and the file is closed again. For example,
                                ' [{'a':["1"]}] becomes [{'a':["1"], 'b':["2"]}].
                                strJS = strJS.Substring(0, Len(strJS) - 2)
                                strJS = strJS & ", " & Join(lLines.ToArray, ", ") & "}]"
                            Else
                                strJS = "[{" & Join(lLines.ToArray, ", ") & "}]"
                            End If
                            ' and save
                            IO.File.WriteAllText(strFilePath, strJS, Encoding.UTF8)
                            ' and clean
                            lLines.Clear()
                        End If
                    End If
                    ' change to new for next loop
                    strLastName = strRealCommonName
                    lProfiles.Clear()
                    ' Profile IDs are written without the Key_ prefix and in double quotes, e.g.
                    ' Key_123 becomes "123".
                    lProfiles.Add("""" & Replace(dbDRow("ProfileID").ToString, "Key_", "") & """")
                Else
                    lProfiles.Add("""" & Replace(dbDRow("ProfileID").ToString, "Key_", "") & """")
                End If
                ' UPDATE PROGRESS!
                mDB.RaiseEventSetProgress(CInt((intIndex / dbColAll.Rows.Count) * 100))
            Next

            ' The group being collected when the loop ends was never flushed, so it is added here
            ' and written to the last name's file.
            If strLastName <> "" Then lLines.Add("'" & mSkinHandler.GetCrosslinkName(strLastName) & "':[" & Join(lProfiles.ToArray, ", ") & "]")
            strJS = "[{" & Join(lLines.ToArray, ", ") & "}]"
            IO.File.WriteAllText(ExportPath & "crosslink\" & mSkinHandler.GetCrosslinkFileName(strLastName), strJS, Encoding.UTF8)
            lLines.Clear()
        End If

        ' Progress is reset to a single step for the static file copies.
        mDB.RaiseEventMaxValueSet(1)

        ' WRITING STARTPAGES! 
        mDB.RaiseEventInfo(GetString("Copying General Files..."))
        ' Shared assets come from the application's html folder, each with an explicit source and
        ' target. Note that the numbered image sets below go into common\ rather than Images\.
        CheckFileAndCopy(AppFolder & "html\index.html", ExportPath & "index.html")
        CheckFileAndCopy(AppFolder & "html\.htaccess", ExportPath & ".htaccess")
        CheckFileAndCopy(AppFolder & "html\common\0.css", ExportPath & "common\0.css")
        ' Missing Images
        CheckFileAndCopy(AppFolder & "html\images\reset.png", ExportPath & "Images\reset.png")
        CheckFileAndCopy(AppFolder & "html\images\twisty-clsd.png", ExportPath & "Images\twisty-clsd.png")
        CheckFileAndCopy(AppFolder & "html\images\twisty-open.png", ExportPath & "Images\twisty-open.png")

        CheckFileAndCopy(AppFolder & "html\images\boxchild.png", ExportPath & "Images\boxchild.png")
        CheckFileAndCopy(AppFolder & "html\images\boxchild2.png", ExportPath & "Images\boxchild2.png")
        CheckFileAndCopy(AppFolder & "html\images\TGicon.ico", ExportPath & "Images\TGicon.ico")
        CheckFileAndCopy(AppFolder & "html\images\tg1_256.png", ExportPath & "Images\tg1_256.png")
        CheckFileAndCopy(AppFolder & "html\images\downsimple.png", ExportPath & "Images\downsimple.png")
        CheckFileAndCopy(AppFolder & "html\images\upsimple.png", ExportPath & "Images\upsimple.png")

        CheckFileAndCopy(AppFolder & "html\common\iphonenav.css", ExportPath & "common\iphonenav.css")
        CheckFileAndCopy(AppFolder & "html\common\iphonenav.js", ExportPath & "common\iphonenav.js")
        CheckFileAndCopy(AppFolder & "html\common\iPhoneArrow.png", ExportPath & "common\iPhoneArrow.png")
        CheckFileAndCopy(AppFolder & "html\common\iPhoneBackButton.png", ExportPath & "common\iPhoneBackButton.png")
        CheckFileAndCopy(AppFolder & "html\common\iPhoneButton.png", ExportPath & "common\iPhoneButton.png")
        CheckFileAndCopy(AppFolder & "html\common\iPhoneGoButton.png", ExportPath & "common\iPhoneGoButton.png")
        CheckFileAndCopy(AppFolder & "html\common\iPhoneToolbar.png", ExportPath & "common\iPhoneToolbar.png")
        CheckFileAndCopy(AppFolder & "html\common\pinstripes.png", ExportPath & "common\pinstripes.png")

        ' V3 images
        CheckFileAndCopy(AppFolder & "html\images\S.png", ExportPath & "common\S.png")
        CheckFileAndCopy(AppFolder & "html\images\E.png", ExportPath & "common\E.png")
        CheckFileAndCopy(AppFolder & "html\images\M.png", ExportPath & "common\M.png")
        CheckFileAndCopy(AppFolder & "html\images\G0.png", ExportPath & "common\G0.png")
        CheckFileAndCopy(AppFolder & "html\images\G1.png", ExportPath & "common\G1.png")
        CheckFileAndCopy(AppFolder & "html\images\G2.png", ExportPath & "common\G2.png")
        CheckFileAndCopy(AppFolder & "html\images\G3.png", ExportPath & "common\G3.png")
        CheckFileAndCopy(AppFolder & "html\images\G4.png", ExportPath & "common\G4.png")
        CheckFileAndCopy(AppFolder & "html\images\G5.png", ExportPath & "common\G5.png")
        CheckFileAndCopy(AppFolder & "html\images\G6.png", ExportPath & "common\G6.png")
        CheckFileAndCopy(AppFolder & "html\images\G7.png", ExportPath & "common\G7.png")
        CheckFileAndCopy(AppFolder & "html\images\G8.png", ExportPath & "common\G8.png")
        CheckFileAndCopy(AppFolder & "html\images\G9.png", ExportPath & "common\G9.png")
        CheckFileAndCopy(AppFolder & "html\images\R0.png", ExportPath & "common\R0.png")
        CheckFileAndCopy(AppFolder & "html\images\R1.png", ExportPath & "common\R1.png")
        CheckFileAndCopy(AppFolder & "html\images\R2.png", ExportPath & "common\R2.png")
        CheckFileAndCopy(AppFolder & "html\images\R3.png", ExportPath & "common\R3.png")
        CheckFileAndCopy(AppFolder & "html\images\R4.png", ExportPath & "common\R4.png")
        CheckFileAndCopy(AppFolder & "html\images\R5.png", ExportPath & "common\R5.png")
        CheckFileAndCopy(AppFolder & "html\images\R6.png", ExportPath & "common\R6.png")
        CheckFileAndCopy(AppFolder & "html\images\R7.png", ExportPath & "common\R7.png")
        CheckFileAndCopy(AppFolder & "html\images\R8.png", ExportPath & "common\R8.png")
        CheckFileAndCopy(AppFolder & "html\images\R9.png", ExportPath & "common\R9.png")
        CheckFileAndCopy(AppFolder & "html\images\L0.png", ExportPath & "common\L0.png")
        CheckFileAndCopy(AppFolder & "html\images\L1.png", ExportPath & "common\L1.png")
        CheckFileAndCopy(AppFolder & "html\images\L2.png", ExportPath & "common\L2.png")
        CheckFileAndCopy(AppFolder & "html\images\L3.png", ExportPath & "common\L3.png")
        CheckFileAndCopy(AppFolder & "html\images\L4.png", ExportPath & "common\L4.png")
        CheckFileAndCopy(AppFolder & "html\images\L5.png", ExportPath & "common\L5.png")
        CheckFileAndCopy(AppFolder & "html\images\L6.png", ExportPath & "common\L6.png")
        CheckFileAndCopy(AppFolder & "html\images\L7.png", ExportPath & "common\L7.png")
        CheckFileAndCopy(AppFolder & "html\images\L8.png", ExportPath & "common\L8.png")
        CheckFileAndCopy(AppFolder & "html\images\L9.png", ExportPath & "common\L9.png")
        CheckFileAndCopy(AppFolder & "html\images\B0.png", ExportPath & "common\B0.png")
        CheckFileAndCopy(AppFolder & "html\images\B1.png", ExportPath & "common\B1.png")
        CheckFileAndCopy(AppFolder & "html\images\B2.png", ExportPath & "common\B2.png")
        CheckFileAndCopy(AppFolder & "html\images\B3.png", ExportPath & "common\B3.png")
        CheckFileAndCopy(AppFolder & "html\images\B4.png", ExportPath & "common\B4.png")
        CheckFileAndCopy(AppFolder & "html\images\B5.png", ExportPath & "common\B5.png")
        CheckFileAndCopy(AppFolder & "html\images\B6.png", ExportPath & "common\B6.png")
        CheckFileAndCopy(AppFolder & "html\images\B7.png", ExportPath & "common\B7.png")
        CheckFileAndCopy(AppFolder & "html\images\B8.png", ExportPath & "common\B8.png")
        CheckFileAndCopy(AppFolder & "html\images\B9.png", ExportPath & "common\B9.png")
        CheckFileAndCopy(AppFolder & "html\images\B.png", ExportPath & "common\B.png")

        ' -------------------------- GENERATE SQL STATEMENT FOR FORMATITLE -----------------------------
        ' sqlstatements
        strTitleSQL = ""
        ' Builds a switch() that yields the first non-empty title in priority order, aliased
        ' RealSort and selected as the first column so that ORDER BY 1 sorts on it. With custom
        ' and original titles both on, the order is CustomTitle, OriginalSortTitle, OriginalTitle,
        ' SortTitle, Title.
        If chkUseCustomTitle.Checked Then strTitleSQL = "CustomTitle<>'', CustomTitle, "

        If opUseOriginalTitle.Checked Then
            strSortCollectionID = " switch(" & strTitleSQL & "OriginalSortTitle<>'', OriginalSortTitle, OriginalTitle <> '', OriginalTitle, SortTitle <> '', SortTitle, Title <> '', Title) AS [RealSort] "
        Else
            strSortCollectionID = " switch(" & strTitleSQL & "SortTitle<>'', SortTitle, Title<>'', Title) AS [RealSort] "
        End If

        ' get number of profiles
        If opUseMediaType.Checked Then
            ' The progress maximum becomes the number of profiles in the checked collection types;
            ' both branches count the same set.
            dbColTypes = mDB.OpenRecordSet("SELECT COUNT(*) AS [Count] FROM Profiles WHERE " & strCollectionTypeList)
        Else
            dbColTypes = mDB.OpenRecordSet("SELECT COUNT(*) AS [Count] FROM Profiles WHERE " & strCollectionTypeList)
        End If

        If dbColTypes.Rows.Count <> 0 Then mDB.RaiseEventMaxValueSet(CInt(dbColTypes.Rows(0).Item("Count")))

        mDB.RaiseEventInfo("Collecting Profile Data...")
        Call mDB.GetProfiles().InitAllProfiles()

        ' -------------------------------- PROFILE PAGES -----------------------------------------
        mDB.RaiseEventInfo(GetString("Exporting Profiles..."))

        ' RESET ALL LISTS!
        strCollectionListing = ""
        ' These strings each gain one piece per group in the loop below and are substituted into
        ' the page templates afterwards.
        strCommonJS = ""
        strStartContent = ""
        strIndex1Vars = ""
        strIndex1Javascript = ""
        strIndex2HTML = ""
        strStartJS = ""
        strStartHTML = ""
        strIPhoneHTML = ""
        strBoxSetChildsHTML = ""

        Dim XMLFilePath As String = IO.Path.Combine(ExportPath, "Checks.xml")
        ' With incremental update off, or no earlier Checks.xml, the document starts empty.
        ' CheckExportProfile then reports every profile as changed, so all pages are regenerated.
        ' Either way the document is saved at the end.
        If IO.File.Exists(XMLFilePath) And checkIncrementalUpdate.Checked Then
            mXMLIDs.Load(XMLFilePath)
        Else
            mXMLIDs.LoadXml("<Checks />")
        End If

        Dim strCommonName As String
        Dim lColTypeName As List(Of String) = New List(Of String)

        ' generate lColTypeName
        If opUseCollectionType.Checked Then

            ' lColTypeName fixes both which groups are exported and their tab order. It holds
            ' either the checked collection types in list order (as arranged with btUp/btDown), or
            ' the distinct media types of non-child profiles, sorted by Medium.
            strIPhoneHTML = "<a id='homeButton' class='button' href='#coltypes'>" & GetString("Collection Type") & "</a>" & vbNewLine
            strIPhoneHTML = strIPhoneHTML & "<ul id='coltypes' title='Collection Type' selected='true'>" & vbNewLine
            For Each strColType As String In listCollectionTypes.CheckedItems
                lColTypeName.Add(GetRevString(strColType))

                strIPhoneHTML = strIPhoneHTML & "<li><a href='#" & EncodeHtml(Replace(GetRevString(strColType), " ", "")) & "'>" & EncodeHtml(strColType) & "</a></li>" & vbNewLine
            Next
            strIPhoneHTML = strIPhoneHTML & "</ul>" & vbNewLine

        ElseIf opUseMediaType.Checked Then
            dbEpisodes = mDB.OpenRecordSet("SELECT DISTINCT Medium FROM Profiles WHERE " & strCollectionTypeList & " AND ProfileID NOT IN (SELECT ChildID FROM BoxSet b, Profiles p WHERE b.ChildID = p.ProfileID) ORDER BY Medium")

            strIPhoneHTML = "<a id='homeButton' class='button' href='#coltypes'>" & GetString("Media Type") & "</a>" & vbNewLine
            strIPhoneHTML = strIPhoneHTML & "<ul id='coltypes' title='Media Type' selected='true'>"
            For Each dbDRow As DataRow In dbEpisodes.Rows
                strCommonName = dbDRow("Medium").ToString
                lColTypeName.Add(strCommonName)

                strIPhoneHTML = strIPhoneHTML & "<li><a href='#" & EncodeHtml(Replace(strCommonName, " ", "")) & "'>" & EncodeHtml(strCommonName) & "</a></li>" & vbNewLine
            Next

            strIPhoneHTML = strIPhoneHTML & "</ul>" & vbNewLine

        End If

        intCollTypeIndex = 0

        Dim dbListProfiles As clsCCVProfiles
        Dim strChildID As String
        Dim strCollectionNumber As String
        Dim strExtension As String
        Dim strFileSaveCommonName As String

        ' An empty group name is exported under the label "Unsorted" with the identifier
        ' "unsorted".
        For Each strCommonName In lColTypeName
            strFileSaveCommonName = RemoveInvalidCharsInJavaName(LCase(strCommonName))

            If strCommonName = "" Then
                strFileSaveCommonName = "unsorted"
                strCommonName = "Unsorted"
            End If

            ' For each group, the generated JavaScript declares a SortableTable over the
            ' "<name>list" table with column types CaseInsensitiveString, Number and
            ' CaseInsensitiveString, hooks colourTables to its sort, and adds a tab entry whose
            ' changetab index is intCollTypeIndex.
            strCommonJS = strCommonJS & strFileSaveCommonName & " = new SortableTable(document.getElementById('" & strFileSaveCommonName & "list'),['CaseInsensitiveString','Number','CaseInsensitiveString']);" & vbNewLine
            strCommonJS = strCommonJS & strFileSaveCommonName & ".onsort = colourTables;" & vbNewLine
            ' This snippet, destined for 0.js, sorts each table in the parent window twice on
            ' column 0 when its second image points at Images/blank.png, and otherwise twice on
            ' column 1.
            strStartContent = strStartContent & "        if (window.parent.document.getElementById('" & strFileSaveCommonName & "list').getElementsByTagName('img')[1].getAttribute('src').indexOf('Images/blank.png') > -1) {" & vbNewLine & _
                "          window.parent." & strFileSaveCommonName & ".sort(0);" & vbNewLine & _
                "          window.parent." & strFileSaveCommonName & ".sort(0);" & vbNewLine & _
                "        }" & vbNewLine & _
                "        else {" & vbNewLine & _
                "          window.parent." & strFileSaveCommonName & ".sort(1);" & vbNewLine & _
                "          window.parent." & strFileSaveCommonName & ".sort(1);" & vbNewLine & _
                "        }" & vbNewLine

            strIndex1Vars = strIndex1Vars & "var " & strFileSaveCommonName & ";" & vbNewLine
            strIndex1Javascript = strIndex1Javascript & "      " & strFileSaveCommonName & " = new SortableTable(document.getElementById('" & strFileSaveCommonName & "list'), ['CaseInsensitiveString', 'Number', 'CaseInsensitiveString']);" & vbNewLine

            strStartJS = strStartJS & "<li onclick='changetab(" & CStr(intCollTypeIndex) & ")'>" & EncodeHtml(GetString(strCommonName)) & "</li>"
            strStartHTML = strStartHTML & strFileSaveCommonName & ".sort(0,null,'CaseInsensitiveString');" & vbNewLine


            'Collection Listing
            strCollectionListing = strCollectionListing & "<table id='" & strFileSaveCommonName & "list' style='display: none;'>" & vbNewLine
            ' Each group's table starts hidden. The extra hidden cell written per row carries the
            ' lower-cased sort title.
            strCollectionListing = strCollectionListing & "<thead>" & vbNewLine
            strCollectionListing = strCollectionListing & "<tr><th>" & GetString("Title") & "</th><th><abbr title='" & GetString("Collection Number") & "' style='border: none;'>Coll&nbsp;#</abbr></th></tr></thead>" & vbNewLine
            strCollectionListing = strCollectionListing & "<tbody>" & vbNewLine

            'iPhone
            strIPhoneHTML = strIPhoneHTML & "<ul id='" & EncodeHtml(Replace(strCommonName, " ", "")) & "' title='" & EncodeHtml(strCommonName) & "'>" & vbNewLine

            strWhereClause2 = ""

            ' update strOrderSQL 
            If strCommonName = "Unsorted" Then strCommonName = ""
            ' "Unsorted" is turned back into "" for the SQL. The added "OR ... Is NULL" picks up
            ' profiles whose type is null as well as those with an empty type.
            If opSortByTitle.Checked Then
                strOrderSQL = "1"
            Else
                ' Collection-number order left-pads ColNo to 10 characters so text order matches
                ' numeric order. For example, 42 becomes '0000000042' and a null becomes all
                ' zeros. Ties fall back to column 1, RealSort.
                strOrderSQL = "RIGHT('0000000000'+Iif((ColNo Is Null), '0000000000', ColNo), 10) DESC, 1"
            End If

            ' collection type or media type?
            If opUseCollectionType.Checked Then
                ' GET ALL for that collection Type  
                If strCommonName = "" Then
                    strWhereClause2 = " OR ColType Is NULL "
                End If
                ' Box set children are kept off the top level because CreateHTMLListChilds lists
                ' them under their parent. The media type query also restricts to the checked
                ' collection types, which this query gets through its own ColType condition.
                dbListProfiles = mDB.GetProfilesBySQL("SELECT " & strSortCollectionID & ", * FROM Profiles p WHERE ProfileID NOT IN (SELECT ChildID FROM BoxSet b, Profiles p WHERE b.ChildID = p.ProfileID) AND ColType = '" & ReplaceApos(strCommonName) & "'" & strWhereClause2 & " ORDER BY " & strOrderSQL)

            Else
                If strCommonName = "" Then
                    strWhereClause2 = " OR Medium Is NULL "
                End If
                dbListProfiles = mDB.GetProfilesBySQL("SELECT " & strSortCollectionID & ", * FROM Profiles p WHERE ProfileID NOT IN (SELECT ChildID FROM BoxSet b, Profiles p WHERE b.ChildID = p.ProfileID) AND Medium = '" & ReplaceApos(strCommonName) & "'" & strWhereClause2 & " AND " & strCollectionTypeList & " ORDER BY " & strOrderSQL)

            End If

            Dim profile As clsCCVProfile

            ' A failure inside a group is caught once for the whole group. The message is shown
            ' and the rest of that group is skipped, but its table and list are still closed and
            ' the next group proceeds.
            Try
                For Each profile In dbListProfiles
                    ' Profiles outside the filter get no page, no row and no progress tick. This
                    ' is why the progress bar is forced to its maximum after the loop when a
                    ' filter is active.
                    If YesFilter Then
                        If Not FilterID.Contains(profile.ProfileID) Then
                            Continue For
                        End If
                    End If
                    strChildID = Replace(profile.ProfileID, "Key_", "")

                    ' Unchanged profiles only tick progress. Their page from a previous run stays
                    ' on disk and is still listed below.
                    If Not CheckExportProfile(profile) Then
                        mDB.RaiseEventItemProcessed("")
                    Else
                        CreateHTMLProfile(profile, enCoverSource, False)
                    End If
                    strTitle = EncodeHtml(mTools.GetTitle(profile, opUseOriginalTitle.Checked, CBool(chkUseCustomTitle.Checked), CBool(chkAppendEdition.Checked)))

                    If chkOmitCollectionNumber.Checked = False Then
                        strCollectionNumber = EncodeHtml(profile.CollectionNumber)
                    Else
                        strCollectionNumber = ""
                    End If
                    strExtension = ".html"

                    ' The row links to .xml when no .html page exists, matching CreateHTMLProfile
                    ' writing .xml for XSL-based skins.
                    If Not System.IO.File.Exists(System.IO.Path.Combine(ExportPath, "Profiles\" & strChildID & strExtension)) Then
                        strExtension = ".xml"
                    End If

                    'Wenn die Folge mehrere Boxen enthält, dann muss erst mal noch die Liste der Boxenteilnehmer generiert werden und einem Untermenü erfasst werden.
                    If profile.BoxsetChilds.Count = 0 Then
                        strCollectionListing = strCollectionListing & "<tr><td><a href='./Profiles/" & strChildID & strExtension & "' target='profiles' onclick='return jslink(this);'>" & strTitle & "</a></td><td>" & strCollectionNumber & "</td><td class='hide'>" & EncodeHtml(LCase("" & GetSortTitle(profile, opUseOriginalTitle.Checked, chkUseCustomTitle.Checked))) & "</td></tr>" & vbNewLine

                        'iPhone
                        strIPhoneHTML = strIPhoneHTML & "<li><a href='./Profiles/" & strChildID & strExtension & "'>" & strTitle & "</a></li>" & vbNewLine

                    Else
                        ' Erstellen der Unterliste!
                        strCollectionListing = strCollectionListing & "<tr><td class='boxset'><a href='./Profiles/" & strChildID & strExtension & "' target='profiles' onclick='return jslink(this);'>" & strTitle & "</a>" & vbNewLine
                        ' Box sets get a nested list built recursively. strCollectionListing,
                        ' strIPhoneHTML and strBoxSetChildsHTML are passed ByRef and extended in
                        ' place.
                        Call CreateHTMLListChilds(strCollectionListing, profile, strSortCollectionID, enCoverSource, strOrderSQL, strIPhoneHTML, strBoxSetChildsHTML, strTitle)

                        strCollectionListing = strCollectionListing & "</td><td>" & strCollectionNumber & "</td><td class='hide'>" & EncodeHtml(LCase("" & GetSortTitle(profile, opUseOriginalTitle.Checked, chkUseCustomTitle.Checked))) & "</td></tr>" & vbNewLine

                    End If
                Next
            Catch ex As Exception
                MsgBox(GetString("There has been a problem generating the HTML file for profile") & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "CreateOfflineHTML")
            End Try

            strCollectionListing = strCollectionListing & "</tbody>" & vbNewLine & "</table>"
            strIPhoneHTML = strIPhoneHTML & "</ul>" & vbNewLine
            intCollTypeIndex += 1
        Next
        ' Index of the last group, or -1 when there were none.
        strIndex2HTML = CStr(intCollTypeIndex - 1)
        If YesFilter AndAlso frmProgress.ProgressValue <> frmProgress.ProgressMaxValue Then
            frmProgress.ProgressValue = frmProgress.ProgressMaxValue
            frmProgress.LabelText = CStr(frmProgress.ProgressValue) & "/" & CStr(frmProgress.ProgressMaxValue)
            frmProgress.Refresh()
        End If

        mDB.RaiseEventInfo(GetString("Generate list"))
        ' ---------------------------------- GENERATE LIST.HTML INCL COLLECTION TYPE MENU -------------------------------------
        If CheckFileExists(AppFolder & "html\list.html") Then
            ' Each template from AppFolder's html folder is filled by plain placeholder
            ' replacement and written only if that template exists. list.html receives the tables,
            ' the tab menu and the initial sort calls.
            strCollectionListing = Replace(IO.File.ReadAllText(AppFolder & "html\list.html"), "%CollectionListing%", strCollectionListing)
            strCollectionListing = Replace(strCollectionListing, "%CollectionTypeMenu%", strStartJS)
            strCollectionListing = Replace(strCollectionListing, "%CollectionTypeSorting%", strStartHTML)
            IO.File.WriteAllText(ExportPath & "list.html", strCollectionListing, Encoding.UTF8)
        End If

        'COMMON/0.js
        If CheckFileExists(AppFolder & "html\common\0.js") Then
            strStartContent = Replace(IO.File.ReadAllText(AppFolder & "html\common\0.js"), "%CollectionTypes%", strStartContent)
            strStartContent = Replace(strStartContent, "%CollectionTypeNumer%", CStr(lColTypeName.Count))
            IO.File.WriteAllText(ExportPath & "common\0.js", strStartContent)
        End If

        'COMMON/1.js
        IO.File.WriteAllText(ExportPath & "common\1.js", strCommonJS)

        'INDEX.HTML & STOP.HTML (Nur die 2 ersten Collection Types)
        If CheckFileExists(AppFolder & "html\index2.html") Then
            strIndex1HTML = IO.File.ReadAllText(AppFolder & "html\index2.html")
            strIndex1HTML = Replace(strIndex1HTML, "%CollectionTypeVariables%", strIndex1Vars)
            strIndex1HTML = Replace(strIndex1HTML, "%CollectionTypeTable%", strIndex1Javascript)
            ' The last index written into index2.html is capped at 2. For example, 5 groups give
            ' index 4, which becomes 2; no groups leave -1.
            If CDbl(strIndex2HTML) > 2 Then strIndex2HTML = CStr(2)
            strIndex1HTML = Replace(strIndex1HTML, "%LastCollectionTypeIndex%", strIndex2HTML)
            IO.File.WriteAllText(ExportPath & "index2.html", strIndex1HTML, Encoding.UTF8)
        End If

        'START.HTML
        If CheckFileExists(AppFolder & "html\start.html") Then
            strLine = IO.File.ReadAllText(AppFolder & "html\start.html")
            ' start.html receives the current local time formatted yyyy-MM-dd HH:mm.
            strLine = Replace(strLine, "%LastUpdateString%", GetString("Last Update") & ": " & Format(Now, "yyyy-MM-dd HH:mm"))
            IO.File.WriteAllText(ExportPath & "start.html", strLine, Encoding.UTF8)
        End If

        'iPhone
        If CheckFileExists(AppFolder & "html\iPhone.html") Then
            strLine = IO.File.ReadAllText(AppFolder & "html\iPhone.html")
            ' All box set submenus are appended after the group lists.
            strLine = Replace(strLine, "%iPhoneListing%", strIPhoneHTML & vbNewLine & strBoxSetChildsHTML)
            IO.File.WriteAllText(ExportPath & "iphone.html", strLine, Encoding.UTF8)
        End If

        ' ---------- END -------------
        mDB.RaiseEventInfo(GetString("Finished!"))
        mDB.RaiseEventSetProgress(100)
        ' The handlers are detached before Checks.xml is saved. The progress form is not closed
        ' here.
        RemoveProgressHandlers(frmProgress)

        mXMLIDs.Save(IO.Path.Combine(ExportPath, "Checks.xml"))
    End Sub

    ''' <summary>
    ''' Decides whether a profile needs regenerating and records the result in mXMLIDs. The
    ''' reference time is the later of LastEdited and ProfileTimestamp, stored as yyyy-MM-dd
    ''' HH:mm:ss. A profile without a Check node gets one and returns True. Otherwise the stored
    ''' text is parsed and compared: an equal time returns False, and a different one updates the
    ''' node and returns True.
    ''' </summary>
    Private Function CheckExportProfile(ByRef CCVProfile As clsCCVProfile) As Boolean
        Dim newDate As Date = CCVProfile.LastEdited
        If CCVProfile.ProfileTimestamp > newDate Then newDate = CCVProfile.ProfileTimestamp
        ' The profile ID is placed inside a single-quoted XPath literal.
        Dim NewNode As XmlNode = mXMLIDs.DocumentElement.SelectSingleNode("Check[@ID='" & CCVProfile.ProfileID & "']")
        Dim lastDate As Date
        If NewNode Is Nothing Then
            NewNode = AppendNode(mXMLIDs, mXMLIDs.DocumentElement, "Check", newDate.ToString("yyyy-MM-dd HH:mm:ss"))
            SetAttribute(mXMLIDs, NewNode, "ID", CCVProfile.ProfileID)
            Return True
        Else

            lastDate = Convert.ToDateTime(NewNode.InnerText)
            If newDate = lastDate Then
                Return False
            Else
                NewNode.InnerText = newDate.ToString("yyyy-MM-dd HH:mm:ss")
                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' CCVProfile is typed Object and used late-bound, so one routine serves profiles and episodes.
    ''' Profiles use ProfileID and MediaType; episodes use EpisodeID. Output goes below
    ''' mSkinHandler.ExportPath in Profiles\ or Episodes\.
    ''' </summary>
    Private Sub CreateHTMLProfile(ByRef CCVProfile As Object, ByVal CopyCovers As enHTMLCover, ByVal IsEpisode As Boolean)
        Dim strEpisodeID As String
        Dim strSource As String
        Dim strUrl As String
        Dim strFileExt As String

        Dim strSkinTemplate As String

        ' find skin template
        If Not IsEpisode Then
            strEpisodeID = Replace(CCVProfile.ProfileID, "Key_", "")
            ' A media-type template wins over the default one. Episodes use CCVEpisodes while
            ' chkGenerateEpisodes is checked, otherwise the default template.
            If mSkinTemplates.ContainsKey(CCVProfile.MediaType) Then
                strSkinTemplate = mSkinTemplates.Item(CCVProfile.MediaType)
            Else
                strSkinTemplate = mSkinTemplates.Item("CCVProfiles")
            End If
        Else
            strEpisodeID = Replace(CCVProfile.EpisodeID, "Key_", "")
            If chkGenerateEpisodes.Checked Then
                strSkinTemplate = mSkinTemplates.Item("CCVEpisodes")
            Else
                strSkinTemplate = mSkinTemplates.Item("CCVProfiles")
            End If
        End If
        strFileExt = ".html"
        ' A template containing both ' XSL="' and '="XML"' produces an .xml page instead of .html.
        If strSkinTemplate.Contains(" XSL=""") And strSkinTemplate.Contains("=""XML""") Then
            strFileExt = ".xml"
        End If

        Dim strHTML As String = mSkinHandler.CreateSkinHTML(strSkinTemplate, CCVProfile, "", True)
        'Damit die Bilder richtig kopiert werden können oder auch nicht kopiert werden.
        If CopyCovers = enHTMLCover.enCopyLocalCover Then
            ' Cover references to the local cover folder's URL are rewritten. Copying local scans
            ' turns them into ../Covers/. Online mode points them at the online image location,
            ' using the ID's first two characters as a subfolder, so an ID shorter than two
            ' characters makes Substring throw. Linking local scans keeps them unchanged.
            strHTML = Replace(strHTML, PathToURL(mDB.CoverPath), "../Covers/")
        ElseIf CopyCovers = enHTMLCover.enUseMyProfilerCover Then
            strHTML = Replace(strHTML, PathToURL(mDB.CoverPath), "http://www.invelos.com/mpimages/" & strEpisodeID.Substring(0, 2) & "/")
        End If

        If Not IsEpisode Then
            ' Create Episodes??
            If mSkinHandler.CreateEpisodeHTML Then
                ' iterate through episodes!!!
                Dim objEpisode As clsCCVEpisode
                ' Episodes are written before the profile page itself, each through the IsEpisode
                ' branch, which never recurses further.
                For Each objEpisode In CCVProfile.Episodes
                    Call CreateHTMLProfile(objEpisode, CopyCovers, True)
                Next
            End If
            ' Progress ticks once per profile either way; the title is reported only when the file
            ' actually changed.
            If OverwriteFileIfChanged(mSkinHandler.ExportPath & "Profiles\" & strEpisodeID & strFileExt, strHTML) Then
                mDB.RaiseEventItemProcessed(Globals.GetTitle(CCVProfile))
            Else
                mDB.RaiseEventItemProcessed("")
            End If
        Else
            ' write html?
            If mSkinHandler.CreateEpisodeHTML Then
                ' Episode file names drop characters invalid in file names, and only episodes
                ' whose file changed are reported as sub-info.
                If OverwriteFileIfChanged(mSkinHandler.ExportPath & "Episodes\" & Globals.ReplaceInvalidFileCharacters(strEpisodeID, "") & strFileExt, strHTML) Then
                    mDB.RaiseEventSubInfo(GetString("Episode ""{0}""", Globals.GetTitle(CCVProfile)))
                End If
            End If
        End If

        'COVER ONLY, WHEN NECESSARY
        If CopyCovers = enHTMLCover.enCopyLocalCover Or (CopyCovers = enHTMLCover.enUseMyProfilerCover And LCase(strEpisodeID).StartsWith("ccv")) Then
            ' Covers are copied in copy mode, and in online mode only for IDs starting with "ccv"
            ' in any letter case. The f, b and s JPEGs are copied as is, or with thumbnails
            ' through CopyAndResizeImage with size 200 and the incremental flag.
            strSource = IO.Path.Combine(mDB.CoverPath, Globals.ReplaceInvalidFileCharacters(strEpisodeID, ""))
            strUrl = mSkinHandler.ExportPath & "Covers\" & strEpisodeID
            If Not chkUseThumbNail.Checked Then
                CheckFileAndCopy(strSource & "f.jpg", strUrl & "f.jpg")
                CheckFileAndCopy(strSource & "b.jpg", strUrl & "b.jpg")
                CheckFileAndCopy(strSource & "s.jpg", strUrl & "s.jpg")
            Else
                mDB.CopyAndResizeImage(strSource & "f.jpg", strUrl & "f.jpg", 200, checkIncrementalUpdate.Checked)
                mDB.CopyAndResizeImage(strSource & "b.jpg", strUrl & "b.jpg", 200, checkIncrementalUpdate.Checked)
                mDB.CopyAndResizeImage(strSource & "s.jpg", strUrl & "s.jpg", 200, checkIncrementalUpdate.Checked)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes only when the file is missing or its UTF-8 text differs, so unchanged pages keep
    ''' their file timestamps. The return value tells the caller whether anything was written.
    ''' </summary>
    Private Function OverwriteFileIfChanged(ByVal FilePath As String, ByVal NewContent As String) As Boolean
        If IO.File.Exists(FilePath) Then
            If IO.File.ReadAllText(FilePath, Encoding.UTF8) = NewContent Then
                Return False
            End If
        End If
        IO.File.WriteAllText(FilePath, NewContent, Encoding.UTF8)
        Return True
    End Function

    ''' <summary>
    ''' Must mirror the five AddHandler calls in CreateOfflineHTML; a handler left attached keeps
    ''' driving the form after the export.
    ''' </summary>
    Private Sub RemoveProgressHandlers(ByVal Progress As CCViewerUI.frmProgress)
        RemoveHandler mDB.EVT_MAX_VALUE_SET, AddressOf Progress.ProgressSetMaxValue
        RemoveHandler mDB.EVT_ITEM_PROCESSED, AddressOf Progress.ProgressIncrease
        RemoveHandler mDB.EVT_INFO, AddressOf Progress.AddInfo
        RemoveHandler mDB.EVT_SUBINFO, AddressOf Progress.AddSubInfo
        RemoveHandler mDB.EVT_SET_PROGRESS, AddressOf Progress.ProgressPercentage
    End Sub

    ''' <summary>
    ''' Renders a box set's children into ListHtml as a nested &lt;ul&gt;, and builds a separate
    ''' submenu for the phone page. With no children it returns False and changes nothing, which
    ''' callers use to link a child directly instead of to a submenu. The child order comes from
    ''' BoxsetChilds.SortByTitle.
    ''' </summary>
    Private Function CreateHTMLListChilds(ByRef ListHtml As String, ByRef CCVProfile As clsCCVProfile, ByVal OrderBy As String, ByVal CopyCovers As enHTMLCover, ByVal ListSortBy As String, ByRef iPhone As String, ByRef iPhoneBoxsets As String, ByVal ProfileTitle As String) As Boolean
        Dim strCollectionNumber As String
        Dim strBoxSetChildsHTML As String
        Dim strTitle As String
        Dim objChild As clsCCVProfile

        If CCVProfile.BoxsetChilds.Count = 0 Then
            Return False
        End If
        ' Erstellen der Unterliste!

        ListHtml = ListHtml & "<ul>"

        'iPhone
        iPhone = iPhone & "<li><a href='#" & Replace(Replace(CCVProfile.ProfileID, " ", ""), "Key_", "") & "'>" & ProfileTitle & "</a></li>" & vbNewLine

        ' The submenu id is the profile ID with spaces and Key_ removed, matching the '#' link
        ' added to iPhone just above.
        strBoxSetChildsHTML = "<ul id='" & Replace(Replace(CCVProfile.ProfileID, " ", ""), "Key_", "") & "' title='" & ProfileTitle & "'>" & vbNewLine

        CCVProfile.BoxsetChilds.SortByTitle(opUseOriginalTitle.Checked, chkUseCustomTitle.Checked)

        For Each objChild In CCVProfile.BoxsetChilds

            ' Children not in the database are skipped: no page, no row and no progress tick.
            If Not objChild.IsInDatabase Then
                Continue For
            End If

            If CheckExportProfile(objChild) Then
                CreateHTMLProfile(objChild, CopyCovers, False)
            Else
                mDB.RaiseEventItemProcessed("")
            End If
            strTitle = EncodeHtml(mTools.GetTitle(objChild, opUseOriginalTitle.Checked, chkUseCustomTitle.Checked, chkAppendEdition.Checked))

            Dim strChildExt As String = If(IO.File.Exists(mSkinHandler.ExportPath & "Profiles\" & Replace(objChild.ProfileID, "Key_", "") & ".html"), ".html", ".xml")
            ' The child's <li> stays open so that a nested list for its own children lands inside
            ' it before the sort-title and number spans close it.
            ListHtml = ListHtml & "<li>" & "<a href='./Profiles/" & Replace(objChild.ProfileID, "Key_", "") & strChildExt & "' target='profiles' onclick='return jslink(this);'>" & strTitle & "</a>"

            ' rekrusive Suche!!
            If CreateHTMLListChilds(ListHtml, objChild, OrderBy, CopyCovers, ListSortBy, iPhone, iPhoneBoxsets, strTitle) Then
                'iPhone
                strBoxSetChildsHTML = strBoxSetChildsHTML & "<li><a href='#" & Replace(Replace(objChild.ProfileID, " ", ""), "Key_", "") & "'>" & strTitle & "</a></li>" & vbNewLine
            Else
                'iPhone
                strBoxSetChildsHTML = strBoxSetChildsHTML & "<li><a href='./Profiles/" & Replace(Replace(objChild.ProfileID, " ", ""), "Key_", "") & strChildExt & "'>" & strTitle & "</a></li>" & vbNewLine
            End If

            If chkOmitCollectionNumber.Checked = False Then
                strCollectionNumber = EncodeHtml(objChild.CollectionNumber)
            Else
                strCollectionNumber = ""
            End If

            ListHtml = ListHtml & "<span>" & EncodeHtml(LCase(GetSortTitle(objChild))) & "</span><span>" & strCollectionNumber & "</span></li>" & vbNewLine

        Next

        'iPhone
        strBoxSetChildsHTML = strBoxSetChildsHTML & "</ul>" & vbNewLine
        ' Appended only after the loop, so a nested box set's submenu precedes its parent's. For
        ' parent P with child C that has children, C's <ul> reaches iPhoneBoxsets during the loop
        ' and P's only here.
        iPhoneBoxsets = iPhoneBoxsets & strBoxSetChildsHTML
        ListHtml = ListHtml & "</ul>" & vbNewLine

        Return True
    End Function

    ''' <summary>
    ''' Writes back, under the same keys, every setting the Load handler reads.
    ''' </summary>
    Private Sub btSaveSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSaveSettings.Click
        Dim strColType As String
        Dim strSkins As String
        Dim liItem As ListViewItem

        mDB.WriteDbInfo("HTML_ExportPath", textExportPath.Text, "")
        mDB.WriteDbInfo("HTML_SortByTitle", ConvertBooleanToString(opSortByTitle.Checked, False), "")
        mDB.WriteDbInfo("HTML_Skin", comboDefaultSkin.Text, "")
        mDB.WriteDbInfo("HTML_UseCollectionType", ConvertBooleanToString(opUseCollectionType.Checked, False), "")
        ' This flag is stored via CStr of the Boolean ("True"/"False"), and the thumbnail flag via
        ' CStr(CInt(...)), i.e. "-1" or "0". The other flags go through ConvertBooleanToString.
        mDB.WriteDbInfo("HTML_OmitColNo", CStr(chkOmitCollectionNumber.Checked), "")
        If opCopyLocalCoverScans.Checked Then
            mDB.WriteDbInfo("HTML_CoverSource", "1", "")
        ElseIf opUseMyProfilerScans.Checked Then
            mDB.WriteDbInfo("HTML_CoverSource", "2", "")
        Else
            mDB.WriteDbInfo("HTML_CoverSource", "3", "")
        End If
        mDB.WriteDbInfo("HTML_UseThumbnail", CStr(CInt(chkUseThumbNail.Checked)), "")
        mDB.WriteDbInfo("HTML_SkinEpisode", comboEpisodeSkin.Text, "")
        mDB.WriteDbInfo("HTML_GenerateEpisodeHTML", ConvertBooleanToString(chkGenerateEpisodes.Checked, False), "")
        mDB.WriteDbInfo("HTML_UseTitle", ConvertBooleanToString(opUseTitle.Checked, False), "")
        mDB.WriteDbInfo("HTML_UseCustomTitle", ConvertBooleanToString(chkUseCustomTitle.Checked, False), "")
        mDB.WriteDbInfo("HTML_AppendEdition", ConvertBooleanToString(chkAppendEdition.Checked, False), "")
        mDB.WriteDbInfo("HTML_GenerateCrosslinks", ConvertBooleanToString(chkGenerateCrosslinks.Checked, False), "")
        mDB.WriteDbInfo("HTML_IncrementalUpdate", ConvertBooleanToString(checkIncrementalUpdate.Checked, False), "")

        ' write excluded coltypes
        Dim strColTypes As String = ""
        Dim strColTypesOrder As String = ""
        ' Every item goes into the order and only unchecked ones into the exclusions, both as
        ' GetRevString values joined by '|' with outer separators trimmed. For example, Owned
        ' checked and Ordered unchecked give order "Owned|Ordered" and exclusions "Ordered".
        For Each strColType In listCollectionTypes.Items
            If Not listCollectionTypes.CheckedItems.Contains(strColType) Then
                strColTypes = strColTypes & "|" & GetRevString(strColType)
            End If
            strColTypesOrder = strColTypesOrder & "|" & GetRevString(strColType)
        Next
        strColTypes = strColTypes.Trim("|"c)
        strColTypesOrder = strColTypesOrder.Trim("|"c)
        mDB.WriteDbInfo("HTML_ExcludedColTypes", strColTypes, "")
        mDB.WriteDbInfo("HTML_ColTypesOrder", strColTypesOrder, "")

        mDB.WriteDbInfo("HTML_Filter", comboFilter.Text, "")

        ' MEDIATYPES!!!
        strSkins = ""
        ' Only rows with an explicit skin are saved as "Medium=Skin" pairs. Omitted rows come back
        ' as "<use default>" on the next load.
        For Each liItem In listMediaTypes.Items
            If GetRevString(liItem.Text) = "<use default>" Then Continue For
            strSkins = strSkins & "|" & liItem.SubItems(1).Text & "=" & liItem.Text
        Next
        strSkins = strSkins.Trim("|"c)
        mDB.WriteDbInfo("HTML_MediaSkins", strSkins, "")

    End Sub

    ''' <summary>
    ''' Moving a collection type changes the export's tab order and, once saved, HTML_ColTypesOrder.
    ''' </summary>
    Private Sub btUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUp.Click
        MoveListboxItem(listCollectionTypes, True)
    End Sub

    Private Sub btDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDown.Click
        MoveListboxItem(listCollectionTypes, False)

    End Sub
End Class
