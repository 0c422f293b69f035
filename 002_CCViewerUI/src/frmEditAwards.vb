' Edits the entries of one award for one year as a tree, with categories at the root, a "Won" and
' a "Nominated" node under each, and movie, song and person nodes below those. Each node's Tag
' string marks its kind ("Category", "Won", "Lost", "Movie|year", "Song", "Nominee"), and
' UpdateButtons, the drag handlers and Save all branch on it. Picking an award loads its years,
' and picking a year redraws the tree through the tools object. Edits clear mSaved, and IsSaved is
' asked before switching award or year, closing, exporting or mailing. mAutoChange and
' mnumMovieYearChangedByUser keep handlers from reacting to values set in code.
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports CCViewerDb
Imports System.Drawing
Imports System.IO

Public Class frmEditAwards
    ''' <summary>
    ''' False while the tree holds edits not yet written. Adding, removing, renaming, dragging and
    ''' changing a movie year clear it. Save, loading an award or year, and deleting straight from
    ''' the database set it again.
    ''' </summary>
    Private mSaved As Boolean = True
    ''' <summary>
    ''' Bound to the same database object in the constructor. It supplies the input dialogs and
    ''' draws the tree.
    ''' </summary>
    Private mCCVTools As New clsCCVTools
    Private mDB As clsCCVDB
    ''' <summary>
    ''' Award and year the tree currently shows. Save writes under them, and the combo handlers put
    ''' them back when a switch is cancelled.
    ''' </summary>
    Private CurrentYear As String = ""
    Private CurrentAward As String = ""
    ''' <summary>
    ''' Set while code resets a combo's text, so its SelectedIndexChanged handler returns at once
    ''' instead of prompting again.
    ''' </summary>
    Private mAutoChange As Boolean = False
    ''' <summary>
    ''' Cleared while code sets numMovieYear, so numMovieYear_ValueChanged does not rewrite the
    ''' selected node's Tag or mark the tree unsaved.
    ''' </summary>
    Private mnumMovieYearChangedByUser As Boolean = True


    ''' <summary>
    ''' Closing stops only when the user picks Cancel in the save prompt. Yes saves first and No
    ''' closes without writing.
    ''' </summary>
    Private Sub frmEditAwards_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If (Not IsSaved()) Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Each add shortcut checks its button's Enabled state, so keys follow the same rules
    ''' UpdateButtons applies to the buttons. Delete calls RemoveNode directly, and RemoveNode asks
    ''' for confirmation.
    ''' </summary>
    Private Sub frmEditAwards_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode

            Case Keys.F2  'Rename operation
                If (treeAwards.SelectedNode IsNot Nothing) Then
                    ' treeAwards_BeforeLabelEdit refuses this for the Won/Nominated nodes.
                    treeAwards.SelectedNode.BeginEdit()
                End If

            Case Keys.F4 'Add Category
                If (btAddCategory.Enabled) Then AddCategory()

            Case Keys.F5 'Add Movie Title
                If (btAddMovieTitle.Enabled) Then AddMovie()

            Case Keys.F6 'Add Person
                If (btAddPerson.Enabled) Then AddPerson()
            Case Keys.F7 'Add Song Title
                If (btAddSongTitle.Enabled) Then AddSong()

            Case Keys.Delete 'Remove Entry
                RemoveNode()

        End Select
    End Sub

    ''' <summary>
    ''' Selecting the first award fires comboAwards_SelectedIndexChanged. That handler loads the
    ''' award's years and selects the first one, and the year handler then draws the tree.
    ''' </summary>
    Private Sub frmEditAwards_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        mDB.TranslateForm(Me, False)

        Dim AwardsRS As DataTable

        'load list of awards
        Dim SQL As String = "SELECT DISTINCT Award FROM Awards"
        AwardsRS = mDB.OpenRecordSet(SQL)

        For Each Award In AwardsRS.Rows
            comboAwards.Items.Add(Award("Award").ToString)
        Next

        If (comboAwards.Items.Count > 0) Then comboAwards.SelectedIndex = 0

    End Sub
    ''' <summary>
    ''' mDB must be set here because Load and every handler use it. The tools object gets the same
    ''' instance.
    ''' </summary>
    Public Sub New(ByRef CCVDB As clsCCVDB)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        mDB = CCVDB
        mCCVTools.CCVDB = CCVDB
    End Sub

