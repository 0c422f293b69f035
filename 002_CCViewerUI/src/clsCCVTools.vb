Imports System.ComponentModel
Imports CCViewerDb

Public Class clsCCVTools

    ''' <summary>
    ''' Set only through the write-only CCVDB property. GetString, ShowCastList, ShowCrewList and
    ''' AddCrewGroups check it for Nothing; the other members use it without a check.
    ''' </summary>
    Private mDB As clsCCVDB = Nothing
    ''' <summary>
    ''' Picks how GetTitle appends an edition: 1 gives ": ", 2 gives " - ", 3 wraps it in
    ''' parentheses, and any other value appends nothing.
    ''' </summary>
    Public iEditionFormat As Integer = 1

    Public WriteOnly Property CCVDB() As clsCCVDB
        Set(ByVal value As clsCCVDB)
            mDB = value
        End Set
    End Property


    ''' <summary>
    ''' The first four members are the layouts DisplayAwards builds. Category and Editor group the
    ''' top level by award category; Movie and Person group it by award name.
    ''' </summary>
    Public Enum AwardMode
        Category
        Movie
        Editor
        Person
        ' The editor's, the year drill-down's and the profile/episode trees are laid out as these.
        EditNominees = Editor
        Year = Category
        frmMainEpisode = Movie
    End Enum

    ''' <summary>
    ''' Rebuilds the tree from scratch inside BeginUpdate/EndUpdate. Each award is filed under a
    ''' top-level node (category or award name, by mode), then a Won or Nominated branch, then
    ''' detail nodes. Top-level and branch nodes are looked up by key "A" &amp; name, so awards
    ''' sharing a name merge into one node. Detail nodes are added without keys and are never
    ''' merged.
    ''' </summary>
    Public Sub DisplayAwards(ByVal Awards As clsCCVAwards, ByVal Mode As AwardMode, ByRef treeAwards As TreeView)
        Dim nodeCat As TreeNode
        Dim aaward As clsCCVAward
        Dim sname As String
        Dim nodeWon As TreeNode
        Dim nodeLost As TreeNode
        Dim sval As String
        Dim nodeDiv As TreeNode
        Dim node As TreeNode
        Dim nodet As TreeNode
        Dim ival As Integer

        treeAwards.BeginUpdate()
        treeAwards.Nodes.Clear()
        treeAwards.SelectedNode = Nothing

        For Each aaward In Awards
            sname = aaward.AwardName
            ' Example: an award named "Oscar" in category "Best Actor" goes under "Best Actor" in
            ' Category and Editor modes, and under "Oscar" in Movie and Person modes.
            If Mode = AwardMode.Category Or Mode = AwardMode.Editor Then sname = aaward.Category

            If Not treeAwards.Nodes.ContainsKey("A" & sname) Then
                nodeCat = treeAwards.Nodes.Add("A" & sname, sname)
                nodeCat.NodeFont = New Font(treeAwards.Font.Name, treeAwards.Font.Size, FontStyle.Bold)
                nodeCat.Tag = "Category|" & aaward.AwardName & "|" & aaward.AwardYear & "|" & aaward.Category
            Else
                nodeCat = treeAwards.Nodes("A" & sname)
            End If

            ' Both result branches are created for every top-level node, even when only one is
            ' used. Empty ones are pruned after the loop, except in Editor mode.
            If Not nodeCat.Nodes.ContainsKey("A" & sname & "Won") Then
                nodeWon = nodeCat.Nodes.Add("A" & sname & "Won", GetString("Won") & " ")
                nodeWon.Tag = "Won"
                nodeWon.ForeColor = Color.DarkGreen
                nodeWon.NodeFont = New Font(treeAwards.Font.Name, treeAwards.Font.Size, FontStyle.Bold)
            End If
            If Not nodeCat.Nodes.ContainsKey("A" & sname & "Nom") Then
                nodeLost = nodeCat.Nodes.Add("A" & sname & "Nom", GetString("Nominated"))
                nodeLost.Tag = "Lost"
                nodeLost.ForeColor = Color.DarkRed
                nodeLost.NodeFont = New Font(treeAwards.Font.Name, treeAwards.Font.Size, FontStyle.Bold)
            End If

            ' The branch for this award was ensured just above, so this lookup picks the existing
            ' Won or Nominated node. nodeCat now points one level down.
            If aaward.HasWon Then
                If Not nodeCat.Nodes.ContainsKey("A" & sname & "Won") Then
                    nodeCat = nodeCat.Nodes.Add("A" & sname & "Won", GetString("Won") & " ")
                    nodeCat.Tag = "Won"
                    nodeCat.ForeColor = Color.DarkGreen
                    nodeCat.NodeFont = New Font(treeAwards.Font.Name, treeAwards.Font.Size, FontStyle.Bold)
                Else
                    nodeCat = nodeCat.Nodes("A" & sname & "Won")
                End If
            Else
                If Not nodeCat.Nodes.ContainsKey("A" & sname & "Nom") Then
                    nodeCat = nodeCat.Nodes.Add("A" & sname & "Nom", GetString("Nominated"))
                    nodeCat.Tag = "Lost"
                    nodeCat.ForeColor = Color.DarkRed
                    nodeCat.NodeFont = New Font(treeAwards.Font.Name, treeAwards.Font.Size, FontStyle.Bold)
                Else
                    nodeCat = nodeCat.Nodes("A" & sname & "Nom")
                End If
            End If

            ' In Movie and Person modes the award's category becomes the detail node. Its year is
            ' appended when nonzero, e.g. "Best Actor (1998)".
            If Mode = AwardMode.Movie Or Mode = AwardMode.Person Then
                sname = aaward.Category
                If aaward.AwardYear <> 0 Then sname = sname & " (" & aaward.AwardYear & ")"
                nodeCat = nodeCat.Nodes.Add(sname)
                nodeCat.Tag = "Category|" & aaward.AwardName & "|" & aaward.AwardYear & "|" & aaward.Category
                nodeCat.ForeColor = Color.DarkBlue
            ElseIf Mode = AwardMode.Category Or Mode = AwardMode.Editor Then
                ' Empty titles and the "[no specific film title]" placeholder add no movie node.
                ' Nominees and songs then attach directly to the Won or Nominated branch.
                If Not aaward.MovieTitle = "" And Not aaward.MovieTitle = "[no specific film title]" Then
                    nodeCat = nodeCat.Nodes.Add(aaward.MovieTitle)
                    ' A movie year of 0 is treated as unknown, so the tag falls back to the award
                    ' year.
                    If aaward.MovieYear <> 0 Then
                        sval = aaward.MovieYear.ToString
                    Else
                        sval = aaward.AwardYear.ToString
                    End If
                    nodeCat.Tag = "Movie|" & sval
                    nodeCat.ForeColor = Color.DarkBlue
                End If
            End If

            ' A song or episode name adds one more level, and nominees added below hang under it.
            If Not aaward.EpisodeNameSongTitle = "" Then
                nodeCat = nodeCat.Nodes.Add(aaward.EpisodeNameSongTitle)
                nodeCat.Tag = "Song"
                nodeCat.ForeColor = Color.Green
            End If

            ' Person mode lists the movie instead of the nominees, because the person is already
            ' the subject.
            If Mode = AwardMode.Movie Or Mode = AwardMode.Category Or Mode = AwardMode.Editor Then
                For Each person As String In aaward.Nominees
                    nodeDiv = nodeCat.Nodes.Add(person)
                    nodeDiv.Tag = "Nominee"
                Next
            ElseIf Mode = AwardMode.Person Then
                If Not aaward.MovieTitle = "[no specific film title]" And Not aaward.MovieTitle = "" Then
                    nodeCat = nodeCat.Nodes.Add(aaward.MovieTitle)
                    If aaward.MovieYear <> 0 Then
                        sval = aaward.MovieYear.ToString
                    Else
                        sval = aaward.AwardYear.ToString
                    End If
                    nodeCat.Tag = "Movie|" & sval
                End If
            End If
        Next

        ' Won/Nominated branches with no children are removed in every mode except Editor, where
        ' both branches stay visible. The loop runs from the last index down, so removing a node
        ' does not shift the ones still to be visited.
        If Mode <> AwardMode.Editor Then
            For Each node In treeAwards.Nodes
                For ival = node.Nodes.Count - 1 To 0 Step -1
                    nodet = node.Nodes(ival)
                    If (nodet.Tag = "Lost" Or nodet.Tag = "Won") And nodet.Nodes.Count = 0 Then nodet.Remove()
                Next
            Next
        End If

        treeAwards.ExpandAll()
        ' Scrolls the view back to the first top-level node after ExpandAll. A tree with no nodes
        ' is skipped.
        If treeAwards.Nodes.Count <> 0 Then treeAwards.TopNode = treeAwards.Nodes(0)
        treeAwards.EndUpdate()
    End Sub

    ''' <summary>
    ''' Toggles the order when the same column is clicked again.
    ''' </summary>
    Public Sub ListViewColumnSort(ByRef lView As ListView, Column As Integer, DefaultSortOrder As SortOrder)
        ListViewColumnSort(lView, Column, DefaultSortOrder, False)
    End Sub


    ''' <summary>
    ''' Needs lView.ListViewItemSorter to already hold a ListViewColumnSorter; ShowEpisodes installs
    ''' one before calling. Clicking the current column flips the order. A new column, or
    ''' ForceSortOrder, applies DefaultSortOrder instead. Example: column 0 ascending, column 0
    ''' clicked again gives descending, and column 2 clicked gives DefaultSortOrder.
    ''' </summary>
    Public Sub ListViewColumnSort(ByRef lView As ListView, Column As Integer, DefaultSortOrder As SortOrder, ForceSortOrder As Boolean)
        Dim sorter As ListViewColumnSorter

        sorter = lView.ListViewItemSorter

        If Column = sorter.SortColumn And Not ForceSortOrder Then
            If sorter.Order = SortOrder.Ascending Then
                sorter.Order = SortOrder.Descending
            Else
                sorter.Order = SortOrder.Ascending
            End If
        Else
            sorter.SortColumn = Column
            sorter.Order = DefaultSortOrder
        End If
        lView.Sort()
    End Sub

    ''' <summary>
    ''' Stripes rows Azure and Window alternately. Only rows whose back color is still one of those
    ''' two are recoloured, so dividers coloured LightGreen keep their colour.
    ''' </summary>
    Public Sub ColorList(ByRef lView As ListView)
        Dim grp As ListViewGroup

        ' With groups shown, Index follows insertion order rather than the on-screen order. A
        ' counter running over the groups in order is used instead. It counts every row,
        ' recoloured or not, so three rows in a row get Azure, Window, Azure.
        If lView.ShowGroups Then
            Dim SubItem = 0
            For Each grp In lView.Groups
                For Each litem As ListViewItem In grp.Items
                    If litem.BackColor = Color.FromName("Window") Or litem.BackColor = Color.Azure Then
                        If SubItem Mod 2 = 0 Then
                            litem.BackColor = Color.Azure
                        Else
                            litem.BackColor = Color.FromName("Window")
                        End If
                    End If
                    SubItem += 1
                Next
            Next
        Else
            For Each litem As ListViewItem In lView.Items
                If litem.BackColor = Color.FromName("Window") Or litem.BackColor = Color.Azure Then
                    If litem.Index Mod 2 = 0 Then
                        litem.BackColor = Color.Azure
                    Else
                        litem.BackColor = Color.FromName("Window")
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Saves Address to FilePath and returns True, or shows a message and returns False on any
    ''' exception. The WebClient is disposed in every case. The progress message goes through mDB,
    ''' so a database must be assigned.
    ''' </summary>
    Public Function DownloadFile(Address As String, FilePath As String) As Boolean
        Dim objClient As System.Net.WebClient

        objClient = New System.Net.WebClient()
        Try
            mDB.RaiseEventInfo(mDB.GetString("Downloading file {0}...", System.IO.Path.GetFileName(FilePath)))
            objClient.DownloadFile(Address, FilePath)
        Catch ex As Exception
            MessageBox.Show(GetString("Error downloading from {0}", Address) & vbCrLf + ex.Message)
            Return False
        Finally
            objClient.Dispose()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Returns the downloaded text. On failure it shows a message and returns "", which the update
    ''' routines treat as the error signal.
    ''' </summary>
    Public Function DownloadFile(Address As String) As String
        Dim objClient As System.Net.WebClient
        Dim sContent As String

        objClient = New System.Net.WebClient()
        sContent = ""
        Try
            sContent = objClient.DownloadString(Address)
        Catch ex As Exception
            MessageBox.Show(GetString("Error downloading from {0}", Address) & vbCrLf + ex.Message)
            Return ""
        Finally
            objClient.Dispose()
        End Try
        Return sContent
    End Function

    ''' <summary>
    ''' Returns Nothing when the dialog is cancelled, so callers can tell a cancel from an accepted
    ''' empty entry.
    ''' </summary>
    Public Function InputText(Message As String, Title As String, DefaultValue As String, ByRef OwnerForm As Form) As String
        Dim dlg As New frmInputCombo(ComboBoxStyle.DropDown)

        dlg.Text = Title
        dlg.LabelText = Message
        If DefaultValue <> "" Then dlg.InputText = DefaultValue

        If dlg.ShowDialog(OwnerForm) = Windows.Forms.DialogResult.OK Then Return dlg.InputText

        Return Nothing
    End Function


    ''' <summary>
    ''' A non-empty DefaultValue takes precedence. Without one, the first value is preselected when
    ''' the list has any entries.
    ''' </summary>
    Public Function InputCombo(Message As String, ComboStyle As ComboBoxStyle, Values As List(Of String), Title As String, ByRef OwnerForm As Form, Optional DefaultValue As String = "") As String
        Dim dlg As New frmInputCombo(ComboStyle)

        dlg.Text = Title
        dlg.LabelText = Message
        dlg.AddItems(Values)
        If DefaultValue <> "" Then
            dlg.InputText = DefaultValue
        ElseIf Values.Count > 0 Then
            dlg.SelectedIndex = 0
        End If

        If dlg.ShowDialog(OwnerForm) = Windows.Forms.DialogResult.OK Then Return dlg.InputText

        Return Nothing
    End Function

    ''' <summary>
    ''' Same as the list overload, but entries come from the DataTable through AddBySQL, and the
    ''' first row is preselected when there is no default.
    ''' </summary>
    Public Function InputCombo(Message As String, ComboStyle As ComboBoxStyle, DataTable As DataTable, Title As String, ByRef OwnerForm As Form, Optional DefaultValue As String = "") As String
        Dim dlg As New frmInputCombo(ComboStyle)

        dlg.Text = Title
        dlg.LabelText = Message
        dlg.AddBySQL(DataTable)
        If DefaultValue <> "" Then
            dlg.InputText = DefaultValue
        ElseIf DataTable.Rows.Count > 0 Then
            dlg.SelectedIndex = 0
        End If

        If dlg.ShowDialog(OwnerForm) = Windows.Forms.DialogResult.OK Then Return dlg.InputText

        Return Nothing
    End Function

    ''' <summary>
    ''' With no database assigned, the text is returned untranslated.
    ''' </summary>
    Public Function GetString(str As String) As String
        If mDB Is Nothing Then Return str

        Return mDB.GetString(str)
    End Function

    ''' <summary>
    ''' With no database assigned, the arguments are still formatted into the untranslated text.
    ''' </summary>
    Public Function GetString(str As String, ParamArray args0() As Object) As String
        If mDB Is Nothing Then Return String.Format(str, args0)

        Return mDB.GetString(str, args0)
    End Function

    ''' <summary>
    ''' Rebuilds the cast list. Credits whose Role starts with "[Div" are treated as dividers:
    ''' "[DivGroup]" starts an indented block, "[DivEnd]" closes it, "[DivEpisode]" and other
    ''' markers become highlighted header rows. Real credits fill the role column with flags added,
    ''' and a dubbing artist gets an extra gray row below its credit.
    ''' </summary>
    Public Sub ShowCastList(ByRef lView As ListView, ByRef CCVCast As clsCCVCredits, LastNameFirst As Boolean)
        Dim imglist As ImageList
        Dim lv1 As ListViewItem
        Dim icnt As Integer
        Dim sRole As String
        Dim scastcationDiv As String
        Dim nitem As ListViewItem.ListViewSubItem
        Dim Lastname As String
        Dim Firstname As String
        Dim Middlename As String
        Dim ccredit As clsCCVCredit


        If mDB Is Nothing Then Exit Sub

        lView.BeginUpdate()
        lView.Items.Clear()

        imglist = New ImageList()
        imglist.Images.Add("icon_person", My.Resources.icon_person)
        lView.SmallImageList = imglist

        icnt = 0
        scastcationDiv = ""
        lv1 = Nothing
        For Each ccredit In CCVCast
            ' Concatenating with "" turns a Nothing role into an empty string before the
            ' comparisons below.
            sRole = "" & ccredit.Role
            ' "[DivEnd]" creates no row of its own, so lv1 still points at the previous row.
            If sRole <> "[DivEnd]" Then
                lv1 = lView.Items.Add("" & Space(icnt) & ccredit.FullName)
                lv1.Tag = ccredit
            End If
            If sRole.StartsWith("[Div") Then
                If sRole <> "[DivEnd]" Then
                    If sRole = "[DivGroup]" Then
                        lv1.ForeColor = Color.DarkRed
                        lv1.Text = lv1.Text.Trim
                        ' Rows after a group header are indented by two leading spaces until
                        ' "[DivEnd]" resets the count to 0.
                        icnt = 2
                    Else
                        lv1.BackColor = Color.LightGreen
                    End If
                    lv1.Font = New Font(lv1.Font, FontStyle.Bold)
                    If sRole = "[DivEpisode]" Then
                        ' Inserts a blank spacer row before each episode header, except at the
                        ' top. The spacer takes the header's index, so the header moves down one
                        ' place.
                        If lv1.Index > 0 Then lView.Items.Insert(lv1.Index, "")
                    End If
                    ' Remembered so that a credit whose role repeats the current header text shows
                    ' an empty role.
                    scastcationDiv = lv1.Text
                Else
                    icnt = 0
                    scastcationDiv = ""
                End If
            Else
                If LastNameFirst Then
                    Lastname = ccredit.LastName
                    Middlename = ccredit.MiddleName
                    Firstname = ccredit.FirstName
                    ' Builds "Last, First Middle". Example: Smith / John / Paul gives "Smith, John
                    ' Paul", and Smith with no first or middle name stays "Smith". The comma is
                    ' added when either first or middle name exists.
                    If Not Middlename = "" Or Not Firstname = "" Then Lastname = Lastname & ", "
                    Lastname = Lastname & Firstname
                    If Not Firstname = "" Then Lastname = Lastname & " "
                    Lastname = Lastname & Middlename
                    lv1.Text = Space(icnt) & Lastname
                End If
                If scastcationDiv = sRole Then sRole = ""
                If ccredit.IsVoice Then sRole = sRole & " " & GetString("(voice)")
                If ccredit.IsUncredited Then sRole = sRole & " " & GetString("(uncredited)")
                If ccredit.IsCreditOnly Then sRole = sRole & " " & GetString("(credit only)")
                If ccredit.IsPuppeteer Then sRole = sRole & " " & GetString("(Puppeteer)")
                nitem = lv1.SubItems.Add(sRole)

                If Not mDB Is Nothing Then
                    ' The person icon appears only when a headshot file exists on disk for this
                    ' credit.
                    If IO.File.Exists(ccredit.GetHeadshotFilePath()) Then lv1.ImageKey = "icon_person"
                End If
            End If
            If ccredit.IsRegular Then lv1.ForeColor = Color.Blue
            ' The dubbing row's Tag holds the artist's name string rather than a credit. Code
            ' reading Tag must allow for both types.
            If Not ccredit.DubbingArtist = "" Then
                lv1 = lView.Items.Add("")
                lv1.UseItemStyleForSubItems = False
                lv1.Tag = ccredit.DubbingArtist
                nitem = lv1.SubItems.Add("(" & ccredit.DubbingArtist & ")")
                nitem.ForeColor = Color.Gray
            End If
        Next

        ColorList(lView)
        lView.EndUpdate()
    End Sub

    ''' <summary>
    ''' Adds one group per CrewMapping value, keyed DividerName &amp; value with a translated
    ''' header, skipping keys already present. It then adds a "Default" group with an empty header.
    ''' An empty DividerName gives the base set; an episode name gives that episode's own set.
    ''' </summary>
    Private Sub AddCrewGroups(ByRef lView As ListView, DividerName As String)
        Dim item As ListViewGroup
        Dim bAdd As Boolean

        If mDB Is Nothing Then Exit Sub
        For Each val As String In mDB.CrewMapping.Values
            bAdd = True
            For Each item In lView.Groups
                If item.Name = DividerName & val Then
                    bAdd = False
                    Exit For
                End If
            Next
            If bAdd Then lView.Groups.Add(New ListViewGroup(DividerName & val, GetString(val)))
        Next
        lView.Groups.Add(New ListViewGroup(DividerName & "Default", ""))
    End Sub

    ''' <summary>
    ''' Rebuilds the crew list in list-view groups. Each crew role is mapped through mDB.CrewMapping
    ''' to a group. Every "[DivEpisode]" credit starts a fresh set of groups prefixed with its name,
    ''' so each episode's crew is grouped separately. Roles missing from the mapping fall into the
    ''' current "Default" group.
    ''' </summary>
    Public Sub ShowCrewList(ByRef lView As ListView, ByRef CCVCrew As clsCCVCredits, LastNameFirst As Boolean)
        Dim imglist As ImageList
        Dim lv1 As ListViewItem
        Dim screwDiv As String
        Dim nitem As ListViewItem.ListViewSubItem
        Dim sname As String
        Dim sRole As String
        Dim screwGroup As String
        Dim nextcred As clsCCVCredit
        Dim icnt As Integer
        Dim Firstname As String
        Dim Middlename As String
        Dim ccredit As clsCCVCredit


        If mDB Is Nothing Then Exit Sub

        lView.BeginUpdate()
        lView.Items.Clear()
        lView.Groups.Clear()

        imglist = New ImageList()
        imglist.Images.Add("icon_person", My.Resources.icon_person)
        lView.SmallImageList = imglist

        AddCrewGroups(lView, "")

        screwDiv = ""
        screwGroup = ""
        For Each ccredit In CCVCrew
            sRole = "" & ccredit.Role
            If sRole = "[DivEpisode]" Then
                screwGroup = ""
                lv1 = lView.Items.Add(ccredit.FullName)
                lv1.Tag = ccredit
                ' The episode header goes into the previous episode's Default group, looked up
                ' before screwDiv is updated. Its own group set is created right after.
                lv1.Group = lView.Groups(screwDiv & "Default")
                screwDiv = ccredit.FullName
                AddCrewGroups(lView, screwDiv)
                lv1.BackColor = Color.LightGreen
                lv1.Font = New Font(lv1.Font, FontStyle.Bold)
            ElseIf sRole = "[DivGroup]" Then
                lv1 = lView.Items.Add(ccredit.FullName)
                lv1.Tag = ccredit
                lv1.ForeColor = Color.BlueViolet
                screwGroup = screwDiv & "Default"
                lv1.Group = lView.Groups(screwGroup)
                ' A group header takes the group of the credit that follows it, found through
                ' IndexOf and the next entry's role. Example: "[DivGroup]" followed by a
                ' "Director" credit mapped to "Direction" places the header in screwDiv &
                ' "Direction". When the next role is unmapped, or the header is last, it stays in
                ' Default.
                icnt = CCVCrew.IndexOf(ccredit) + 1
                If CCVCrew.Count > icnt Then
                    nextcred = CCVCrew.Item(icnt)
                    sname = nextcred.Role
                    If mDB.CrewMapping.ContainsKey(sname) Then
                        screwGroup = screwDiv & mDB.CrewMapping(sname)
                        lv1.Group = lView.Groups(screwGroup)
                    End If
                End If
            ElseIf sRole = "[DivEnd]" Then
                screwGroup = ""
            Else
                If LastNameFirst Then
                    sname = ccredit.LastName
                    Middlename = ccredit.MiddleName
                    Firstname = ccredit.FirstName
                    If Not Middlename = "" Or Not Firstname = "" Then sname = sname & ", "
                    sname = sname & Firstname
                    If Not Firstname = "" Then sname = sname & " "
                    sname = sname & Middlename
                Else
                    sname = ccredit.FullName
                End If

                lv1 = lView.Items.Add(sname)
                sname = screwDiv & "Default"
                If mDB.CrewMapping.ContainsKey(sRole) Then
                    sname = screwDiv & mDB.CrewMapping(sRole)
                    lv1.Group = lView.Groups(sname)
                Else
                    lv1.Group = lView.Groups(sname)
                End If
                ' Credits are indented while they land in the same group as the last group header.
                ' The first credit placed in a different group clears screwGroup, which ends the
                ' indentation.
                If Not sname = screwGroup Then screwGroup = ""
                If Not screwGroup = "" Then lv1.IndentCount = 1
                lv1.Tag = ccredit
                ' The role text is translated for display. The mapping lookup above uses the
                ' untranslated role.
                sRole = GetString(sRole)
                If ccredit.IsUncredited Then sRole = sRole & " " & GetString("(uncredited)")
                If ccredit.IsCreditOnly Then sRole = sRole & " " & GetString("(credit only)")
                nitem = lv1.SubItems.Add(sRole)

                If Not mDB Is Nothing Then
                    If IO.File.Exists(ccredit.GetHeadshotFilePath()) Then lv1.ImageKey = "icon_person"
                End If
                If ccredit.IsRegular Then lv1.ForeColor = Color.Blue
            End If
        Next

        ColorList(lView)
        lView.EndUpdate()
    End Sub

    ''' <summary>
    ''' The title is chosen in this order: custom title when allowed, then original title when
    ''' allowed, then the main title. The edition is appended per iEditionFormat, e.g. "Alien" with
    ''' edition "Director's Cut" and format 3 gives "Alien (Director's Cut)".
    ''' </summary>
    Public Function GetTitle(ByRef CCVProfile As clsCCVProfile, UseOriginalTitle As Boolean, UseCustomTitle As Boolean, UseEdition As Boolean) As String
        Dim stitle As String

        stitle = ""
        If UseCustomTitle Then stitle = CCVProfile.CustomTitle
        If stitle = "" And UseOriginalTitle Then stitle = CCVProfile.OriginalTitle
        If stitle = "" Then stitle = CCVProfile.Title
        If UseEdition And Not CCVProfile.Edition = "" Then
            Select Case iEditionFormat
                Case 1
                    stitle = stitle & ": " & CCVProfile.Edition
                Case 2
                    stitle = stitle & " - " & CCVProfile.Edition
                Case 3
                    stitle = stitle & " (" & CCVProfile.Edition & ")"
                Case Else

            End Select

        End If
        ' Reached with an empty result only when every title chosen above was empty and no edition
        ' was appended. The original title is then used regardless of the flags.
        If stitle = "" Then stitle = CCVProfile.OriginalTitle
        Return stitle
    End Function

    ''' <summary>
    ''' Uses the preferred title and falls back to the other one when it is empty.
    ''' </summary>
    Public Function GetTitle(ByRef CCVEpisode As clsCCVEpisode, UseOriginalTitle As Boolean) As String
        Dim stitle As String

        stitle = ""
        If UseOriginalTitle Then
            stitle = CCVEpisode.OriginalTitle
            If stitle = "" Then stitle = CCVEpisode.Title
        Else
            stitle = CCVEpisode.Title
            If stitle = "" Then stitle = CCVEpisode.OriginalTitle
        End If
        Return stitle
    End Function

    ''' <summary>
    ''' Uses the original title only when asked for and non-empty, otherwise the main title. An
    ''' empty main title falls back to the original title.
    ''' </summary>
    Public Function GetTitle(ByRef CCVTVShow As clsCCVTVShow, UseOriginalTitle As Boolean) As String
        Dim stitle As String

        stitle = ""
        If UseOriginalTitle Then
            stitle = CCVTVShow.OriginalTitle
            If stitle <> "" Then Return stitle
        End If

        stitle = CCVTVShow.Title
        If stitle = "" Then Return CCVTVShow.OriginalTitle
        Return stitle
    End Function

    ''' <summary>
    ''' Fallback order: original sort title, then original title (both only when UseOriginalTitle is
    ''' set), then the sort title, then GetTitle.
    ''' </summary>
    Public Function GetSortTitle(ByRef CCVTVShow As clsCCVTVShow, UseOriginalTitle As Boolean) As String
        Dim stitle As String

        stitle = ""
        If UseOriginalTitle Then
            stitle = CCVTVShow.OriginalSortTitle
            If stitle <> "" Then Return stitle

            stitle = CCVTVShow.OriginalTitle
            If stitle <> "" Then Return stitle
        End If

        stitle = CCVTVShow.SortTitle
        If stitle <> "" Then Return stitle

        Return GetTitle(CCVTVShow, UseOriginalTitle)
    End Function

    ''' <summary>
    ''' Rebuilds the episode list with one group per season, named after the season text with
    ''' "Season" translated. Episodes are then sorted ascending on the number column and striped.
    ''' </summary>
    Public Sub ShowEpisodes(ByRef listEpisodes As ListView, ByRef CCVEpisodes As clsCCVEpisodes, UseOriginalTitle As Boolean, ShowAirdate As Boolean)
        Dim season As String
        Dim group As ListViewGroup
        Dim grp As ListViewGroup
        Dim item As ListViewItem

        listEpisodes.BeginUpdate()
        listEpisodes.Items.Clear()
        listEpisodes.Groups.Clear()
        listEpisodes.ShowGroups = True

        For Each cepisode As clsCCVEpisode In CCVEpisodes
            group = Nothing
            season = cepisode.Season.Replace("Season", GetString("Season"))
            ' Groups are matched by name with a linear scan, so episodes of one season share one
            ' group even when they are not adjacent.
            For Each grp In listEpisodes.Groups
                If grp.Name = season Then
                    group = grp
                    Exit For
                End If
            Next
            If group Is Nothing Then group = listEpisodes.Groups.Add(season, season)

            ' Padding to two digits keeps a text sort in numeric order, so "02" sorts before "10".
            item = listEpisodes.Items.Add(cepisode.EpisodeNumber.ToString.PadLeft(2, "0"c))
            item.SubItems.Add(GetTitle(cepisode, UseOriginalTitle))
            If ShowAirdate Then
                Dim strAirdate As String = ""
                ' An air date equal to 30 December 1899 is treated as unset and shown blank.
                If Not cepisode.AirDate = New Date(1899, 12, 30) Then strAirdate = cepisode.AirDate.ToShortDateString()
                item.SubItems.Add(strAirdate)
            End If
            item.Group = group
            item.Tag = cepisode
        Next

        ' A sorter is installed when missing, because ListViewColumnSort requires one. Forcing the
        ' order means each rebuild starts ascending on episode number.
        If listEpisodes.ListViewItemSorter Is Nothing Then listEpisodes.ListViewItemSorter = New ListViewColumnSorter()
        ListViewColumnSort(listEpisodes, 0, SortOrder.Ascending, True)

        ColorList(listEpisodes)

        Call listEpisodes.EndUpdate()

    End Sub

    ''' <summary>
    ''' Shows a modal editor for an episode's cast or crew, bound directly to the episode's list. OK
    ''' saves the list under the episode ID with True as the last argument. Cancel sets the list to
    ''' Nothing, dropping the in-memory edits.
    ''' </summary>
    Public Sub EditCredits(ByRef CCVEpisode As clsCCVEpisode, IsCast As Boolean)
        Dim ctlcast As ctlEditCredits
        Dim cform As frmEditEmpty

        cform = New frmEditEmpty
        mDB.TranslateForm(cform, False)
        ctlcast = New ctlEditCredits(mDB)
        ctlcast.Parent = cform.Controls("panel")
        ctlcast.Dock = DockStyle.Fill

        ctlcast.SetSeriesID(CCVEpisode.SeriesID)

        ' Translation runs again now that the credits control is a child of the form.
        mDB.TranslateForm(cform, False)

        If IsCast Then
            ctlcast.SetCast(mDB)
            ctlcast.gridSource.DataSource = CCVEpisode.Cast
            ctlcast.gridCredits.DataSource = ctlcast.gridSource
        Else
            ctlcast.SetCrewTypes(mDB)
            ctlcast.gridSource.DataSource = CCVEpisode.Crew
            ctlcast.gridCredits.DataSource = ctlcast.gridSource
        End If
        ctlcast.Focus()
        If cform.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If IsCast Then
                mDB.SaveToDB(CCVEpisode.Cast, CCVEpisode.EpisodeID, True)
            Else
                mDB.SaveToDB(CCVEpisode.Crew, CCVEpisode.EpisodeID, True)
            End If
        Else
            If IsCast Then
                CCVEpisode.Cast = Nothing
            Else
                CCVEpisode.Crew = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the episode version, saved under the profile ID with False as the last
    ''' argument. On OK the profile's MD5 is cleared and LastEdited is set to now before saving.
    ''' </summary>
    Public Sub EditCredits(ByRef CCVProfile As clsCCVProfile, IsCast As Boolean)
        Dim ctlcast As ctlEditCredits
        Dim cform As frmEditEmpty

        cform = New frmEditEmpty
        mDB.TranslateForm(cform, False)
        ctlcast = New ctlEditCredits(mDB)
        ctlcast.Parent = cform.Controls("panel")
        ctlcast.Dock = DockStyle.Fill

        mDB.TranslateForm(cform, False)

        If IsCast Then
            ctlcast.SetCast(mDB)
            ctlcast.gridSource.DataSource = CCVProfile.Cast
            ctlcast.gridCredits.DataSource = ctlcast.gridSource
        Else
            ctlcast.SetCrewTypes(mDB)
            ctlcast.gridSource.DataSource = CCVProfile.Crew
            ctlcast.gridCredits.DataSource = ctlcast.gridSource
        End If
        ctlcast.Focus()
        If cform.ShowDialog() = Windows.Forms.DialogResult.OK Then
            CCVProfile.MD5 = ""
            CCVProfile.LastEdited = Now
            If IsCast Then
                mDB.SaveToDB(CCVProfile.Cast, CCVProfile.ProfileID, False)
            Else
                mDB.SaveToDB(CCVProfile.Crew, CCVProfile.ProfileID, False)
            End If
        Else
            If IsCast Then
                CCVProfile.Cast = Nothing
            Else
                CCVProfile.Crew = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fetches the remote TV list, in which lines are "LastUpdate:n" or "file|name|stamp". The
    ''' entries are shown for selection, and each chosen file is downloaded to the temp folder,
    ''' imported and deleted. Entries whose stamp is not newer than the stored LastTVUpdate start
    ''' unchecked; e.g. with 120 stored, a 118 entry is unchecked and a 125 entry stays checked.
    ''' Integer.Parse throws on a non-numeric stamp.
    ''' </summary>
    Public Sub UpdateTVShows()
        Dim src As String
        Dim dlg As frmSelection
        Dim li As ListViewItem
        Dim lastupdate As Integer
        Dim newLastUpdate As Integer
        Dim line As String()
        Dim val As String()
        Dim media As String
        Dim frmprg As frmProgress
        Dim tmpFile As String
        Dim target As String
        Const strSrcFolder As String = "http://www.castcrew-data.example/dvdprofiler/CastCrew/"

        'Source Folder
        src = DownloadFile(strSrcFolder & "_List.txt")

        If src = "" Then Return 'Error

        src = src.Replace(vbCrLf, vbLf)
        line = src.Split(vbLf)
        lastupdate = Integer.Parse(mDB.ReadDbInfo("LastTVUpdate", "0"))
        newLastUpdate = 0

        dlg = New frmSelection
        dlg.Text = GetString("Update TV Data")
        For Each s As String In line
            If s.StartsWith("LastUpdate:") Then
                newLastUpdate = Integer.Parse(s.Replace("LastUpdate:", ""))
            Else
                val = Split(s, "|")
                ' Only lines with exactly three fields become entries. Blank lines split into one
                ' field and are skipped.
                If UBound(val) = 2 Then
                    li = dlg.AddItem(val(1), val(0))
                    If Integer.Parse(val(2)) <= lastupdate Then li.Checked = False
                End If
            End If
        Next

        ' Cancelling keeps the old stamp. Confirming with nothing selected still records the new
        ' stamp.
        If dlg.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

        If dlg.ListIDs.Count = 0 Then
            mDB.WriteDbInfo("LastTVUpdate", newLastUpdate.ToString, "")
            Exit Sub
        End If

        frmprg = New frmProgress()

        ' Info events from the database are routed to the progress window during the imports and
        ' detached afterwards.
        AddHandler mDB.EVT_INFO, AddressOf frmprg.AddInfo
        AddHandler mDB.EVT_SUBINFO, AddressOf frmprg.AddSubInfo
        frmprg.Text = GetString("Update TV Series...")
        frmprg.ProgressSetMaxValue(dlg.ListIDs.Count)
        frmprg.Show()
        frmprg.Refresh()

        For Each item As String In dlg.ListIDs
            ' IDs starting with "http" are full addresses; any other ID is resolved against the
            ' source folder.
            If item.StartsWith("http") Then
                media = item
            Else
                media = strSrcFolder & item
            End If
            target = IO.Path.GetFileName(item)
            tmpFile = Globals.TempFolder & target
            ' A failed download skips the import but still advances the progress bar. The new
            ' stamp is saved at the end whatever failed.
            If DownloadFile(media, tmpFile) Then
                mDB.ImportTVData(tmpFile)
                IO.File.Delete(tmpFile)
            End If
            frmprg.ProgressIncrease()
        Next

        mDB.RaiseEventInfo(GetString("Finished"))

        RemoveHandler mDB.EVT_INFO, AddressOf frmprg.AddInfo
        RemoveHandler mDB.EVT_SUBINFO, AddressOf frmprg.AddSubInfo

        mDB.WriteDbInfo("LastTVUpdate", newLastUpdate.ToString, "")
    End Sub

    Public Sub DownloadCCVData(DataType As String)
        DownloadCCVData(DataType, "")
    End Sub

    ''' <summary>
    ''' Same flow as UpdateTVShows for one DataType, reading lines "file|type|name|stamp" and
    ''' keeping only the matching type. When VersionString is given, a "Program" line offering a
    ''' newer version prompts a download into the My Documents subfolder. Each chosen file is then
    ''' imported or copied according to DataType. The stored stamp key is "Last" &amp; DataType
    ''' &amp; "Update".
    ''' </summary>
    Public Sub DownloadCCVData(DataType As String, VersionString As String)
        Dim src As String
        Dim dlg As frmSelection
        Dim li As ListViewItem
        Dim lastupdate As Integer
        Dim newLastUpdate As Integer
        Dim line As String()
        Dim val As String()
        Dim media As String
        Dim frmprg As frmProgress
        Dim tmpFile As String
        Dim target As String
        Dim doupdate As MsgBoxResult
        Dim filepath As String
        Const strSrcFolder As String = "http://www.castcrew-data.example/dvdprofiler/Data/"

        'Source Folder
        src = DownloadFile(strSrcFolder & "_List.txt")

        If src = "" Then Return 'Error

        src = src.Replace(vbCrLf, vbLf)
        line = src.Split(vbLf)
        lastupdate = Integer.Parse(mDB.ReadDbInfo("Last" & DataType & "Update", "0"))
        newLastUpdate = 0

        dlg = New frmSelection
        mDB.TranslateForm(dlg, False)
        dlg.Text = GetString("Update " & DataType)
        For Each s As String In line
            If s = "" Then Continue For
            If s.StartsWith("LastUpdate:") Then
                newLastUpdate = Integer.Parse(s.Replace("LastUpdate:", ""))
            Else
                val = s.Split("|")
                ' Lines with fewer than four fields are skipped; extra fields are ignored.
                If UBound(val) < 3 Then Continue For
                If val(1) = DataType Then
                    li = dlg.AddItem(val(2), val(0))
                    If Integer.Parse(val(3)) <= lastupdate Then li.Checked = False
                ElseIf val(1) = "Program" And VersionString <> "" Then
                    ' The "Version " prefix is stripped before comparing, e.g. "Version 3.1.0" is
                    ' compared as "3.1.0".
                    If IsNewerVersion(VersionString, val(2).Replace("Version ", "")) Then
                        doupdate = MsgBox(GetString("There is a new program version available ({0}).", val(2).Replace("Version ", "")) & vbCrLf & GetString("Download now?"), MsgBoxStyle.YesNo, GetString("Progam Update available"))
                        If doupdate = MsgBoxResult.Yes Then
                            filepath = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\CCViewer3\"
                            media = strSrcFolder
                            ' A full address in the first field is used as-is instead of being
                            ' prefixed with the source folder.
                            If val(0).StartsWith("http") Then media = ""
                            If DownloadFile(media & val(0), filepath & IO.Path.GetFileName(val(0))) Then
                                MsgBox(GetString("{0} has been downloaded to {1}", val(0), filepath))
                            End If
                        End If
                    End If
                End If
            End If
        Next

        If dlg.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

        If dlg.ListIDs.Count = 0 Then
            mDB.WriteDbInfo("Last" & DataType & "Update", newLastUpdate.ToString, "")
            Exit Sub
        End If

        frmprg = New frmProgress()
        AddHandler mDB.EVT_INFO, AddressOf frmprg.AddInfo
        AddHandler mDB.EVT_SUBINFO, AddressOf frmprg.AddSubInfo
        frmprg.Text = GetString("Update " & DataType & "...")
        frmprg.Show()
        frmprg.Refresh()
        frmprg.ProgressSetMaxValue(dlg.ListIDs.Count)
        filepath = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\CCViewer3\"

        For Each item As String In dlg.ListIDs
            If item.StartsWith("http") Then
                media = item
            Else
                media = strSrcFolder & item
            End If
            target = IO.Path.GetFileName(item)
            tmpFile = Globals.TempFolder & target
            If DownloadFile(media, tmpFile) Then
                ' A DataType with no case here is still downloaded and then deleted without being
                ' used.
                Select Case DataType
                    Case "Award"
                        mDB.ImportAward(tmpFile)
                    Case "SQL Queries"
                        mDB.ImportSQLQueries(tmpFile)
                    Case "Alias"
                        mDB.ImportAliases(tmpFile)
                    Case "Language"
                        mDB.ImportTranslation(tmpFile)
                    Case "Tool"
                        ' Copies overwrite existing files. Chart and Script files go to their own
                        ' subfolders, which must already exist.
                        IO.File.Copy(tmpFile, filepath & target, True)
                        MsgBox(GetString("{0} has been downloaded to {1}", target, filepath))
                    Case "Skin"
                        IO.File.Copy(tmpFile, filepath & target, True)
                        MsgBox(GetString("{0} has been downloaded to {1}", target, filepath) & vbCrLf & GetString("Unzip skin in folder {0}", filepath & "Skins"))
                    Case "Chart"
                        IO.File.Copy(tmpFile, filepath & "Charts\" & target, True)
                    Case "Script"
                        IO.File.Copy(tmpFile, filepath & "Scripts\" & target, True)
                    Case "ExchangeRates"
                        mDB.ImportExchangeRates(tmpFile)
                End Select
                IO.File.Delete(tmpFile)
            End If
            frmprg.ProgressIncrease()
        Next

        mDB.RaiseEventInfo(GetString("Finished"))

        RemoveHandler mDB.EVT_INFO, AddressOf frmprg.AddInfo
        RemoveHandler mDB.EVT_SUBINFO, AddressOf frmprg.AddSubInfo

        mDB.WriteDbInfo("Last" & DataType & "Update", newLastUpdate.ToString, "")
    End Sub

    ''' <summary>
    ''' Writes the credits as indented ISO-8859-1 XML under a CastInformation or CrewInformation
    ''' root, with the title first. The extended section is written before the base section. The
    ''' Extended call is told whether the Control key is held at that moment.
    ''' </summary>
    Public Sub CopyCreditsToClipboard(CCVCredits As clsCCVCredits, Title As String)
        Dim msXML As New IO.MemoryStream
        Dim sr As IO.StreamReader
        Dim src As String
        Dim xtw As Xml.XmlTextWriter

        xtw = New Xml.XmlTextWriter(msXML, System.Text.Encoding.GetEncoding("ISO-8859-1"))
        xtw.Formatting = Xml.Formatting.Indented
        xtw.WriteStartDocument()

        If CCVCredits.IsCast Then
            xtw.WriteStartElement("CastInformation")
        Else
            xtw.WriteStartElement("CrewInformation")
        End If
        xtw.WriteElementString("Title", Title)
        CCVCredits.WriteXML(xtw, clsCCVDB.CCVExportType.Extended, (Control.ModifierKeys.HasFlag(Keys.Control)))
        CCVCredits.WriteXML(xtw, clsCCVDB.CCVExportType.Base, False)

        xtw.WriteEndElement()
        xtw.WriteEndDocument()
        ' Flushing before rewinding makes sure every written byte is in the stream before it is
        ' read back.
        xtw.Flush()
        msXML.Position = 0

        sr = New IO.StreamReader(msXML, System.Text.Encoding.GetEncoding("ISO-8859-1"))
        src = sr.ReadToEnd()

        xtw.Close()
        sr.Close()

        ' A clipboard failure is reported to the user instead of being thrown.
        Try
            Clipboard.SetText(src)
        Catch ex As Exception
            MsgBox(GetString("Error accessing clipboard!"), MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Creates the temp folder that the downloads write into; CreateDirectory does nothing when it
    ''' already exists.
    ''' </summary>
    Public Sub New()
        System.IO.Directory.CreateDirectory(Globals.TempFolder)
    End Sub

    ''' <summary>
    ''' Compares as System.Version when both strings parse, otherwise as plain strings. For example,
    ''' 3.2.1 against 3.10.0 is newer as a version, but as strings "3.2.1" sorts after "3.10.0".
    ''' </summary>
    Private Function IsNewerVersion(Current As String, Offered As String) As Boolean
        Dim vCur As Version = Nothing
        Dim vNew As Version = Nothing
        If Version.TryParse(Current, vCur) AndAlso Version.TryParse(Offered, vNew) Then Return vCur < vNew
        Return Current < Offered
    End Function

End Class
