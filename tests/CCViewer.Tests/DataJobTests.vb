Imports System.IO.Compression

''' <summary>
''' Data jobs of the main window: awards, TV data and Android files, My Movies and IMDb imports,
''' aliases, SQL queries, translation, exchange rates, the table editors and the settings, run
''' through the program's own handlers on files made here. Dialogs are answered from a timer.
''' </summary>
Public Class DataJobTests
    Inherits MainFormFixture

    ''' <summary>
    ''' Each EVT_ERROR message is collected here. The bad-file tests expect exactly one message, and
    ''' the mail test expects none.
    ''' </summary>
    Private ReadOnly mErrors As New List(Of String)
    ''' <summary>
    ''' These are IDs that SaveToDB fills in for the seeded profile, series and episode; tests look
    ''' the records up by them.
    ''' </summary>
    Private mProfileID As String
    Private mSeriesID As String
    Private mEpisodeID As String

    Public Sub New()
        MyBase.New("ccvdata_", "data.db3")
        ' The profile's production year equals the movie year that AddAward always sets, so award
        ' entries for this title can match it.
        Dim oProfile As New clsCCVProfile With {.Title = "Alien", .SortTitle = "Alien", .ProductionYear = 1979}
        mDB.SaveToDB(oProfile)
        mProfileID = oProfile.ProfileID
        Dim oShow As New clsCCVTVShow With {.Title = "Space Show", .SortTitle = "Space Show"}
        mDB.SaveToDB(oShow)
        mSeriesID = oShow.SeriesID
        Dim oEpisode As New clsCCVEpisode With {.SeriesID = mSeriesID, .Title = "Pilot", .Season = "Season 1", .EpisodeNumber = 1}
        ' This single watched event is the personal data that the TV exports carry or leave out,
        ' and it is the source of the episode's last-watched value.
        oEpisode.Events.AddEvent(New clsCCVEvent With {.EventType = "Watched", .Timestamp = New Date(2020, 1, 1)})
        mDB.SaveToDB(oEpisode)
        mEpisodeID = oEpisode.EpisodeID
        mDB.WriteDbInfo("ShowOverview", "0")
        ' The close and reopen at mPath let the window shown below start from what was written to
        ' the file.
        mDB.Close()
        mDB.Open(mPath)
        ' The handler is attached only after the reopen, so nothing raised during seeding lands in
        ' mErrors.
        AddHandler mDB.EVT_ERROR, Sub(sender, e) mErrors.Add(e.Message)
        ShowMainForm()
    End Sub

#Region "Helpers"
    ''' <summary>Calls a private handler of frmMain (or of Target) as its click does; no dialog may be left unanswered.</summary>
    Protected Overrides Sub Click(ByVal Handler As String, Optional ByVal Target As Object = Nothing)
        ' After the base call, pending messages are processed once. Then every answer timer is
        ' disposed, so an unused answer cannot fire during a later click. The test fails if
        ' mUnexpected holds any entry, with the entries joined into the failure message.
        MyBase.Click(Handler, Target)
        Application.DoEvents()
        For Each tmr As Timer In mTimers
            tmr.Dispose()
        Next
        mTimers.Clear()
        Assert.True(mUnexpected.Count = 0, String.Join("; ", mUnexpected))
    End Sub

    ''' <summary>Types the file name(s) into the file dialog and presses Open/Save.</summary>
    Private Shared Function ChooseFile(ByVal ParamArray Files() As String) As Action(Of Form)
        Return Sub(f)
                   ' The name box is taken as the first ComboBox in DropDown style whose type is
                   ' exactly ComboBox, not a derived type.
                   Dim oName As ComboBox = f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown AndAlso c.GetType Is GetType(ComboBox))
                   ' A single file is typed as it is. Several files are each quoted and joined by
                   ' spaces, so paths a and b become "a" "b".
                   oName.Text = If(Files.Length = 1, Files(0), String.Join(" ", Files.Select(Function(s) """" & s & """")))
                   ' The dialog's button reads either Open or Save, and whichever is present is
                   ' pressed.
                   f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
               End Sub
    End Function

    ''' <summary>Enters the text in an input dialog (frmInputCombo) and presses OK.</summary>
    Private Shared Function Enter(ByVal Text As String) As Action(Of Form)
        Return Sub(f)
                   CType(f, CCViewerUI.frmInputCombo).InputText = Text
                   Press("btOK")(f)
               End Sub
    End Function

    ''' <summary>Adds a row to the table of frmEditDatatable and presses OK.</summary>
    Private Shared Function AddRow(ByVal ParamArray ColumnValues() As Object) As Action(Of Form)
        Return Sub(f)
                   Dim dt As DataTable = CType(f, CCViewerUI.frmEditDatatable).Table
                   Dim oRow As DataRow = dt.NewRow
                   ' Values come in name/value pairs: index 0 is a column name, index 1 is its
                   ' value, and so on. The array therefore needs an even length, or i + 1 runs
                   ' past its end.
                   For i As Integer = 0 To ColumnValues.Length - 1 Step 2
                       oRow(CStr(ColumnValues(i))) = ColumnValues(i + 1)
                   Next
                   dt.Rows.Add(oRow)
                   Press("btOK")(f)
               End Sub
    End Function

    ''' <summary>Clicks the grid's new row ("*") of frmEditDatatable as the mouse does.</summary>
    Private Shared Sub ClickNewRow(ByVal f As Form)
        Dim grid As DataGridView = CType(f.Controls.Find("dataGrid", True)(0), DataGridView)
        ' The click point lies 5 pixels inside the first cell of the grid's new row. The grid must
        ' already be laid out for that rectangle to have a position.
        Dim rect As Drawing.Rectangle = grid.GetCellDisplayRectangle(0, grid.NewRowIndex, False)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, rect.X + 5, rect.Y + 5, 0)
        ' Down followed by up at the same point goes through the grid's own mouse handling, so it
        ' moves the current cell onto the new row as a real click would.
        CallPrivate(grid, "OnMouseDown", e)
        CallPrivate(grid, "OnMouseUp", e)
    End Sub

    ''' <summary>Types Text into the cell of Column in the row frmEditDatatable's grid stands on; the row is not left.</summary>
    Private Shared Sub TypeInCell(ByVal f As Form, ByVal Column As String, ByVal Text As String)
        Dim grid As DataGridView = CType(f.Controls.Find("dataGrid", True)(0), DataGridView)
        ' This needs a current row; the editing control exists only between BeginEdit and EndEdit.
        grid.CurrentCell = grid.CurrentRow.Cells(Column)
        grid.BeginEdit(True)
        grid.EditingControl.Text = Text
        ' EndEdit commits the text to the row but does not move off it. The currencies test needs
        ' exactly this state: an edit whose row was never left.
        grid.EndEdit()
    End Sub

    Private Function MenuItem(ByVal Name As String) As ToolStripMenuItem
        ' The menu item is read through reflection as a property of frmMain, using the fixture's
        ' binding flags.
        Return CType(mFrm.GetType.GetProperty(Name, cFlags).GetValue(mFrm), ToolStripMenuItem)
    End Function

    Private Function NewFile(ByVal Name As String, ByVal Text As String) As String
        Dim strPath As String = Path.Combine(mFolder, Name)
        File.WriteAllText(strPath, Text)
        Return strPath
    End Function

    Private Function Count(ByVal SQL As String, ByVal ParamArray Values() As Object) As Integer
        ' Values become the parameters that fill the ? marks of SQL.
        Return mDB.OpenRecordSet(SQL, Values).Rows.Count
    End Function

    Private Sub AddAward(ByVal AwardName As String, ByVal Year As Integer, ByVal Category As String, ByVal Movie As String, ByVal Nominee As String)
        ' The award's existing entries for that year are loaded, one won entry with a single
        ' nominee is added, and the set is saved back. The editor tests rely on two calls for the
        ' same award and year keeping both entries.
        Dim oAwards As clsCCVAwards = mDB.FindAwardsByYear(AwardName, Year)
        Dim oAward As New clsCCVAward With {.AwardName = AwardName, .AwardYear = Year, .Category = Category, .MovieTitle = Movie, .MovieYear = 1979, .HasWon = True}
        oAward.AddNominee(Nominee, False)
        oAwards.AddAward(oAward)
        mDB.SaveToDB(oAwards, AwardName, Year)
    End Sub

    Private Shared Function AllNodes(ByVal Tree As TreeView) As List(Of TreeNode)
        ' The list is flat and depth first, with each parent before its children, in display
        ' order.
        Dim lst As New List(Of TreeNode)
        ' The lambda is declared as Nothing first so that its body can refer to itself and
        ' recurse.
        Dim addAll As Action(Of TreeNodeCollection) = Nothing
        addAll = Sub(c)
                     For Each n As TreeNode In c
                         lst.Add(n)
                         addAll(n.Nodes)
                     Next
                 End Sub
        addAll(Tree.Nodes)
        Return lst
    End Function

    Private Sub ClickNode(ByVal Tree As TreeView, ByVal Node As TreeNode)
        ' frmMain's handler is called directly with a left click on Node. Unlike ClickEditorNode,
        ' it does not select the node first.
        CallMain("treeAwards_NodeMouseClick", Tree, New TreeNodeMouseClickEventArgs(Node, MouseButtons.Left, 1, 0, 0))
    End Sub

    ''' <summary>Clicks Node of the awards editor's tree as the mouse does: it is selected, then NodeMouseClick.</summary>
    Private Shared Sub ClickEditorNode(ByVal Editor As CCViewerUI.frmEditAwards, ByVal Node As TreeNode)
        ' The node is selected before the click handler runs, as the mouse would do.
        Node.TreeView.SelectedNode = Node
        CallPrivate(Editor, "treeAwards_NodeMouseClick", Node.TreeView, New TreeNodeMouseClickEventArgs(Node, MouseButtons.Left, 1, 0, 0))
    End Sub

    Private Function ShowProfile(ByVal ID As String) As clsCCVProfile
        Dim tabs As TabControl = Find(Of TabControl)("tabColList")
        tabs.SelectedTab = tabs.TabPages("All")
        Dim oList As ListView = CType(tabs.SelectedTab.Controls(0), ListView)
        ' i.Tag is an Object, so the ProfileID lookup is late bound. The TypeOf check first skips
        ' items that are not profiles.
        Dim oItem As ListViewItem = oList.Items.Cast(Of ListViewItem)().First(Function(i) TypeOf i.Tag Is clsCCVProfile AndAlso i.Tag.ProfileID = ID)
        oList.FocusedItem = oItem
        oItem.Selected = True
        ' The list item is focused and selected before ProfileClicked runs, so the detail panels
        ' show this profile; the item's profile is returned.
        CallMain("ProfileClicked", oList, EventArgs.Empty)
        Return oItem.Tag
    End Function