#Region "Core Functions"
    ''' <summary>
    ''' Returns False only when changes are pending and the user picks Cancel. Yes writes through
    ''' Save and returns True. No writes nothing, leaves mSaved as it is and also returns True, so
    ''' the caller goes on and discards the edits.
    ''' </summary>
    Private Function IsSaved() As Boolean
        If (Not mSaved) Then
            Select Case MsgBox(mDB.GetString("Current changes are not saved. Save now?"), MsgBoxStyle.YesNoCancel, mDB.GetString("Save?"))
                Case MsgBoxResult.Cancel
                    IsSaved = False
                    Exit Function
                Case MsgBoxResult.Yes
                    Call Save()
            End Select
        End If
        Return True
    End Function

    ''' <summary>
    ''' Rebuilds award records from the tree, one clsCCVAward per node at the third level (under Won
    ''' or Lost). For example, Category "Best Song" &gt; Won &gt; movie "X" tagged "Movie|1999" &gt;
    ''' song "Y" &gt; persons A and B gives one award with MovieTitle X, MovieYear "1999", song "Y",
    ''' HasWon True and nominees A and B. An empty category or Won node yields no record.
    ''' </summary>
    Private Sub Save()
        ' The flag is set before the walk, whatever SaveToDB does afterwards.
        mSaved = True
        Dim IsWon As Boolean = False
        Dim AwardName As String = CurrentAward
        Dim Category As String
        Dim Year As String = CurrentYear

        Dim Awards As New clsCCVAwards

        For Each rootNode As TreeNode In treeAwards.Nodes
            Category = rootNode.Text

            For Each catNode As TreeNode In rootNode.Nodes
                IsWon = False
                ' The node shown as "Nominated" carries the tag "Lost", so only the tag decides
                ' HasWon, never the translated text.
                If (catNode.Tag = "Won") Then
                    IsWon = True
                End If
                For Each nomNode As TreeNode In catNode.Nodes
                    Dim Award As New clsCCVAward
                    Award.Category = Category
                    Award.AwardName = AwardName
                    Award.AwardYear = Year
                    Award.HasWon = IsWon
                    ' By default the entry's own children become nominees, which covers persons
                    ' placed directly under a movie that has no song.
                    Dim nodes As TreeNodeCollection = nomNode.Nodes
                    If (nomNode.Tag.ToString.StartsWith("Movie")) Then
                        'Set Movie Parameters
                        Award.MovieTitle = nomNode.Text
                        ' Drops the six characters of "Movie|" and keeps the year. A movie added
                        ' here and never given a year has "Movie|0", so the year saved is "0".
                        Award.MovieYear = nomNode.Tag.ToString.Substring(6, nomNode.Tag.ToString.Length - 6)
                        'Check if there is a first node
                        If (nomNode.Nodes.Count > 0) Then
                            'at the moment, this can only be a song.
                            If (nomNode.FirstNode.Tag.ToString = "Song") Then
                                Award.EpisodeNameSongTitle = nomNode.FirstNode.Text
                                ' When the movie's first child is a song, only that song's
                                ' children are read as nominees. Other children of the movie are
                                ' not read.
                                nodes = nomNode.FirstNode.Nodes
                            End If
                        End If
                    ElseIf (nomNode.Tag.ToString = "Nominee") Then
                        Award.AddNominee(nomNode.Text, True)
                        ' A person directly under Won or Nominated is the award's single nominee,
                        ' and its own children are not read.
                        nodes = Nothing
                    End If
                    'final check
                    If (nodes IsNot Nothing) Then
                        For Each childNode As TreeNode In nodes
                            Award.AddNominee(childNode.Text, True)
                        Next
                    End If
                    Awards.AddAward(Award)
                Next
            Next
        Next

        ' Hands every record to the database object together with the award name and year the tree
        ' was loaded for.
        mDB.SaveToDB(Awards, AwardName, Year)

    End Sub

    ''' <summary>
    ''' Records which award and year are shown, then draws the tree in EditNominees mode from the
    ''' records the database finds for them. Any unsaved state is dropped here, so callers must have
    ''' asked IsSaved first.
    ''' </summary>
    Private Sub UpdateAwardsList()
        mSaved = True
        CurrentAward = comboAwards.Text
        CurrentYear = comboYear.Text
        mCCVTools.DisplayAwards(mDB.FindAwardsByYear(comboAwards.Text, comboYear.Text), clsCCVTools.AwardMode.EditNominees, treeAwards)

        'Security reasons
        If (treeAwards.SelectedNode Is Nothing) Then
            ' Nothing selected after the redraw, so no entry action may stay enabled from the
            ' previous tree.
            Call DisableAllButtons()
        Else
            Call UpdateButtons(treeAwards.SelectedNode)
        End If


    End Sub

#End Region

