Imports System.Drawing

''' <summary>
''' Report jobs: the SQL query window, charts, the offline HTML export and the cover strips, run
''' through the program's forms and handlers on the DVD Profiler sample import.
''' </summary>
Public Class ReportJobTests
    Inherits MainFormFixture

    ''' <summary>
    ''' Each test starts on a fresh database filled from the sample XML, plus blank images whose
    ''' sizes later tests compute with.
    ''' </summary>
    Public Sub New()
        MyBase.New("ccvreport_", "report.db3")
        ' Covers and Headshots are the image folders, Docs holds the charts, scripts and skins the
        ' forms list, and Export is the HTML target.
        For Each strFolder As String In {"Covers", "Headshots", "Docs/Charts", "Docs/Scripts", "Docs/Skins", "Export"}
            Directory.CreateDirectory(Path.Combine(mFolder, strFolder))
        Next
        ' CoverPath is given a trailing "/", while HeadshotFolderPath is given none.
        mDB.CoverPath = Path.Combine(mFolder, "Covers") & "/"
        mDB.HeadshotFolderPath = Path.Combine(mFolder, "Headshots")
        ' The sample file lives three folders above the test output folder, in Data.
        mDB.ImportProfiler3XML(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "Data", "profiler-sample.xml"))
        ' The 400x130 images serve as covers 0001 and 0002; the 260x130 image serves as cover 0003
        ' and as the headshot whose name carries the birth year 1950.
        Using bmp As New Bitmap(400, 130), bmp2 As New Bitmap(260, 130)
            bmp.Save(Path.Combine(mFolder, "Covers", "0001f.jpg"), Imaging.ImageFormat.Jpeg)
            bmp.Save(Path.Combine(mFolder, "Covers", "0002f.jpg"), Imaging.ImageFormat.Jpeg)
            bmp2.Save(Path.Combine(mFolder, "Covers", "0003f.jpg"), Imaging.ImageFormat.Jpeg)
            bmp2.Save(Path.Combine(mFolder, "Headshots", "John Q. Public(1950).jpg"), Imaging.ImageFormat.Jpeg)
        End Using
        ' The Globals point at this database and at the Docs folder; the fixture restores
        ' DocFolder in Dispose.
        UseDatabase()
        UseDocFolder(Path.Combine(mFolder, "Docs") & "\")
    End Sub

    <Fact>
    Public Sub SqlQueryWindowRunsAnUpdateAndListsTheResultRows()
        Using frm As New CCViewer.frmSQLQueries With {.SQLQueries = mDB.GetSQLQueries}
            frm.Show()
            Dim textSQL As RichTextBox = Find(Of RichTextBox)("textSQL", frm)
            textSQL.Text = "update Profiles set Notes = 'seen' where ProfileID = '0003'"
            ' SendQuery is private and takes no arguments; the first call runs the update, and the
            ' second call lists the rows.
            CallPrivate(frm, "SendQuery")
            textSQL.Text = "SELECT ProfileID, Title, Notes FROM Profiles ORDER BY ProfileID"
            CallPrivate(frm, "SendQuery")

            Dim listResult As ListView = Find(Of ListView)("listQueryResult", frm)
            ' An empty labelError means that neither statement failed.
            Assert.Equal("", Find(Of Label)("labelError", frm).Text)
            Assert.Equal({"ProfileID", "Title", "Notes"}, listResult.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text).ToArray)
            ' The rows follow ORDER BY ProfileID, so 0003, the profile that was updated, is
            ' Items(2).
            Assert.Equal({"0001", "0002", "0003"}, listResult.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray)
            Assert.Equal("Other Film", listResult.Items(2).SubItems(1).Text)
            Assert.Equal("seen", listResult.Items(2).SubItems(2).Text)
            ' A result with a ProfileID column may be saved as a filter.
            Assert.True(Find(Of CheckBox)("chkIsFilter", frm).Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ChartOfASavedQueryBindsTheQueryRowsAsPoints()
        ' The saved query groups profiles by ColType; the sample import gives two Owned profiles
        ' and one WishList profile.
        mDB.SaveToDB(New clsCCVSQLQuery With {.Name = "Per case", .Statement = "SELECT ColType, COUNT(*) AS N FROM Profiles GROUP BY ColType ORDER BY ColType"})
        Using frm As New CCViewer.frmStatistics
            frm.Show()
            ' DoEvents processes the messages left pending after Show before the query list is
            ' read.
            Application.DoEvents()
            Dim listQueries As ListView = Find(Of ListView)("listSQLQueries", frm)
            listQueries.Items(0).Selected = True
            Find(Of ComboBox)("comboSourceX", frm).SelectedItem = "ColType"
            Find(Of ComboBox)("comboSourceY", frm).SelectedItem = "N"

            Dim chart As DataVisualization.Charting.Chart = Find(Of DataVisualization.Charting.Chart)("chart", frm)
            Dim oSeries As DataVisualization.Charting.Series = chart.Series(0)
            Assert.Equal("ColType", oSeries.XValueMember)
            Assert.Equal("N", oSeries.YValueMembers)
            ' Each point is rebuilt as "X=Y" from the bound DataTable, using the column names the
            ' series was given, in row order.
            Dim lstPoints As List(Of String) = CType(chart.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) r(oSeries.XValueMember).ToString & "=" & r(oSeries.YValueMembers).ToString).ToList
            Assert.Equal({"Owned=2", "WishList=1"}, lstPoints.ToArray)

            ' The only series stays.
            CallPrivate(frm, "btRemoveSeries_Click", Nothing, EventArgs.Empty)
            Assert.Equal("N", chart.Series(0).YValueMembers)
        End Using
    End Sub

    <Fact>
    Public Sub ChartOfAScriptBindsTheRowsItAdded()
        ' The script adds 1 per profile under its ProductionYear; the test expects "2001=2" then
        ' "1999=1", with the rows in the order they were first added.
        File.WriteAllText(Path.Combine(mFolder, "Docs", "Scripts", "Per year.ccv-s"), "For Each Profile In CCVDB.GetProfiles()" & vbLf &
                          "    CCVDB.ChartTable.AddValue ""Profiles"", Profile.ProductionYear, 1" & vbLf & "Next")
        ' With no answers given, any modal dialog the script run shows is cancelled and noted in
        ' mUnexpected instead of hanging the test.
        AnswerDialogs()
        Using frm As New CCViewer.frmStatistics
            frm.Show()
            Application.DoEvents()
            Find(Of ListView)("listScripts", frm).Items(0).Selected = True
            ' "Label" is the X column of the table the script filled, and "Profiles" is the series
            ' name passed to AddValue.
            Find(Of ComboBox)("comboSourceX", frm).SelectedItem = "Label"
            Find(Of ComboBox)("comboSourceY", frm).SelectedItem = "Profiles"

            Dim chart As DataVisualization.Charting.Chart = Find(Of DataVisualization.Charting.Chart)("chart", frm)
            Dim oSeries As DataVisualization.Charting.Series = chart.Series(0)
            Dim lstPoints As List(Of String) = CType(chart.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) r(oSeries.XValueMember).ToString & "=" & r(oSeries.YValueMembers).ToString).ToList
            Assert.Equal({"2001=2", "1999=1"}, lstPoints.ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub ChartFileShipsAndShowsItsQuery()
        Using frm As New CCViewer.frmStatistics
            frm.Show()
            Application.DoEvents()
            Dim treeCharts As TreeView = Find(Of TreeView)("treeCharts", frm)
            ' The first child of the first top-level node is expected to be the shipped "Profiles
            ' per Media Type" chart.
            Dim oNode As TreeNode = treeCharts.Nodes(0).Nodes(0)
            Assert.Equal("Profiles per Media Type", oNode.Text)
            ' The handler is called directly with left-click arguments for that node, just as a
            ' mouse click would call it.
            CallPrivate(frm, "treeCharts_NodeMouseClick", treeCharts, New TreeNodeMouseClickEventArgs(oNode, MouseButtons.Left, 1, 0, 0))

            Dim chart As DataVisualization.Charting.Chart = Find(Of DataVisualization.Charting.Chart)("chart", frm)
            Assert.Equal("Profiles per Media Type", chart.Titles(0).Text)
            Assert.Equal(3, CType(chart.DataSource, DataTable).Rows.Count)
        End Using
    End Sub

    ''' <summary>Runs the HTML export with Skin into the Export folder and returns that folder.</summary>
    Private Function ExportHtml(ByVal Skin As String) As String
        ' The export form takes its target and skin from the DbInfo keys HTML_ExportPath and
        ' HTML_Skin, so these are written before the form opens.
        Dim strExport As String = Path.Combine(mFolder, "Export")
        mDB.WriteDbInfo("HTML_ExportPath", strExport)
        mDB.WriteDbInfo("HTML_Skin", Skin)
        Using frm As New CCViewer.frmHTMLExport With {.CCVDB = mDB}
            frm.Show()
            CallPrivate(frm, "btStart_Click", Nothing, EventArgs.Empty)
            ' No main form is shown in these tests, so the fixture's Dispose would not close a
            ' progress form left behind; it is disposed here instead.
            For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) TypeOf f Is CCViewerUI.frmProgress).ToList
                frmOpen.Dispose()
            Next
        End Using
        Return strExport
    End Function

    <Fact>
    Public Sub HtmlExportWritesIndexListAndProfilePagesWithCast()
        Dim strExport As String = ExportHtml("Plain")

        Assert.True(File.Exists(Path.Combine(strExport, "index.html")))
        Assert.Contains("Sample Part One", File.ReadAllText(Path.Combine(strExport, "list.html")))
        Dim strPage As String = File.ReadAllText(Path.Combine(strExport, "Profiles", "0002.html"))
        Assert.Contains("<title>Sample Part One</title>", strPage)
        Assert.Contains("John Q. Public</a> as Hero", strPage)
        ' The page links the headshot with spaces escaped as %20, while the copied file keeps its
        ' plain name.
        Assert.Contains("../Headshots/John%20Q.%20Public(1950).jpg", strPage)
        Assert.True(File.Exists(Path.Combine(strExport, "Headshots", "John Q. Public(1950).jpg")))
        Assert.True(File.Exists(Path.Combine(strExport, "Covers", "0002f.jpg")))
        ' Splitting on "<Check " gives one part more than there are matches, so Length - 1 = 3
        ' means three Check elements.
        Assert.Equal(3, File.ReadAllText(Path.Combine(strExport, "Checks.xml")).Split({"<Check "}, StringSplitOptions.None).Length - 1)
        ' Crosslinks list people, not the cast dividers ([DivGroup] "Main Cast").
        Assert.Contains("'john_q._public':[""0002""]", File.ReadAllText(Path.Combine(strExport, "crosslink", "people-jo.js")))
        ' The keys are lower case with spaces as underscores, in a file named by their first two
        ' letters (john_q._public in people-jo.js), so a divider key would show up as main_cast in
        ' people-ma.js, next to max_maker.
        Assert.DoesNotContain("main_cast", File.ReadAllText(Path.Combine(strExport, "crosslink", "people-ma.js")))
        Assert.Contains("'max_maker':[", File.ReadAllText(Path.Combine(strExport, "crosslink", "people-ma.js")))
    End Sub

    <Fact>
    Public Sub HtmlExportSkinGetsCommonNamesAndZeroBasedDates()
        ' The skin holds three DP tags only: header variables, the cast with common names, and the
        ' crew not as credited.
        Dim strSkin As String = Path.Combine(mFolder, "Docs", "Skins", "Credits")
        Directory.CreateDirectory(strSkin)
        File.WriteAllText(Path.Combine(strSkin, "Skin.html"), "<DP NAME=""HEADER_VARS""><DP NAME=""CAST"" UseCommonName=""Yes""><DP NAME=""CREW"" AsCredited=""No"">")
        ' The Alias rows map each credited name to a common name; the test expects both
        ' replacements in the page.
        mDB.ExecuteSQL("INSERT INTO Alias (AliasName, CommonName, BirthYear) VALUES (?, ?, ?)", "John Q. Public", "Johnny Public", 1950)
        mDB.ExecuteSQL("INSERT INTO Alias (AliasName, CommonName, BirthYear) VALUES (?, ?, ?)", "Max Maker", "M. Maker", 1960)
        ' Profile 0002 is loaded, given a release date and saved again before the export runs.
        Dim oProfile As New clsCCVProfile("0002") With {.ReleaseDate = New Date(2001, 12, 24)}
        mDB.SaveToDB(oProfile)
        Dim strExport As String = ExportHtml("Credits")

        Dim strPage As String = File.ReadAllText(Path.Combine(strExport, "Profiles", "0002.html"))
        ' JavaScript months count from zero, so December 24, 2001 is written as new
        ' Date(2001,11,24).
        Assert.Contains("var DP_ReleaseDate = new Date(2001,11,24);", strPage)
        Assert.Contains("Johnny Public", strPage)
        Assert.Contains("M. Maker", strPage)
    End Sub

    <Fact>
    Public Sub HtmlExportWithANewSkinWritesTheProfilePages()
        Using frmSkin As New CCViewer.frmEditSkin
            frmSkin.Show()
            ' The answer is set up before the click, because the click's input dialog is modal;
            ' TypeIn enters "Mine" and presses OK.
            AnswerDialogs(TypeIn("Mine"))
            CallPrivate(frmSkin, "btNewSkin_Click", Nothing, EventArgs.Empty)
        End Using
        Dim strExport As String = Path.Combine(mFolder, "Export")
        mDB.WriteDbInfo("HTML_ExportPath", strExport)
        Using frm As New CCViewer.frmHTMLExport With {.CCVDB = mDB}
            frm.Show()
            ' Here the skin is picked in the form's combo box; HTML_Skin is not written as
            ' ExportHtml does.
            Find(Of ComboBox)("comboDefaultSkin", frm).SelectedItem = "Mine"
            CallPrivate(frm, "btStart_Click", Nothing, EventArgs.Empty)
            For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) TypeOf f Is CCViewerUI.frmProgress).ToList
                frmOpen.Dispose()
            Next
        End Using

        Assert.True(File.Exists(Path.Combine(strExport, "Profiles", "0002.html")))
    End Sub

    <Fact>
    Public Sub LastWatchedStripPutsTheWatchedCoversSideBySide()
        ' This Watched event for 0003 is what puts its cover into the strip, next to the cover of
        ' 0001.
        mDB.ExecuteSQL("INSERT INTO Events (ProfileID, UserID, EventType, EventTimeStamp, Comment) VALUES (?, ?, ?, ?, ?)", "0003", "", "Watched", New Date(2011, 1, 1), "")
        Dim strStrip As String = Path.Combine(mFolder, "strip.png")
        ' This frmMain is separate from mFrm, so the fixture's Dispose does not see it; it is
        ' disposed after the call.
        Dim frm As New CCViewer.frmMain
        ' The save dialog is answered from a timer: the file name box gets the path, then Save.
        Dim tmrAnswer As New Timer With {.Interval = 300}
        ' The save dialog's buttons can be nested inside panels, so each open form's whole control
        ' tree is walked with a stack.
        AddHandler tmrAnswer.Tick,
            Sub()
                For Each frmDialog As Form In Application.OpenForms
                    Dim lstControls As New List(Of Control)
                    Dim stack As New Stack(Of Control)(frmDialog.Controls.Cast(Of Control))
                    While stack.Count > 0
                        Dim c As Control = stack.Pop()
                        lstControls.Add(c)
                        For Each child As Control In c.Controls
                            stack.Push(child)
                        Next
                    End While
                    Dim btSave As Button = lstControls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Save")
                    ' The save dialog is recognised by its default file name "lastwatched.jpg" in
                    ' the name box, together with a Save button.
                    Dim comboName As ComboBox = lstControls.OfType(Of ComboBox).FirstOrDefault(Function(b) b.Text = "lastwatched.jpg")
                    If btSave IsNot Nothing AndAlso comboName IsNot Nothing Then
                        ' The timer stops before the click, so a later tick cannot answer a second
                        ' time.
                        tmrAnswer.Stop()
                        comboName.Text = strStrip
                        btSave.PerformClick()
                        Exit For
                    End If
                Next
            End Sub
        tmrAnswer.Start()
        ' The timer is started before this call because the save dialog it opens is answered only
        ' by the tick.
        CallPrivate(frm, "mnuCreateLastWatchedPic_Click", Nothing, EventArgs.Empty)
        tmrAnswer.Dispose()
        frm.Dispose()

        ' Covers 400x130 (0001) and 260x130 (0003) at height 65 are 200 and 130 wide, 2 pixels apart.
        Using img As Image = Image.FromFile(strStrip)
            ' At height 65, the 400x130 cover becomes 200 wide and the 260x130 cover 130 wide; 200
            ' + 2 + 130 = 332.
            Assert.Equal(332, img.Width)
            ' Only a lower bound is checked for the height.
            Assert.True(img.Height > 65)
        End Using
    End Sub
End Class