#End Region

#Region "Awards"
    <Fact>
    Public Sub ImportAwardsTakesSeveralFilesAtOnce()
        Dim strXml As String = NewFile("oscar.xml", "<Awards><Award Award=""Oscar"" Year=""1980"" Category=""Best Effects"" MovieTitle=""Alien"" MovieYear=""1979"" Won=""True"" Nominee=""H. R. Giger""/></Awards>")
        Dim strCsv As String = NewFile("saturn.csv", "Award,Year,Category,MovieTitle,MovieYear,Won,Nominee,EpisodeNameSongTitle" & vbLf &
                                       """Saturn"",""1980"",""Best Actress"",""Alien"",""1979"",""False"",""Sigourney Weaver"",""""" & vbLf)
        ' Both files go into a single answer, so the import must accept a multi-file selection.
        ' The XML attributes and the CSV header use the same field names.
        AnswerDialogs(ChooseFile(strXml, strCsv))
        Click("mnuImportAwards_Click")

        Assert.Equal("H. R. Giger", mDB.FindAwardsForPerson("H. R. Giger", 0)(0).Nominees(0))
        ' The CSV row has Won set to False, so that entry reads back as not won.
        Assert.False(mDB.FindAwardsForPerson("Sigourney Weaver", 0)(0).HasWon)
    End Sub

    <Fact>
    Public Sub BadAwardFileIsReported()
        ' The XML is cut off. The import is expected to raise one error, show one box (answered by
        ' Answer()) and save nothing.
        Dim strBad As String = NewFile("bad.xml", "<Awards><Award Award=""Oscar""")
        AnswerDialogs(ChooseFile(strBad), Answer())
        Click("mnuImportAwards_Click")

        Assert.Single(mErrors)
        Assert.Equal(0, Count("SELECT * FROM Awards"))
    End Sub

    <Fact>
    Public Sub ExportOneAwardWritesOnlyItsRows()
        AddAward("Oscar", 1980, "Best Effects", "Alien", "H. R. Giger")
        AddAward("Saturn", 1980, "Best Film", "Alien", "Ridley Scott")
        Dim strFile As String = Path.Combine(mFolder, "oscar.txt")
        ' Three dialogs appear in order: an input naming the single award to export, the file
        ' dialog, and a closing box.
        AnswerDialogs(Enter("Oscar"), ChooseFile(strFile), Answer())
        Click("mnuExportAwards_Click")

        Dim strLines() As String = File.ReadAllLines(strFile)
        ' The file holds a header line plus the one row of the chosen award; fields are separated
        ' by tabs.
        Assert.Equal(2, strLines.Length)
        Assert.StartsWith("Oscar" & vbTab & "1980" & vbTab & "Best Effects" & vbTab & "Alien", strLines(1))
    End Sub

    <Fact>
    Public Sub ExportAllAwardsReadsBackThroughImport()
        AddAward("Oscar", 1980, "Best Effects", "Alien", "H. R. Giger")
        AddAward("Saturn", 1980, "Best Film", "Alien", "Ridley Scott")
        Dim strFile As String = Path.Combine(mFolder, "awards.7z")
        ' Here the first dialog is only confirmed with OK, and both awards are expected in the
        ' file.
        AnswerDialogs(Press("btOK"), ChooseFile(strFile), Answer())
        Click("mnuExportAwards_Click")
        ' The table is emptied so that only the import can bring the two rows back.
        mDB.ExecuteSQL("DELETE FROM Awards")

        AnswerDialogs(ChooseFile(strFile))
        Click("mnuImportAwards_Click")
        Assert.Equal(2, Count("SELECT * FROM Awards"))
    End Sub

    <Fact>
    Public Sub SearchAndDrillDownThroughTheAwardsTree()
        ' This nominee carries a role in parentheses; the person search below enters the name
        ' without it and still finds the entry.
        AddAward("Oscar", 1980, "Best Effects", "Alien", "H. R. Giger (Designer)")
        AddAward("Oscar", 1980, "Best Picture", "Kramer vs. Kramer", "Stanley Jaffe")
        Dim tree As TreeView = Find(Of TreeView)("treeAwards")
        AnswerDialogs(Enter("H. R. Giger"))
        Click("mnuSearchPersonAwards_Click")
        ' Person: award > Won > category (year) > film
        Assert.Equal("Oscar", tree.Nodes(0).Text)
        Dim oMovie As TreeNode = AllNodes(tree).First(Function(n) n.Text = "Alien")
        ' The movie node's Tag joins a node type and the movie year with "|", and the year is the
        ' one AddAward always sets.
        Assert.Equal("Movie|1979", oMovie.Tag)

        ' Clicking a movie node rebuilds the tree around that movie, with nominees as its leaves.
        ClickNode(tree, oMovie)
        ' Movie: award > Won > category (year) > nominee
        Dim oCategory As TreeNode = AllNodes(tree).First(Function(n) n.Text = "Best Effects (1980)")
        Assert.Contains(AllNodes(tree), Function(n) n.Text = "H. R. Giger (Designer)")

        ' Clicking a category node switches to the award-year view: the top-level nodes are that
        ' year's categories.
        ClickNode(tree, oCategory)
        ' Year: all categories of the award and year, the clicked one selected
        Assert.Equal({"Best Effects", "Best Picture"}, tree.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderBy(Function(s) s).ToArray)
        Assert.Equal("Best Effects", tree.SelectedNode.Text)

        ' Clicking the nominee goes back to the person view, which lists only the categories that
        ' name appears in.
        ClickNode(tree, AllNodes(tree).First(Function(n) n.Text = "H. R. Giger (Designer)"))
        Assert.Contains(AllNodes(tree), Function(n) n.Text = "Best Effects (1980)")
        Assert.DoesNotContain(AllNodes(tree), Function(n) n.Text = "Best Picture (1980)")
    End Sub

    <Fact>
    Public Sub ProfileShowsItsAwards()
        AddAward("Oscar", 1980, "Best Effects", "Alien", "H. R. Giger")
        ShowProfile(mProfileID)
        Dim tree As TreeView = Find(Of TreeView)("treeAwards")
        Assert.Equal("Oscar", tree.Nodes(0).Text)
        ' The awards panel shows the entry for the seeded profile because the title and movie year
        ' match, and its nominee node is tagged "Nominee".
        Assert.Contains(AllNodes(tree), Function(n) n.Text = "H. R. Giger" AndAlso n.Tag = "Nominee")
    End Sub

    Private Function OpenAwardsEditor() As CCViewerUI.frmEditAwards
        Click("mnuEditAwards_Click")
        ' Single fails if the handler opened no editor, or if an earlier editor is still open.
        Return Application.OpenForms.OfType(Of CCViewerUI.frmEditAwards)().Single
    End Function

    <Fact>
    Public Sub AwardsEditorBuildsAnEntryAndSavesIt()
        Dim frm As CCViewerUI.frmEditAwards = OpenAwardsEditor()
        Dim tree As TreeView = Find(Of TreeView)("treeAwards", frm)
        AnswerDialogs(Enter("Hugo"))
        ' The entry is built one level per step: award, year, category, movie, song, then persons.
        Click("btAddAward_Click", frm)
        AnswerDialogs(Enter("1987"))
        Click("btAddYear_Click", frm)
        AnswerDialogs(Enter("Dramatic Presentation"))
        Click("btAddCategory_Click", frm)
        AnswerDialogs(Enter("Aliens"))
        Click("btAddMovieTitle_Click", frm)
        Find(Of NumericUpDown)("numMovieYear", frm).Value = 1986
        AnswerDialogs(Enter("Theme"))
        ' The song title is stored wrapped in double quotes, as the assertions below show.
        Click("btAddSongTitle_Click", frm)
        AnswerDialogs(Enter("James Cameron, Gale Anne Hurd"))
        ' One input holding a comma-separated list gives two nominees.
        Click("btAddPerson_Click", frm)
        tree.SelectedNode = AllNodes(tree).First(Function(n) n.Text = "Gale Anne Hurd")
        AnswerDialogs(Enter("Producer"))
        ' A function added to the selected person is appended in parentheses after that person's
        ' name.
        Click("cmnuAddFunction_Click", frm)
        Click("btSave_Click", frm)

        Dim oAward As clsCCVAward = Assert.Single(mDB.FindAwardsByYear("Hugo", "1987"))
        Assert.Equal("Dramatic Presentation", oAward.Category)
        ' Nothing here chooses won or lost, so the entry built under the editor's default group is
        ' expected to count as won.
        Assert.True(oAward.HasWon)
        Assert.Equal("Aliens", oAward.MovieTitle)
        Assert.Equal(1986, oAward.MovieYear)
        Assert.Equal("""Theme""", oAward.EpisodeNameSongTitle)
        Assert.Equal({"James Cameron", "Gale Anne Hurd (Producer)"}, oAward.Nominees.ToArray)
        frm.Close()
    End Sub

    <Fact>
    Public Sub AwardsEditorRemovesEntriesYearsAndAwards()
        AddAward("Oscar", 1980, "Best Effects", "Alien", "H. R. Giger")
        AddAward("Oscar", 1980, "Best Picture", "Kramer vs. Kramer", "Stanley Jaffe")
        AddAward("Oscar", 1981, "Best Picture", "Ordinary People", "Ronald L. Schwary")
        AddAward("Saturn", 1980, "Best Film", "Alien", "Ridley Scott")
        Dim frm As CCViewerUI.frmEditAwards = OpenAwardsEditor()
        Dim tree As TreeView = Find(Of TreeView)("treeAwards", frm)
        ' Choosing the award and then the year fills the tree with that year's categories.
        Find(Of ComboBox)("comboAwards", frm).SelectedItem = "Oscar"
        Find(Of ComboBox)("comboYear", frm).SelectedItem = "1980"
        Assert.Equal({"Best Effects", "Best Picture"}, tree.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderBy(Function(s) s).ToArray)
        tree.SelectedNode = tree.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Best Picture")
        AnswerDialogs(Answer(DialogResult.Yes))
        ' Yes confirms removing the selected category.
        Click("btRemoveEntry_Click", frm)
        ' Closing with unsaved changes asks; Yes saves.
        AnswerDialogs(Answer(DialogResult.Yes))
        frm.Close()
        ' The message loop runs so that the close and its save prompt finish before the database
        ' is read.
        Application.DoEvents()
        Assert.Equal({"Best Effects"}, mDB.FindAwardsByYear("Oscar", "1980").Cast(Of clsCCVAward).Select(Function(a) a.Category).ToArray)

        frm = OpenAwardsEditor()
        Find(Of ComboBox)("comboAwards", frm).SelectedItem = "Oscar"
        Find(Of ComboBox)("comboYear", frm).SelectedItem = "1981"
        AnswerDialogs(Answer(DialogResult.Yes))
        ' Removing a year writes to the database at once; the count below follows with no save in
        ' between.
        Click("btRemoveYear_Click", frm)
        Assert.Equal(0, Count("SELECT * FROM Awards WHERE Award = 'Oscar' AND [Year] = 1981"))
        Find(Of ComboBox)("comboAwards", frm).SelectedItem = "Saturn"
        AnswerDialogs(Answer(DialogResult.Yes))
        Click("btRemoveAward_Click", frm)
        Assert.Equal(0, Count("SELECT * FROM Awards WHERE Award = 'Saturn'"))
        ' Of the four seeded entries, only the first award's Best Effects entry is left.
        Assert.Equal(1, Count("SELECT * FROM Awards"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub AwardsEditorCancelledNewYearAddsNothing()
        AddAward("Oscar", 1980, "Best Effects", "Alien", "H. R. Giger")
        Dim frm As CCViewerUI.frmEditAwards = OpenAwardsEditor()
        AnswerDialogs(Answer(DialogResult.Cancel))
        Click("btAddYear_Click", frm)
        ' Cancel in the year input adds nothing, so the year list still holds only the one seeded
        ' year.
        Assert.Equal({"1980"}, Find(Of ComboBox)("comboYear", frm).Items.Cast(Of String).ToArray)
        frm.Close()
    End Sub

    <Fact>
    Public Sub AwardsEditorRemovedYearIsNotSavedBack()
        AddAward("Oscar", 1980, "Best Effects", "Alien", "H. R. Giger")
        AddAward("Oscar", 1981, "Best Picture", "Ordinary People", "Ronald L. Schwary")
        Dim frm As CCViewerUI.frmEditAwards = OpenAwardsEditor()
        Dim tree As TreeView = Find(Of TreeView)("treeAwards", frm)
        Find(Of ComboBox)("comboYear", frm).SelectedItem = "1981"
        Dim oMovie As TreeNode = AllNodes(tree).First(Function(n) n.Text = "Ordinary People")
        ClickEditorNode(frm, oMovie)
        ' Changing the movie year leaves an unsaved edit inside the year about to be removed. That
        ' removal must not write the edit back, so no row for that year may remain.
        Find(Of NumericUpDown)("numMovieYear", frm).Value = 1980
        ' Yes to the delete, and Yes to a save prompt should one come.
        AnswerDialogs(Answer(DialogResult.Yes), Answer(DialogResult.Yes))
        Click("btRemoveYear_Click", frm)
        Assert.Equal(0, Count("SELECT * FROM Awards WHERE Award = ? AND [Year] = ?", "Oscar", 1981))
        frm.Close()
    End Sub

    <Fact>
    Public Sub AwardsEditorKeyboardSelectionUpdatesTheButtons()
        AddAward("Oscar", 1980, "Best Effects", "Alien", "H. R. Giger")
        Dim frm As CCViewerUI.frmEditAwards = OpenAwardsEditor()
        Dim tree As TreeView = Find(Of TreeView)("treeAwards", frm)
        Dim oMovie As TreeNode = AllNodes(tree).First(Function(n) n.Text = "Alien")
        ClickEditorNode(frm, oMovie)
        ' The arrow keys move the selection up to the Won group.
        tree.SelectedNode = oMovie.Parent
        Assert.False(Find(Of NumericUpDown)("numMovieYear", frm).Enabled)
        Assert.False(Find(Of Button)("btRemoveEntry", frm).Enabled)
        frm.Close()
    End Sub

    <Fact>
    Public Sub AwardsEditorTakesADraggedSongOnlyOnAMovieWithoutChildren()
        AddAward("Oscar", 1980, "Best Song", "Alien", "H. R. Giger")
        Dim frm As CCViewerUI.frmEditAwards = OpenAwardsEditor()
        Dim tree As TreeView = Find(Of TreeView)("treeAwards", frm)
        ' The parent of the movie node is its Won group.
        Dim oWon As TreeNode = AllNodes(tree).First(Function(n) n.Text = "Alien").Parent
        For Each strMovie As String In {"Prometheus", "Aliens"}
            ' The Won group is reselected before each add, so both movies go under it.
            ClickEditorNode(frm, oWon)
            AnswerDialogs(Enter(strMovie))
            Click("btAddMovieTitle_Click", frm)
        Next
        AnswerDialogs(Enter("Theme"))
        Click("btAddSongTitle_Click", frm)
        ' The song just added is expected to be the selected node.
        Dim oSong As TreeNode = tree.SelectedNode
        ' The three targets are the Won group, the seeded movie (it has nominee children) and the
        ' movie added without children; only the last accepts Move.
        For Each oTarget As TreeNode In {oWon, AllNodes(tree).First(Function(n) n.Text = "Alien"), AllNodes(tree).First(Function(n) n.Text = "Prometheus")}
            ' DragEventArgs takes screen coordinates, so a point 2 pixels inside the node's client
            ' bounds is converted with PointToScreen.
            Dim ptTarget As Drawing.Point = tree.PointToScreen(New Drawing.Point(oTarget.Bounds.X + 2, oTarget.Bounds.Y + 2))
            ' The effect left from the last node the song was dragged over.
            Dim e As New DragEventArgs(New DataObject(oSong), 0, ptTarget.X, ptTarget.Y, DragDropEffects.Move, DragDropEffects.Move)
            CallPrivate(frm, "treeAwards_DragOver", tree, e)
            ' The handler reports its decision through e.Effect, which the test reads back.
            Assert.Equal(If(oTarget.Text = "Prometheus", DragDropEffects.Move, DragDropEffects.None), e.Effect)
        Next
        ' No declines saving the added movies and song when the editor closes.
        AnswerDialogs(Answer(DialogResult.No))
        frm.Close()
    End Sub

    <Fact>
    Public Sub AwardsEditorSavesOneAwardToAZipFile()
        AddAward("Oscar", 1980, "Best Effects", "Alien", "H. R. Giger")
        AddAward("Saturn", 1980, "Best Film", "Alien", "Ridley Scott")
        Dim frm As CCViewerUI.frmEditAwards = OpenAwardsEditor()
        Find(Of ComboBox)("comboAwards", frm).SelectedItem = "Oscar"
        Dim strFile As String = Path.Combine(mFolder, "Oscar.zip")
        AnswerDialogs(ChooseFile(strFile))
        Click("btSaveToFile_Click", frm)
        frm.Close()

        ' The zip's first entry is expected to hold the XML of the chosen award only.
        Using oZip As ZipArchive = ZipFile.OpenRead(strFile)
            Using oReader As New StreamReader(oZip.Entries(0).Open)
                Dim strXml As String = oReader.ReadToEnd
                Assert.Contains("H. R. Giger", strXml)
                Assert.DoesNotContain("Saturn", strXml)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub AwardsEditorMailsTheAwardFileFromTheTempFolder()
        AddAward("Best of Year", 1980, "Best Effects", "Alien", "H. R. Giger")
        Dim frm As CCViewerUI.frmEditAwards = OpenAwardsEditor()
        ' The temp folder is read from the program's Globals field through reflection. Spaces in
        ' the award name become underscores, so "Best of Year" gives Best_of_Year.7z. The file is
        ' deleted first, so its presence afterwards shows that the click wrote it.
        Dim strFile As String = CStr(GetType(CCViewerUI.frmEditAwards).Assembly.GetType("CCViewerUI.Globals").GetField("TempFolder").GetValue(Nothing)) & "Best_of_Year.7z"
        If File.Exists(strFile) Then File.Delete(strFile)
        ' Without a mail handler here, opening the mailto: link fails and is reported in a box.
        AnswerDialogs(Answer())
        Click("btSendMail_Click", frm)
        frm.Close()

        Assert.True(File.Exists(strFile))
        ' The failed mail link shows a box but raises no error event.
        Assert.Empty(mErrors)
    End Sub
#End Region

#Region "TV data and Android"
    Private Function ExportSeries(ByVal Personal As Boolean) As String
        ' Personal is part of the name (tvTrue.xml or tvFalse.xml), so the two exports in one test
        ' write different files.
        Dim strFile As String = Path.Combine(mFolder, "tv" & Personal & ".xml")
        AnswerDialogs(Sub(f)
                          ' The selection dialog's check box decides whether personal data goes
                          ' into the export.
                          CType(f, CCViewerUI.frmSelection).CheckBoxChecked = Personal
                          Press("btOK")(f)
                      End Sub, ChooseFile(strFile))
        Click("mnuExportTVCollection_Click")
        Return strFile
    End Function

    <Fact>
    Public Sub ExportChosenSeriesWithAndWithoutPersonalData()
        Dim oWith As New Xml.XmlDocument
        oWith.Load(ExportSeries(True))
        Dim oWithout As New Xml.XmlDocument
        oWithout.Load(ExportSeries(False))

        Assert.Equal("Space Show", oWith.SelectSingleNode("/TVCollection/Series/TVSeries/@Title").Value)
        ' With personal data, the episode carries an Events element; without it, Events is missing
        ' while the Episodes element is still there.
        Assert.Equal(1, oWith.SelectNodes("//Episode/Events").Count)
        Assert.Equal(1, oWithout.SelectNodes("//Episode/Episodes").Count)
        Assert.Equal(0, oWithout.SelectNodes("//Episode/Events").Count)
    End Sub

    <Fact>
    Public Sub ImportTVCollectionFileBringsTheSeriesBack()
        Dim strFile As String = ExportSeries(True)
        ' All three tables are emptied, so the list entry and the event row can only come from the
        ' import.
        mDB.ExecuteSQL("DELETE FROM Episodes")
        mDB.ExecuteSQL("DELETE FROM TVSeries")
        mDB.ExecuteSQL("DELETE FROM Events")

        AnswerDialogs(ChooseFile(strFile))
        Click("mnuImportTVCollection_Click")

        Dim tabs As TabControl = Find(Of TabControl)("tabColList")
        Assert.Contains(CType(tabs.TabPages("TV_Shows").Controls(0), ListView).Items.Cast(Of ListViewItem), Function(i) i.Text.Contains("Space Show"))
        ' The imported event is keyed by the episode's ID in the ProfileID column.
        Assert.Equal(1, Count("SELECT * FROM Events WHERE ProfileID = ?", mEpisodeID))
    End Sub

    <Fact>
    Public Sub BadTVCollectionFileIsReported()
        ' The file is well-formed XML with the wrong root element, and it is still rejected.
        Dim strBad As String = NewFile("tv.xml", "<Profiles/>")
        AnswerDialogs(ChooseFile(strBad), Answer())
        Click("mnuImportTVCollection_Click")
        Assert.Single(mErrors)
    End Sub

    <Fact>
    Public Sub ExportOneSeriesFromTheTVListLeavesPersonalDataOut()
        Dim tabs As TabControl = Find(Of TabControl)("tabColList")
        tabs.SelectedTab = tabs.TabPages("TV_Shows")
        Dim oList As ListView = CType(tabs.SelectedTab.Controls(0), ListView)
        ' Only the focused item is set, as a right click on the first series would do; nothing is
        ' selected.
        oList.FocusedItem = oList.Items(0)
        Dim strFile As String = Path.Combine(mFolder, "one.7z")
        AnswerDialogs(ChooseFile(strFile), Answer())
        Click("cmnuExportTVShow_Click")

        mDB.ExecuteSQL("DELETE FROM Events")
        mDB.ExecuteSQL("DELETE FROM TVSeries")
        ' The file is read back straight through the database, not the menu. No Events rows
        ' return, so the single-series export left the event out.
        mDB.ImportTVData(strFile)
        Assert.Equal(1, Count("SELECT * FROM TVSeries WHERE SeriesID = ?", mSeriesID))
        Assert.Equal(0, Count("SELECT * FROM Events"))
    End Sub

    <Fact>
    Public Sub OnlineTVUpdateCountsTheNewSeries()
        AnswerDialogs(Press("btOK"))
        WithUpdateServer(Sub() Click("mnuUpdateTVSeries_Click"))
        ' The tab text carries the series count in parentheses, which is expected to be three
        ' after the update.
        Assert.Equal("TV Series (3)", Find(Of TabControl)("tabColList").TabPages("TV_Shows").Text)
    End Sub

    <Fact>
    Public Sub AndroidMenusShowOnlyWithAndroidSupport()
        Dim mnuExport As ToolStripMenuItem = MenuItem("mnuExportTVAndroid")
        ' The menu is checked through Available, which reflects the item's own setting even while
        ' its menu is not shown. It turns on only after the support flag is written and the
        ' database reloaded.
        Assert.False(mnuExport.Available)
        mDB.WriteDbInfo("AndroidSupport", "1")
        mDB.ReloadDatabase()
        Assert.True(mnuExport.Available)
        Assert.True(MenuItem("mnuImportAndroidChangesFile").Available)
    End Sub

    <Fact>
    Public Sub AndroidTVFileListsEpisodesWithLastWatched()
        Dim strFile As String = Path.Combine(mFolder, "CCVTVAndroid.xml")
        AnswerDialogs(ChooseFile(strFile))
        Click("mnuExportTVAndroid_Click")

        Dim oDoc As New Xml.XmlDocument
        oDoc.Load(strFile)
        Dim oEpisode As Xml.XmlNode = oDoc.SelectSingleNode("/TVCollection/Series[@Title='Space Show']/Episode")
        Assert.Equal(mEpisodeID, oEpisode.Attributes("ID").Value)
        ' LastWatched comes from the seeded watched event, written in year-month-day order.
        Assert.StartsWith("2020-01-01", oEpisode.Attributes("LastWatched").Value)
    End Sub

    <Fact>
    Public Sub AndroidChangesFileSetsRatingAndWatchedDates()
        ' Two users exist, so the import asks which user gets which watched date.
        mDB.AddUser("Ann", "", "")
        mDB.AddUser("Bob", "", "")
        ' Each line holds a tag in braces, a space and a value. {id} names the episode, and the
        ' rating and the two watch dates that follow apply to it.
        Dim strFile As String = NewFile("CCV_SavedChanges.txt", "{id} " & mEpisodeID & vbLf & "{ratingfilm} 8" & vbLf &
                                        "{watcheddate} 2024-03-01 20:00:00" & vbLf & "{watcheddate2} 2024-03-02 21:00:00" & vbLf)
        ' Dialogs answered in order: the file, an OK confirmation, the user picker set to its
        ' second entry, then a closing box.
        AnswerDialogs(ChooseFile(strFile), Press("btOK"),
                      Sub(f)
                          CType(f, CCViewerUI.frmInputCombo).SelectedIndex = 1
                          Press("btOK")(f)
                      End Sub, Answer())
        Click("mnuImportAndroidChangesFile_Click")

        Assert.Equal(8, CInt(mDB.OpenRecordSet("SELECT Film FROM Reviews WHERE ProfileID = ?", mEpisodeID).Rows(0)(0)))
        ' Only events after the seeded one are read, so just the imported dates remain, in time
        ' order.
        Dim dt As DataTable = mDB.OpenRecordSet("SELECT UserID, EventTimeStamp FROM Events WHERE ProfileID = ? AND EventTimeStamp > ? ORDER BY EventTimeStamp", mEpisodeID, New Date(2021, 1, 1))
        ' Each user gets one imported date: the first user the earlier one, the second user the
        ' later one.
        Assert.Equal({"Ann", "Bob"}, dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray)
        Assert.Equal(New Date(2024, 3, 2, 21, 0, 0), CDate(dt.Rows(1)(1)))
    End Sub
#End Region

#Region "My Movies and IMDb"
    <Fact>
    Public Sub MyMoviesTitlesBecomeProfiles()
        ' The titles file holds one title with ID 5, one genre and one actor with a role.
        Dim strFile As String = NewFile("titles.xml", "<Titles><Title><ID>5</ID><LocalTitle>Heat</LocalTitle><SortTitle>Heat</SortTitle><ProductionYear>1995</ProductionYear>" &
                                        "<Barcode>0123</Barcode><Type>DVD</Type><Genres><Genre>Crime</Genre></Genres>" &
                                        "<Persons><Person><Name>Al Pacino</Name><Role>Vincent Hanna</Role><Type>Actor</Type></Person></Persons></Title></Titles>")
        AnswerDialogs(ChooseFile(strFile))
        Click("mnuImportMyMovies_Click")

        Dim tabs As TabControl = Find(Of TabControl)("tabColList")
        Assert.Contains(CType(tabs.TabPages("All").Controls(0), ListView).Items.Cast(Of ListViewItem), Function(i) i.Text = "Heat")
        ' The profile ID is "Key_MM" followed by the file's ID, so 5 gives Key_MM5; the
        ' constructor loads the profile by that ID.
        Dim oHeat As New clsCCVProfile("Key_MM5")
        Assert.Equal(1995, oHeat.ProductionYear)
        Assert.Equal("Vincent Hanna", oHeat.Cast(0).Role)
    End Sub

    <Fact>
    Public Sub BadMyMoviesFileIsReported()
        ' The file is well-formed XML with the wrong root element.
        Dim strBad As String = NewFile("titles.xml", "<Collection/>")
        AnswerDialogs(ChooseFile(strBad), Answer())
        Click("mnuImportMyMovies_Click")
        Assert.Single(mErrors)
    End Sub

    <Theory>
    <InlineData("plot.list", "IMDb Plot", "A crew meets a creature.")>
    <InlineData("taglines.list.gz", "IMDb Taglines", "In space no one can hear you scream.")>
    Public Sub IMDbListIsImportedForTheMatchingProfile(ByVal FileName As String, ByVal InfoName As String, ByVal Value As String)
        Dim strText As String
        If InfoName = "IMDb Plot" Then
            ' A plot entry opens with "MV: title (year)" and ends at the dashed line. Its PL lines
            ' are joined with a space, giving the expected single sentence. Title and year match
            ' the seeded profile.
            strText = "PLOT SUMMARIES LIST" & vbLf & "===================" & vbLf & vbLf & "-------------" & vbLf & "MV: Alien (1979)" & vbLf & vbLf &
                      "PL: A crew meets" & vbLf & "PL: a creature." & vbLf & vbLf & "BY: someone" & vbLf & vbLf & "-------------" & vbLf
        Else
            ' A tagline entry is a "# title (year)" line followed by tab-indented tagline lines.
            strText = "TAG LINES LIST" & vbLf & "==============" & vbLf & vbLf & "# Alien (1979)" & vbLf & vbTab & Value & vbLf & vbLf
        End If
        Dim strFile As String = Path.Combine(mFolder, FileName)
        If FileName.EndsWith(".gz") Then
            ' The .gz case is written through GZipStream, so the import must read compressed
            ' lists. Disposal runs from writer to zip to file, which flushes everything into the
            ' file.
            Using oOut As FileStream = File.Create(strFile), oZip As New GZipStream(oOut, CompressionMode.Compress), oWriter As New StreamWriter(oZip)
                oWriter.Write(strText)
            End Using
        Else
            File.WriteAllText(strFile, strText)
        End If
        ' The first box offers the IMDb download page: No goes straight to the file.
        AnswerDialogs(Answer(DialogResult.No), ChooseFile(strFile))
        Click("mnuImportIMDBData_Click")

        ' Each list type is stored in AdditionalInfo under its own InfoName for the matched
        ' profile.
        Assert.Equal(Value, mDB.OpenRecordSet("SELECT InfoValue FROM AdditionalInfo WHERE ProfileID = ? AND InfoName = ?", mProfileID, InfoName).Rows(0)(0))
    End Sub
#End Region

#Region "Aliases, SQL queries, translation, exchange rates"
    <Fact>
    Public Sub AliasesExportReadsBackThroughImport()
        ' The alias carries a birth year, and the lookup below needs both the name and that year.
        mDB.ExecuteSQL("INSERT INTO Alias (AliasName, CommonName, BirthYear, Comment) VALUES (?, ?, ?, ?)", "Sigourney Weaver", "Susan Weaver", 1949, "")
        Dim strFile As String = Path.Combine(mFolder, "Alias.txt")
        AnswerDialogs(ChooseFile(strFile), Answer())
        Click("mnuExportAliases_Click")
        ' The table is emptied so that only the import can bring the alias back.
        mDB.ExecuteSQL("DELETE FROM Alias")

        AnswerDialogs(ChooseFile(strFile), Answer())
        Click("mnuImportAliases_Click")
        Assert.Equal("Susan Weaver", mDB.GetCommonName("Sigourney Weaver", 1949))
    End Sub

    <Fact>
    Public Sub ChosenSQLQueriesExportReadsBackThroughImport()
        mDB.SaveToDB(New clsCCVSQLQuery With {.Name = "Old films", .Statement = "SELECT * FROM Profiles WHERE ProdYear < 1950", .IsFilter = True})
        mDB.SaveToDB(New clsCCVSQLQuery With {.Name = "All", .Statement = "SELECT * FROM Profiles"})
        Dim strFile As String = Path.Combine(mFolder, "queries.7z")
        AnswerDialogs(Sub(f)
                          Dim oList As ListView = CType(f.Controls.Find("listSelection", True)(0), ListView)
                          ' Unchecking the plain query leaves only the filter query in the export.
                          oList.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "All").Checked = False
                          Press("btOK")(f)
                      End Sub, ChooseFile(strFile))
        Click("mnuExportSQLQueries_Click")
        mDB.ExecuteSQL("DELETE FROM SQLQueries")

        AnswerDialogs(ChooseFile(strFile), Answer())
        Click("mnuImportSQLQueries_Click")
        Dim dt As DataTable = mDB.OpenRecordSet("SELECT Name, IsFilter FROM SQLQueries")
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("Old films", dt.Rows(0)("Name"))
        ' The IsFilter flag survives the export and import.
        Assert.True(CBool(dt.Rows(0)("IsFilter")))
    End Sub

    <Fact>
    Public Sub ExchangeRatesExportReadsBackThroughImport()
        mDB.ExecuteSQL("INSERT INTO CurrencyRates (ExchangeDate, CurrencyID_from, CurrencyID_to, ConversionValue) VALUES (?, ?, ?, ?)", New Date(2024, 1, 1), "USD", "EUR", 0.5)
        Dim strFile As String = Path.Combine(mFolder, "rates.csv")
        AnswerDialogs(ChooseFile(strFile), Answer())
        Click("mnuExportExchangeRates_Click")
        mDB.ExecuteSQL("DELETE FROM CurrencyRates")
        ' The rates are reloaded after the delete, so the in-memory rate is gone before the
        ' import.
        mDB.ReloadExchangeRates()

        AnswerDialogs(ChooseFile(strFile), Answer())
        Click("mnuImportExchangeRates_Click")
        ' The conversion date comes after the rate's date, so 10 at a rate of 0.5 gives 5.
        Assert.Equal(5, mDB.ConvertCurrency("USD", "EUR", 10, New Date(2024, 6, 1)))
    End Sub

    <Fact>
    Public Sub TranslationExportReadsBackThroughImportAndTranslatesTheMenu()
        ' OriginalString keeps the & accelerator prefix, matching the menu text.
        mDB.ExecuteSQL("INSERT INTO Translation (OriginalString, UserString) VALUES (?, ?)", "&Import", "Einlesen")
        Dim strFile As String = Path.Combine(mFolder, "CCVTranslation.xml")
        AnswerDialogs(ChooseFile(strFile))
        Click("mnuExportTranslation_Click")
        mDB.ExecuteSQL("DELETE FROM Translation")

        AnswerDialogs(ChooseFile(strFile), Answer())
        Click("mnuImportTranslation_Click")
        Assert.Equal("Einlesen", mDB.Translation("&Import"))
        Dim mnuUse As ToolStripMenuItem = MenuItem("mnuUseTranslation")
        ' The import switches translation on and applies it to the menu at once.
        Assert.True(mnuUse.Checked)
        Assert.Equal("Einlesen", MenuItem("mnuImport").Text)
    End Sub

    <Fact>
    Public Sub BadTranslationFileIsReported()
        Dim strBad As String = NewFile("bad.xml", "<Translation><String")
        ' Two boxes are answered after the file dialog, and one error is expected.
        AnswerDialogs(ChooseFile(strBad), Answer(), Answer())
        Click("mnuImportTranslation_Click")
        Assert.Single(mErrors)
    End Sub

    <Fact>
    Public Sub TranslationTurnsOnAndOff()
        mDB.ExecuteSQL("INSERT INTO Translation (OriginalString, UserString) VALUES (?, ?)", "&Import", "Einlesen")
        Dim mnuImport As ToolStripMenuItem = MenuItem("mnuImport")
        ' The row was inserted directly, so the toggle itself must read the table: the first click
        ' translates the menu, and the second restores "&Import".
        Click("mnuUseTranslation_Click")
        Assert.Equal("Einlesen", mnuImport.Text)
        Click("mnuUseTranslation_Click")
        Assert.Equal("&Import", mnuImport.Text)
    End Sub

    <Fact>
    Public Sub OnlineTranslationUpdateEnabledTranslatesTheWindow()
        ' OK starts the update, and the box with a Yes button is answered Yes, after which the
        ' window is expected to be translated.
        AnswerDialogs(Press("btOK"), ButtonAnswer("Yes"))
        WithUpdateServer(Sub() Click("mnuUpdateTranslation_Click"))
        ' The first column header of the All list reads "Titel" afterwards.
        Assert.Equal("Titel", CType(Find(Of TabControl)("tabColList").TabPages("All").Controls(0), ListView).Columns(0).Text)
    End Sub

    <Fact>
    Public Sub TranslationTableEditorSavesAndAppliesTheTable()
        mDB.ExecuteSQL("INSERT INTO Translation (OriginalString, UserString) VALUES (?, ?)", "&Export", "Exportieren")
        Click("mnuUseTranslation_Click")
        Assert.Equal("Exportieren", MenuItem("mnuExport").Text)
        AnswerDialogs(Sub(f)
                          ' The table holds only the one row inserted above, so Rows(0) is that
                          ' entry.
                          CType(f, CCViewerUI.frmEditDatatable).Table.Rows(0)("Translation") = "Ausgeben"
                          Press("btOK")(f)
                      End Sub)
        Click("mnuEditTranslation_Click")

        Assert.Equal("Ausgeben", mDB.OpenRecordSet("SELECT UserString FROM Translation WHERE OriginalString = '&Export'").Rows(0)(0))
        ' Saving the editor writes the table and reapplies the translation to the menu.
        Assert.Equal("Ausgeben", MenuItem("mnuExport").Text)
    End Sub

    <Fact>
    Public Sub PriceIsShownConvertedInTheDisplayCurrency()
        mDB.ExecuteSQL("INSERT INTO Currencies (CurrencyID, CurrencyName, CurrencySymbol) VALUES (?, ?, ?)", "EUR", "Euro", "E")
        mDB.ExecuteSQL("INSERT INTO Currencies (CurrencyID, CurrencyName, CurrencySymbol) VALUES (?, ?, ?)", "USD", "US Dollar", "$")
        mDB.ExecuteSQL("INSERT INTO CurrencyRates (ExchangeDate, CurrencyID_from, CurrencyID_to, ConversionValue) VALUES (?, ?, ?, ?)", New Date(2024, 1, 1), "USD", "EUR", 0.5)
        ' The UPDATE assumes the seeded profile already has a PurchaseInfo row; it sets a price of
        ' 12 in USD.
        mDB.ExecuteSQL("UPDATE PurchaseInfo SET Price = ?, CurrencyID = ?, PurchaseDate = ? WHERE ProfileID = ?", 12.0, "USD", New Date(2024, 2, 1), mProfileID)
        ' The reload picks up the currencies and rate inserted directly.
        mDB.ReloadDatabase()
        AnswerDialogs(Sub(f)
                          CType(f.Controls.Find("comboDisplayCurrency", True)(0), ComboBox).SelectedItem = "EUR"
                          Press("btOK")(f)
                      End Sub)
        Click("mnuSettings_Click")

        ShowProfile(mProfileID)
        Dim strTexts As String() = Find(Of Control)("panelGeneralInfo").Controls.Cast(Of Control).Select(Function(c) c.Text).ToArray
        ' 12 at a rate of 0.5 is 6, shown with the Euro symbol, two decimals and the name in
        ' parentheses. String.Format applies the current culture's decimal separator, and the
        ' panel texts go into the failure message.
        Assert.True(strTexts.Contains(String.Format("E{0:0.00} (Euro)", 6.0)), String.Join("|", strTexts))
    End Sub
#End Region

#Region "Users, retailers, currencies, exchange rates"
    <Fact>
    Public Sub EditUsersAndRetailersSaveTheNewRows()
        mDB.ExecuteSQL("INSERT INTO Users (UserID, IsActive) VALUES (?, ?)", "Bob", True)
        Assert.False(mDB.Users.ContainsKey("Ann"))
        ' Neither new key is in the loaded lists yet; after each editor's OK, both must be.
        Assert.False(mDB.Retailers.ContainsKey("Corner Shop"))
        AnswerDialogs(Sub(f)
                          ' The user is added through the grid's new row, as a person would do it,
                          ' while the retailer is added straight into the table.
                          ClickNewRow(f)
                          TypeInCell(f, "UserID", "Ann")
                          Press("btOK")(f)
                      End Sub)
        Click("mnuEditUsers_Click")
        AnswerDialogs(AddRow("Name", "Corner Shop"))
        Click("mnuEditRetailers_Click")
        ' The user inserted directly and the one added in the grid are both saved, read back in
        ' sorted order.
        Assert.Equal({"Ann", "Bob"}, mDB.OpenRecordSet("SELECT UserID FROM Users ORDER BY UserID").Rows.Cast(Of DataRow).Select(Function(r) r(0)).ToArray())
        Assert.True(mDB.Users.ContainsKey("Ann"))
        Assert.True(mDB.Retailers.ContainsKey("Corner Shop"))
    End Sub

    <Fact>
    Public Sub EditCurrenciesKeepsTheEditOfTheRowNeverLeft()
        mDB.ExecuteSQL("INSERT INTO Currencies (CurrencyID, CurrencyName, CurrencySymbol) VALUES (?, ?, ?)", "CHF", "Swiss Franc", "SFr")
        AnswerDialogs(Sub(f)
                          ' The grid stands on the only currency row. The edit is committed but
                          ' the row is never left before OK, and the save must still keep it.
                          TypeInCell(f, "CurrencySymbol", "Fr.")
                          Press("btOK")(f)
                      End Sub)
        Click("mnuEditCurrencies_Click")
        Assert.Equal("Fr.", mDB.Currencies("CHF").Symbol)
    End Sub

    <Fact>
    Public Sub EditExchangeRatesReloadsTheRates()
        ' -1 marks a pair with no rate at all.
        Assert.Equal(-1, mDB.ConvertCurrency("USD", "CHF", 10, New Date(2024, 6, 1)))
        AnswerDialogs(AddRow("ExchangeDate", New Date(2024, 1, 1), "CurrencyID_from", "USD", "CurrencyID_to", "CHF", "ConversionValue", 0.9))
        Click("mnuEditExchangeRates_Click")
        ' 10 at a rate of 0.9 gives 9, compared to 6 decimal places because 0.9 is not exact in
        ' binary.
        Assert.Equal(9, mDB.ConvertCurrency("USD", "CHF", 10, New Date(2024, 6, 1)), 6)
    End Sub
#End Region

#Region "Settings"
    <Fact>
    Public Sub SettingsAreStoredAndTakeEffectAfterOK()
        ' Every profile is marked Ordered, so an Ordered tab should appear once the
        ' collection-type check box is cleared.
        mDB.ExecuteSQL("UPDATE Profiles SET ColType = 'Ordered'")
        mDB.ExecuteSQL("INSERT INTO CurrencyRates (ExchangeDate, CurrencyID_from, CurrencyID_to, ConversionValue) VALUES (?, ?, ?, ?)", New Date(2024, 1, 1), "USD", "EUR", 0.5)
        mDB.ReloadExchangeRates()
        ' The cover path ends in a backslash and is expected back unchanged.
        Dim strCovers As String = Path.Combine(mFolder, "covers") & "\"
        AnswerDialogs(Sub(f)
                          Dim oFind = Function(Name As String) f.Controls.Find(Name, True)(0)
                          For Each strName As String In {"chkAutoExpandBoxsets", "chkIncludeAdditionalInfosInProfilerExport", "chkIncludeAwardsInProfilerExport",
                                                         "checkIncludeEpisodesInProfilerExport", "chkIncludeCoversInExport", "chkUseLastNameFirst", "chkLoanDueOnStartup",
                                                         "chkOnlyIncludeAssignedEpisodes", "chkIncludeBYinAwardsSearch"}
                              CType(oFind(strName), CheckBox).Checked = True
                          Next
                          For Each strName As String In {"chkShowMediaTypeIcon", "chkUseProfilerCollectionTypes", "chkIncludeMovieData", "chkShowCollectionCount"}
                              CType(oFind(strName), CheckBox).Checked = False
                          Next
                          ' Checking the first item of this list is expected to store
                          ' IncludeInOwned as "Ordered".
                          CType(oFind("listIncludeInOwned"), ListView).Items(0).Checked = True
                          oFind("textCoverPath").Text = strCovers
                          oFind("textHeadshotPath").Text = Path.Combine(mFolder, "heads")
                          oFind("textGalleryPath").Text = Path.Combine(mFolder, "gallery")
                          CType(oFind("numLoanPeriod"), NumericUpDown).Value = 21
                          Dim oFont As ComboBox = CType(oFind("comboFont"), ComboBox)
                          ' The last font in the list is picked; the check below compares the
                          ' global with the stored FontName rather than naming a font.
                          oFont.SelectedIndex = oFont.Items.Count - 1
                          CType(oFind("numFontSize"), NumericUpDown).Value = 10.5D
                          CType(oFind("comboDisplayCurrency"), ComboBox).SelectedItem = "EUR"
                          Press("btOK")(f)
                      End Sub)
        Click("mnuSettings_Click")

        ' Checked boxes store "-1" and cleared ones "0", matching CInt of True and False in Visual
        ' Basic.
        Dim oExpected As New Dictionary(Of String, String) From {
            {"ShowMediaIcon", "0"}, {"AutoExpandBoxsets", "-1"}, {"UseProfilerColTypes", "0"}, {"AdditionalInfosInProfilerExport", "-1"},
            {"AwardsInProfilerExport", "-1"}, {"EpisodesInProfilerExport", "-1"}, {"CoversInExport", "-1"}, {"ReverseCreditName", "-1"},
            {"IncludeMovies", "0"}, {"IncludeTV", "-1"}, {"IncludeAssignedEpisodesOnly", "-1"}, {"IncludeBYinAwardsSearch", "-1"},
            {"ShowCollectionCount", "0"}, {"ShowLoanDueOnStartUp", "-1"}, {"LoanDue", "21"}, {"FontSize", "10.5"}, {"DisplayCurrency", "EUR"},
            {"IncludeInOwned", "Ordered"}}
        For Each oEntry As KeyValuePair(Of String, String) In oExpected
            ' The key is part of both sides, so a failed comparison names the setting.
            Assert.Equal(oEntry.Key & "=" & oEntry.Value, oEntry.Key & "=" & mDB.ReadDbInfo(oEntry.Key))
        Next
        Assert.Equal(strCovers, mDB.CoverPath)
        ' The trailing backslash is trimmed, so the comparison holds whether or not the stored
        ' path ends in one.
        Assert.Equal(Path.Combine(mFolder, "heads"), mDB.HeadshotFolderPath.TrimEnd("\"c))
        Assert.Equal(Path.Combine(mFolder, "gallery"), mDB.GalleryPath.TrimEnd("\"c))
        ' In effect: the globals the program reads, and the reload (Profiler's collection types are gone from the tabs).
        Assert.Equal(21, CInt(mGlobals.GetField("intLoanPeriod").GetValue(Nothing)))
        Assert.Equal("EUR", mGlobals.GetField("strDisplayCurrency").GetValue(Nothing))
        Assert.Equal(mDB.ReadDbInfo("FontName"), mGlobals.GetField("strFontName").GetValue(Nothing))
        Assert.True(CBool(mGlobals.GetField("bLastNameFirst").GetValue(Nothing)))
        Dim tabs As TabControl = Find(Of TabControl)("tabColList")
        ' With the collection-type box cleared, the WishList tab is gone and an Ordered tab is
        ' present.
        Assert.False(tabs.TabPages.ContainsKey("WishList"))
        Assert.True(tabs.TabPages.ContainsKey("Ordered"))
    End Sub
#End Region
End Class