#Region "Menu Buttons"

    Private Sub chkAlwaysOnTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlwaysOnTop.CheckedChanged
        Me.TopMost = chkAlwaysOnTop.Checked
    End Sub

    ''' <summary>
    ''' An existing name is only selected. A new name is added to the list and the tree is emptied
    ''' with entry buttons off, so a year has to be added before categories can be entered.
    ''' </summary>
    Private Sub btAddAward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddAward.Click
        If (Not IsSaved()) Then Exit Sub

        Dim Award As String
        Award = mCCVTools.InputText(mDB.GetString("Enter new name of new award:"), mDB.GetString("Enter Award Name"), "", Me)
        ' Nothing means the dialog was cancelled and an empty string means no input; both abort.
        If (Award Is Nothing) Then Exit Sub
        If (Award = "") Then Exit Sub
        Award = Award.Trim

        ' Items.Contains compares by string equality, so a name that differs only in case counts
        ' as a new award.
        If (comboAwards.Items.Contains(Award)) Then
            comboAwards.Text = Award
            Exit Sub
        End If

        comboAwards.Items.Add(Award)
        comboAwards.Text = Award
        cmnuDash.Visible = True
        cmnuRemoveEntry.Visible = False
        btRemoveEntry.Enabled = False
        btAddCategory.Enabled = False
        btAddMovieTitle.Enabled = False
        cmnuAddMovieTitle.Visible = False
        btAddPerson.Enabled = False
        cmnuAddPerson.Visible = False
        btAddSongTitle.Enabled = False
        cmnuAddSong.Visible = False

        treeAwards.Nodes.Clear()

        treeAwards.Focus()
    End Sub

    ''' <summary>
    ''' Offers the award's existing categories from the database in an editable list, so a new name
    ''' can also be typed. Adding a category does not clear mSaved, since Save writes nothing for a
    ''' category without entries.
    ''' </summary>
    Private Sub AddCategory()

        ' Single quotes are doubled so the award name stays inside the SQL string literal.
        Dim Category As String = mCCVTools.InputCombo(mDB.GetString("Enter category name:"), ComboBoxStyle.DropDown, mDB.OpenRecordSet("SELECT DISTINCT Category FROM Awards WHERE Award = '" + comboAwards.Text.Replace("'", "''") + "' ORDER BY Category"), mDB.GetString("Category Name"), Me, "")
        If (Category Is Nothing) Then Exit Sub
        If (Category = "") Then Exit Sub
        Category = Category.Trim

        ' The root node's key is "A" plus the category name, and duplicate categories are detected
        ' by that key.
        If (Not treeAwards.Nodes.ContainsKey("A" + Category)) Then
            With treeAwards
                .BeginUpdate()

                'new category
                Dim MainNode As TreeNode = .Nodes.Add("A" + Category, Category)
                MainNode.NodeFont = New Font(treeAwards.Font, FontStyle.Bold)
                MainNode.Tag = "Category"
                'won
                Dim wonItem As TreeNode
                wonItem = MainNode.Nodes.Add("A" + Category + "Won", mDB.GetString("Won"))
                wonItem.ForeColor = Color.DarkGreen
                wonItem.NodeFont = New Font(treeAwards.Font, FontStyle.Bold)
                wonItem.Tag = "Won"

                ' Selecting Won right away enables the movie and person buttons, so the first
                ' entry can be added without another click.
                treeAwards.SelectedNode = wonItem
                Call UpdateButtons(wonItem)

                'nominated
                Dim nominatedItem As TreeNode
                nominatedItem = MainNode.Nodes.Add("A" + Category + "Nom", mDB.GetString("Nominated"))
                nominatedItem.ForeColor = Color.DarkRed
                nominatedItem.NodeFont = New Font(treeAwards.Font, FontStyle.Bold)
                ' Tag "Lost" is what Save, UpdateButtons and the drag rules test for; the text is
                ' only the translated label.
                nominatedItem.Tag = "Lost"

                .ExpandAll()
                .EndUpdate()
                wonItem.EnsureVisible()

            End With
        Else
            MsgBox(mDB.GetString("Category already exists!"), MsgBoxStyle.Information)
        End If


    End Sub
    Private Sub btAddCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddCategory.Click
        AddCategory()
    End Sub

    ''' <summary>
    ''' Finds the nearest Won or Lost ancestor of the selection so a movie always sits directly
    ''' under one. For example, with a person under Won selected, the movie goes under that Won
    ''' node. When the walk reaches the root without finding one, nothing is added.
    ''' </summary>
    Private Sub AddMovie()
        Dim MovieTitle As String
        Dim MainNode As TreeNode

        MovieTitle = mCCVTools.InputText(mDB.GetString("Enter movie title:"), mDB.GetString("Movie Title"), "", Me)
        If (MovieTitle Is Nothing) Then Exit Sub
        If (MovieTitle = "") Then Exit Sub
        MovieTitle = MovieTitle.Trim

        MainNode = treeAwards.SelectedNode

        'find correct parent node
        Do Until MainNode.Tag = "Won" Or MainNode.Tag = "Lost"
            MainNode = MainNode.Parent
            If (MainNode Is Nothing) Then Exit Sub
        Loop

        MainNode = MainNode.Nodes.Add(MovieTitle)
        ' Year 0 until the user sets numMovieYear, whose handler rewrites this tag.
        MainNode.Tag = "Movie|0"
        MainNode.ForeColor = Color.DarkBlue
        MainNode.EnsureVisible()
        treeAwards.SelectedNode = MainNode
        Call UpdateButtons(MainNode)
        numMovieYear.Enabled = True
        mSaved = False

    End Sub

    Private Sub btAddMovieTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddMovieTitle.Click
        AddMovie()
        treeAwards.Focus()
    End Sub

    ''' <summary>
    ''' The typed name goes through clsCCVAward.AddNominee and each string it places in Nominees
    ''' becomes its own node. The nodes go directly under the selected node, which may be Won,
    ''' Nominated, a movie or a song.
    ''' </summary>
    Private Sub AddPerson()
        Dim NomineeName As String
        Dim MainNode As TreeNode
        Dim Award As clsCCVAward

        NomineeName = mCCVTools.InputText(mDB.GetString("Enter name of person or group:"), mDB.GetString("Person Name"), "", Me)
        If (NomineeName Is Nothing) Then Exit Sub
        If (NomineeName = "") Then Exit Sub
        NomineeName = NomineeName.Trim

        Award = New clsCCVAward
        Award.AddNominee(NomineeName, True)
        MainNode = treeAwards.SelectedNode
        For Each nominee As String In Award.Nominees
            Dim mNode = MainNode.Nodes.Add(nominee)
            mNode.Tag = "Nominee"
            mNode.EnsureVisible()
        Next

        ' The parent stays selected so several persons can be added in a row.
        treeAwards.SelectedNode = MainNode
        Call UpdateButtons(MainNode)
        mSaved = False
    End Sub

    Private Sub btAddPerson_Click(sender As System.Object, e As System.EventArgs) Handles btAddPerson.Click
        AddPerson()
        treeAwards.Focus()
    End Sub

    ''' <summary>
    ''' Adds a song under the selected node. The button is enabled only for a movie that has no
    ''' children, which is the only place Save reads a song.
    ''' </summary>
    Private Sub AddSong()
        Dim Song As String
        Dim MainNode As TreeNode

        Song = mCCVTools.InputText(mDB.GetString("Enter song/episode title:"), mDB.GetString("Song/Episode Title"), "", Me)
        If (Song Is Nothing) Then Exit Sub
        If (Song = "") Then Exit Sub
        Song = Song.Trim

        'add automatic quotation marks
        If (Not Song.StartsWith("""")) Then Song = """" + Song
        If (Not Song.EndsWith("""")) Then Song += """"

        MainNode = treeAwards.SelectedNode.Nodes.Add(Song)
        MainNode.Tag = "Song"
        MainNode.ForeColor = Color.Green
        MainNode.EnsureVisible()
        ' The song is selected so persons can be added beneath it, where Save reads them as
        ' nominees.
        treeAwards.SelectedNode = MainNode
        Call UpdateButtons(MainNode)
        mSaved = False

    End Sub

    Private Sub btAddSongTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddSongTitle.Click
        AddSong()
        treeAwards.Focus()
    End Sub

    ''' <summary>
    ''' Adds a year to the selected award's list. An existing year is just selected and nothing else
    ''' changes.
    ''' </summary>
    Private Sub btAddYear_Click(sender As System.Object, e As System.EventArgs) Handles btAddYear.Click
        If (Not IsSaved()) Then Exit Sub

        If (comboAwards.Text = "") Then
            MsgBox(mDB.GetString("Select award first!"), MsgBoxStyle.Information, mDB.GetString("Select Award"))
        Else
            Dim Year As String
            Year = mCCVTools.InputText(mDB.GetString("Enter new year:"), mDB.GetString("Enter Year"), "", Me)
            If (Year Is Nothing OrElse Year = "") Then Exit Sub
            If (Not IsNumeric(Year)) Then Exit Sub
            ' The string is converted for a numeric comparison, so any value above 3000 is
            ' rejected.
            If (Year > 3000) Then Exit Sub
            If (comboYear.Items.Contains(Year)) Then
                comboYear.Text = Year
                Exit Sub
            End If
            comboYear.Items.Add(Year)
            comboYear.Text = Year
        End If

        ' The new year has no categories yet, so only adding a category and removing are enabled.
        cmnuRemoveEntry.Visible = True
        btAddCategory.Enabled = True
        btRemoveEntry.Enabled = True
        btAddMovieTitle.Enabled = False
        cmnuAddMovieTitle.Visible = False
        btAddPerson.Enabled = False
        cmnuAddPerson.Visible = False
        btAddSongTitle.Enabled = False
        cmnuAddSong.Visible = False
        cmnuAddFunction.Visible = False
        cmnuDash.Visible = True

        treeAwards.Focus()
    End Sub


    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        ' Goes through frmEditAwards_FormClosing, which asks about unsaved changes.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Deletes every database row of the award at once, without going through Save. Afterwards
    ''' either the first remaining award is selected, which reloads its years and tree, or, with
    ''' none left, the tree and year list are cleared.
    ''' </summary>
    Private Sub btRemoveAward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemoveAward.Click
        Dim ID As Integer

        If (comboAwards.Text = "") Then Exit Sub

        If (MsgBox(mDB.GetString("Do you really want to delete all entries for this award?"), MsgBoxStyle.YesNo, mDB.GetString("Delete Award")) = MsgBoxResult.No) Then Exit Sub
        mDB.ExecuteSQL("DELETE FROM Awards WHERE Award = '" + comboAwards.Text.Replace("'", "''") + "'")
        ' Pending edits of the deleted award are dropped, as in btRemoveYear_Click.
        mSaved = True
        ID = comboAwards.SelectedIndex

        comboAwards.Items.RemoveAt(ID)

        If (comboAwards.Items.Count = 0) Then
            cmnuDash.Visible = True
            cmnuRemoveEntry.Visible = False
            btRemoveEntry.Enabled = False
            btAddCategory.Enabled = False
            btAddMovieTitle.Enabled = False
            cmnuAddMovieTitle.Visible = False
            btAddPerson.Enabled = False
            cmnuAddPerson.Visible = False
            btAddSongTitle.Enabled = False
            cmnuAddSong.Visible = False
            cmnuAddFunction.Visible = False
            treeAwards.Nodes.Clear()
            comboYear.Items.Clear()
        Else
            comboAwards.SelectedIndex = 0
        End If

        treeAwards.Focus()
    End Sub

    Private Sub btRemoveEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemoveEntry.Click
        RemoveNode()
        treeAwards.Focus()
    End Sub

    ''' <summary>
    ''' After confirmation the selected node is removed with its whole subtree. The database changes
    ''' only on the next Save.
    ''' </summary>
    Private Sub RemoveNode()
        If (treeAwards.Nodes.Count = 0) Then Exit Sub

        Dim MainNode As TreeNode
        MainNode = treeAwards.SelectedNode

        If (MainNode Is Nothing) Then Exit Sub

        If (MsgBox(mDB.GetString("Do you really want to remove selected data with all its subentries?"), MsgBoxStyle.YesNo, mDB.GetString("Remove Entry")) = MsgBoxResult.Yes) Then
            treeAwards.Nodes.Remove(MainNode)
            mSaved = False

            ' The tree moves the selection to another node, so the buttons are re-evaluated for
            ' that node.
            If (treeAwards.SelectedNode IsNot Nothing) Then
                Call UpdateButtons(treeAwards.SelectedNode)
            End If

        End If
    End Sub

    Private Sub btRemoveYear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemoveYear.Click
        Dim ID As Integer

        If (comboYear.Text = "") Then Exit Sub

        If (MsgBox(mDB.GetString("Do you really want to delete all entries for this award of this year?"), MsgBoxStyle.YesNo, mDB.GetString("Delete Year")) = MsgBoxResult.No) Then Exit Sub
        ' The year is placed into the SQL unquoted, so it is compared as a number.
        mDB.ExecuteSQL("DELETE FROM Awards WHERE Award = '" + comboAwards.Text.Replace("'", "''") + "' AND Year = " + comboYear.Text)
        ' Pending edits of the deleted year are dropped, so the change of year below does not
        ' offer to save them back.
        mSaved = True
        ID = comboYear.SelectedIndex
        comboYear.Items.RemoveAt(ID)

        If (comboYear.Items.Count = 0) Then
            cmnuDash.Visible = True
            cmnuRemoveEntry.Visible = False
            btRemoveEntry.Enabled = False
            btAddCategory.Enabled = False
            btAddMovieTitle.Enabled = False
            cmnuAddMovieTitle.Visible = False
            btAddPerson.Enabled = False
            cmnuAddPerson.Visible = False
            btAddSongTitle.Enabled = False
            cmnuAddSong.Visible = False
            btAddCategory.Enabled = False
            cmnuAddFunction.Visible = False
            treeAwards.Nodes.Clear()
        Else
            ' Fires comboYear_SelectedIndexChanged, which redraws the tree for the first remaining
            ' year.
            comboYear.SelectedIndex = 0
        End If

        treeAwards.Focus()
    End Sub

    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        ' Writes the tree even when mSaved is already True.
        Call Save()
        treeAwards.Focus()
    End Sub

#End Region

#Region "Edit Entries"

    ''' <summary>
    ''' Stores a person's role in the node text as "Name (Role)". An existing role is split off and
    ''' offered for editing. Cancel leaves the node unchanged, and an empty role leaves only the
    ''' name.
    ''' </summary>
    Private Sub cmnuAddFunction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuAddFunction.Click
        Dim Name As String
        Dim Function_ As String

        Name = treeAwards.SelectedNode.Text
        Function_ = ""

        'Is function already set?
        Dim NameFunction As New Regex("(.*?)\s+\((.*)\)")
        If (NameFunction.IsMatch(Name)) Then
            Dim m As Match = NameFunction.Match(Name)
            Name = m.Groups(1).Value
            Function_ = m.Groups(2).Value
        End If

        Function_ = mCCVTools.InputText(mDB.GetString("Enter the role the person occupied (e.g. Writer/Lyrics/Director)"), mDB.GetString("Enter Function/Role"), Function_, Me)
        If (Function_ Is Nothing) Then Exit Sub

        If (Function_ <> "") Then
            'remove unnecessary space after commas in name and replace comma by slash
            Function_ = Replace(Replace(Function_, ", ", ","), ",", "/")
            treeAwards.SelectedNode.Text = Name + " (" + Function_ + ")"
        Else
            treeAwards.SelectedNode.Text = Name
        End If
        mSaved = False

    End Sub

    Private Sub cmnuAddMovieTitle_Click(sender As System.Object, e As System.EventArgs) Handles cmnuAddMovieTitle.Click
        AddMovie()
    End Sub

    Private Sub cmnuAddPerson_Click(sender As System.Object, e As System.EventArgs) Handles cmnuAddPerson.Click
        AddPerson()
    End Sub

    Private Sub cmnuAddSong_Click(sender As System.Object, e As System.EventArgs) Handles cmnuAddSong.Click
        AddSong()
    End Sub

    Private Sub cmnuRemoveEntry_Click(sender As System.Object, e As System.EventArgs) Handles cmnuRemoveEntry.Click
        If (treeAwards.SelectedNode Is Nothing) Then Exit Sub
        If (treeAwards.SelectedNode.IsEditing) Then Exit Sub
        RemoveNode()
    End Sub

    ''' <summary>
    ''' e.Label is Nothing when the edit is cancelled, so the old text stays. A label equal to the
    ''' old text leaves mSaved as it is.
    ''' </summary>
    Private Sub treeAwards_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles treeAwards.AfterLabelEdit
        If (e.Label Is Nothing) Then
            e.CancelEdit = True
        ElseIf (e.Node.Text <> e.Label) Then
            mSaved = False
            e.Node.Text = e.Label.Trim
        End If
    End Sub

    ''' <summary>
    ''' Won and Nominated nodes cannot be renamed, since Save reads only their tags and their text
    ''' is a translated label.
    ''' </summary>
    Private Sub treeAwards_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles treeAwards.BeforeLabelEdit
        If (treeAwards.Nodes.Count = 0) Then
            Exit Sub
        End If
        'Cancel labeling of won/nominated
        If (e.Node.Tag = "Won" Or e.Node.Tag = "Lost") Then
            e.CancelEdit = True
        End If
    End Sub

    Private Sub treeAwards_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles treeAwards.NodeMouseClick
        UpdateButtons(e.Node)
    End Sub

    Private Sub treeAwards_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles treeAwards.AfterSelect
        ' A selection made with the keyboard or in code updates the buttons as a click does.
        UpdateButtons(e.Node)
    End Sub
    ''' <summary>
    ''' Resets everything that depends on the selection. btAddCategory is not touched, so adding
    ''' categories stays as the award and year choice left it.
    ''' </summary>
    Private Sub DisableAllButtons()
        cmnuDash.Visible = True
        cmnuRemoveEntry.Visible = False
        btRemoveEntry.Enabled = False
        btAddMovieTitle.Enabled = False
        cmnuAddMovieTitle.Visible = False
        btAddPerson.Enabled = False
        cmnuAddPerson.Visible = False
        btAddSongTitle.Enabled = False
        cmnuAddSong.Visible = False
        cmnuAddFunction.Visible = False
        ' With the flag cleared, zeroing the year does not write into whatever node is still
        ' selected.
        mnumMovieYearChangedByUser = False
        numMovieYear.Value = 0
        mnumMovieYearChangedByUser = True
        numMovieYear.Enabled = False
    End Sub

    ''' <summary>
    ''' Switches on the first three characters of the Tag, so every tag must be at least three
    ''' characters long. Category nodes can only be removed. Won and Nominated accept movies and
    ''' persons but cannot be removed. Songs accept persons, and persons get the role menu.
    ''' </summary>
    Private Sub UpdateButtons(ByVal Node As TreeNode)
        Call DisableAllButtons()
        If (Node.Tag Is Nothing) Then Exit Sub

        cmnuRemoveEntry.Visible = True
        btRemoveEntry.Enabled = True

        Select Case Node.Tag.ToString.Substring(0, 3)
            Case "Cat"
                cmnuDash.Visible = False
            ' Removing these would leave a category that Save and AddCategory's layout do not
            ' expect, so remove is switched off again after being enabled above.
            Case "Won", "Los"
                btAddMovieTitle.Enabled = True
                cmnuAddMovieTitle.Visible = True
                btAddPerson.Enabled = True
                cmnuAddPerson.Visible = True
                cmnuDash.Visible = False
                cmnuRemoveEntry.Visible = False
                btRemoveEntry.Enabled = False
            Case "Mov"
                btAddPerson.Enabled = True
                cmnuAddPerson.Visible = True
                btAddSongTitle.Enabled = True
                cmnuAddSong.Visible = True
                btAddMovieTitle.Enabled = True
                ' A movie with children takes no further song. If its first child is a song,
                ' persons must go under the song instead, matching how Save reads them.
                If (Node.Nodes.Count > 0) Then
                    cmnuAddSong.Visible = False
                    btAddSongTitle.Enabled = False
                    If (Node.FirstNode.Tag = "Song") Then
                        cmnuAddPerson.Visible = False
                        btAddPerson.Enabled = False
                    End If
                End If
                numMovieYear.Enabled = True
                Dim parts As String() = Split(Node.Tag, "|")
                mnumMovieYearChangedByUser = False
                ' The part after "|" is the year, so "Movie|1999" shows 1999. The flag keeps
                ' numMovieYear_ValueChanged from writing it back and marking the tree unsaved.
                numMovieYear.Value = Integer.Parse(parts(1))
                mnumMovieYearChangedByUser = True
            Case "Son"
                btAddPerson.Enabled = True
                cmnuAddPerson.Visible = True
                btAddMovieTitle.Enabled = True
                cmnuAddMovieTitle.Visible = True
            Case "Nom"
                cmnuDash.Visible = True
                cmnuAddFunction.Visible = True
                btAddMovieTitle.Enabled = True
        End Select
    End Sub

#End Region


    ''' <summary>
    ''' On Cancel in the save prompt, the previous award's text is restored with mAutoChange set so
    ''' this handler does not run again. Otherwise the tree is cleared and the award's years are
    ''' loaded. Selecting the first year then draws its tree through comboYear_SelectedIndexChanged.
    ''' </summary>
    Private Sub comboAwards_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboAwards.SelectedIndexChanged
        If (mAutoChange) Then Exit Sub
        If (Not IsSaved()) Then
            mAutoChange = True
            comboAwards.Text = CurrentAward
            mAutoChange = False
            Exit Sub
        End If

        comboYear.Items.Clear()
        treeAwards.BeginUpdate()
        treeAwards.Nodes.Clear()
        treeAwards.EndUpdate()

        'load list of years by selected award
        Dim SQL As String = "SELECT DISTINCT Year FROM Awards WHERE Award = '" + comboAwards.Text.Replace("'", "''") + "'"
        Dim YearsRS As DataTable

        YearsRS = mDB.OpenRecordSet(SQL)

        For Each Award As DataRow In YearsRS.Rows
            comboYear.Items.Add(Award("Year").ToString)
        Next

        If (comboYear.Items.Count > 0) Then
            comboYear.SelectedIndex = 0
            ' Categories can be added only when the award has at least one year to store them
            ' under.
            btAddCategory.Enabled = True

        End If

        mSaved = True
    End Sub

    ''' <summary>
    ''' Uses the same cancel-and-restore guard as the award list, then redraws the tree for the
    ''' chosen year.
    ''' </summary>
    Private Sub comboYear_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboYear.SelectedIndexChanged
        If (mAutoChange) Then Exit Sub
        If Not IsSaved() Then
            mAutoChange = True
            comboYear.Text = CurrentYear
            mAutoChange = False
            Exit Sub
        End If
        UpdateAwardsList()
    End Sub

    ''' <summary>
    ''' Only movie, person and song nodes can be dragged. Categories and the Won/Nominated nodes
    ''' stay in place.
    ''' </summary>
    Private Sub treeAwards_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles treeAwards.ItemDrag
        Dim dragNode As TreeNode

        dragNode = e.Item
        If (dragNode.Tag.ToString.StartsWith("Movie") Or dragNode.Tag = "Nominee" Or dragNode.Tag = "Song") Then
            DoDragDrop(e.Item, DragDropEffects.Move)
        End If

    End Sub

    ''' <summary>
    ''' Runs only when treeAwards_DragOver allowed a Move. The screen position is converted to tree
    ''' coordinates to find the target, and the node is moved with its subtree to the end of the
    ''' target's children.
    ''' </summary>
    Private Sub treeAwards_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles treeAwards.DragDrop
        Dim TargetPoint, TargetDrop As Point
        Dim targetNode, dragNode As TreeNode

        If (Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True)) Then Exit Sub

        dragNode = e.Data.GetData("System.Windows.Forms.TreeNode")

        Dim view As TreeView = sender
        TargetDrop = New Point(e.X, e.Y)
        TargetPoint = view.PointToClient(TargetDrop)

        targetNode = treeAwards.GetNodeAt(TargetPoint)

        'dropping to nowhere
        If (targetNode Is Nothing) Then Exit Sub

        dragNode.Remove()
        targetNode.Nodes.Add(dragNode)

        dragNode.EnsureVisible()
        treeAwards.SelectedNode = dragNode
        mSaved = False
    End Sub

    ''' <summary>
    ''' Allows a Move only where Save can read the result: a movie under Won or Nominated, a person
    ''' under Won, Nominated, a movie or a song, and a song under a childless movie. Everything else
    ''' gets None.
    ''' </summary>
    Private Sub treeAwards_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles treeAwards.DragOver
        Dim TargetPoint, TargetDrop As Point
        Dim targetNode, dragNode, childNode As TreeNode

        If (Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True)) Then Exit Sub
        dragNode = e.Data.GetData("System.Windows.Forms.TreeNode")

        Dim view As TreeView = sender
        TargetDrop = New Point(e.X, e.Y)
        TargetPoint = view.PointToClient(TargetDrop)
        targetNode = treeAwards.GetNodeAt(TargetPoint)

        'dropping to nowhere
        If (targetNode Is Nothing) Then Exit Sub
        'drag movie to won or lost
        If (dragNode.Tag.ToString.StartsWith("Movie") AndAlso (targetNode.Tag = "Won" Or targetNode.Tag = "Lost")) Then
            e.Effect = DragDropEffects.Move
            Exit Sub
        End If

        'drag nominee to won, lost, movie title or song title
        If (dragNode.Tag = "Nominee" AndAlso (targetNode.Tag = "Won" Or targetNode.Tag = "Lost" Or targetNode.Tag.ToString.StartsWith("Movie") Or targetNode.Tag = "Song")) Then

            ' A person is refused where the target already holds anything other than persons. For
            ' example, a Won node holding a movie, or a movie holding a song, gets None.
            For Each childNode In targetNode.Nodes
                If (childNode.Tag <> "Nominee") Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If
            Next

            e.Effect = DragDropEffects.Move
            Exit Sub
        End If

        'drag song title under movie title
        ' Save reads a song only as a movie's first and only child, so a movie that already
        ' holds a song or persons rejects it.
        If (dragNode.Tag = "Song") Then
            If (targetNode.Tag.ToString.StartsWith("Movie") AndAlso targetNode.Nodes.Count = 0) Then
                e.Effect = DragDropEffects.Move
                Exit Sub
            End If
            e.Effect = DragDropEffects.None
        Else
            e.Effect = DragDropEffects.None
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Exports the award to one of four file types. ExportAwards gets only the file name and the
    ''' award name, not the tree, so pending edits are offered for saving first.
    ''' </summary>
    Private Sub btSaveToFile_Click(sender As System.Object, e As System.EventArgs) Handles btSaveToFile.Click

        If (comboAwards.Text = "") Then Exit Sub
        If (Not IsSaved()) Then Exit Sub


        Dim AwardName As String = comboAwards.Text

        Dim saveFileDialog1 As New SaveFileDialog()
        saveFileDialog1.Title = mDB.GetString("Export Awards")
        ' Spaces become underscores in the proposed file name, e.g. "Best Film" becomes
        ' "Best_Film".
        saveFileDialog1.FileName = AwardName.Replace(" ", "_")
        saveFileDialog1.Filter = mDB.GetString("Compressed Awards XML File") & "|*.7z|" &
        mDB.GetString("Awards XML File") & "|*.xml|" &
        mDB.GetString("Awards Text File") & "|*.txt|" &
        mDB.GetString("Zipped Awards XML File") & "|*.zip"
        If (saveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then

            mDB.ExportAwards(saveFileDialog1.FileName, AwardName)

        End If
    End Sub

    ''' <summary>
    ''' Moves focus to the tree when the pointer enters it, but only while this form is the active
    ''' window and no label is being edited. This way the shortcut keys reach the form without
    ''' breaking an edit in progress.
    ''' </summary>
    Private Sub treeAwards_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles treeAwards.MouseEnter
        If (Not treeAwards.Focused And Form.ActiveForm Is Me) Then
            If (treeAwards.SelectedNode IsNot Nothing AndAlso treeAwards.SelectedNode.IsEditing) Then Exit Sub
            treeAwards.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Exports the award to a .7z file and opens the default mail client with a prepared message.
    ''' An error from starting the client is shown in a message box.
    ''' </summary>
    Private Sub btSendMail_Click(sender As System.Object, e As System.EventArgs) Handles btSendMail.Click

        If (comboAwards.Text = "") Then Exit Sub
        If (Not IsSaved()) Then Exit Sub

        Dim Award As String = comboAwards.Text
        Dim mailbody As String


        Dim file As String = TempFolder + Award.Replace(" ", "_") + ".7z"
        mDB.ExportAwards(file, Award)

        ' %0D%0A is a line break in the mailto body, and "&" becomes %26 so a name or path cannot
        ' split the query into extra parameters.
        mailbody = "&body=" & "If you do not see an attachment, please attach the following file manually:" & "%0D%0A" & file.Replace("&", "%26")

        Try
            System.Diagnostics.Process.Start("mailto:awards@contact.example?Subject=Award: " & Award.Replace("&", "%26") & mailbody & "&attachment=" + file.Replace("&", "%26"))
        Catch myException As Exception
            MessageBox.Show(myException.Message,
                            "Error opening email", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the chosen year into the selected movie's Tag, e.g. 2001 gives "Movie|2001", which
    ''' Save later splits off. The control is enabled only while a movie is selected, and changes
    ''' made in code are skipped through the flag.
    ''' </summary>
    Private Sub numMovieYear_ValueChanged(sender As System.Object, e As System.EventArgs) Handles numMovieYear.ValueChanged
        If (Not mnumMovieYearChangedByUser) Then Exit Sub
        If (treeAwards.SelectedNode Is Nothing) Then Exit Sub

        treeAwards.SelectedNode.Tag = "Movie" + "|" + CStr(numMovieYear.Value)
        mSaved = False
    End Sub
End Class
