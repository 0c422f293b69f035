
''' <summary>
''' Database jobs of the main window (open, create, backup, compact, birth years) and the collection
''' imports and exports, run through frmMain's own handlers on files made here; dialogs are
''' answered from a timer.
''' </summary>
Public Class DatabaseJobTests
    Inherits MainFormFixture

    ''' <summary>
    ''' The fixture base gets a name prefix and a database file name. The constructor then makes
    ''' sure the desktop folder exists, writes the overview setting and shows the main window, in
    ''' that order.
    ''' </summary>
    Public Sub New()
        MyBase.New("ccvdbjobs_", "jobs.db3")
        ' Mono's file dialogs fall back to the desktop folder when the folder they remember (an
        ' earlier test's) is gone, and stop with a message when that is missing too.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        ' This is written to the database before ShowMainForm, so the setting is already stored as
        ' "0" when the window first appears.
        mDB.WriteDbInfo("ShowOverview", "0")
        ShowMainForm()
    End Sub

#Region "Helpers"
    ''' <summary>Types the file name into a file dialog and presses Open/Save.</summary>
    Private Function FileAnswer(ByVal FileName As String) As Action(Of Form)
        ' The lambda runs later, on the dialog form handed to it, so FileName is captured here and
        ' not used yet.
        Return Sub(f As Form)
                   ' The name box is the first combo box with DropDown style, and the button is
                   ' matched by caption, so one answer serves both open and save dialogs.
                   Dim comboName As ComboBox = f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                   Dim btOpen As Button = f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save")
                   ' A folder name first moves the dialog there (the one it remembers may be gone).
                   comboName.Text = Path.GetDirectoryName(FileName)
                   btOpen.PerformClick()
                   ' After the folder step, the full path is entered and the same button is
                   ' pressed again, which picks the file itself.
                   comboName.Text = FileName
                   btOpen.PerformClick()
               End Sub
    End Function

    ''' <summary>The job's progress window has reached its end: OK is enabled and closes it.</summary>
    Private Sub AssertProgressCloses()
        ' Last() takes the most recently opened progress window. It throws when none is open,
        ' which fails the test.
        Dim oProgress As CCViewerUI.frmProgress = Application.OpenForms.OfType(Of CCViewerUI.frmProgress)().Last()
        Dim btOK As Button = Find(Of Button)("btOK", oProgress)
        ' PerformClick does nothing on a disabled button, so checking Enabled first is what shows
        ' that the job reached its end and did not stop partway.
        Assert.True(btOK.Enabled)
        btOK.PerformClick()
        ' DoEvents lets the close be processed before the list of open forms is checked.
        Application.DoEvents()
        Assert.DoesNotContain(oProgress, Application.OpenForms.OfType(Of CCViewerUI.frmProgress)())
    End Sub

    ''' <summary>
    ''' This reads the texts of the first control of the named tab page and sorts them, so
    ''' assertions don't depend on display order. After the sample import, three profiles give only
    ''' {"Single Film", "Trilogy Box"} here.
    ''' </summary>
    Private Function ListTitles(ByVal TabName As String) As List(Of String)
        Dim tabs As TabControl = Find(Of TabControl)("tabColList")
        Return CType(tabs.TabPages(TabName).Controls(0), ListView).Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).OrderBy(Function(s) s).ToList()
    End Function

    ''' <summary>A small DVD Profiler collection: a boxset with a child, cast with a divider, two events.</summary>
    Private Function WriteCollection(ByVal Name As String) As String
        ' The collection file is written into mFolder under the given name, and its full path is
        ' returned for the file dialog.
        Dim strFile As String = Path.Combine(mFolder, Name)
        ' B1 is a boxset whose Contents names C1, and C1 names B1 as its parent. C1's cast holds a
        ' Group divider, Ada Stone, an EndDiv and Carl Wood born 1980. S1 is a wish-list Blu-ray
        ' with a price and another Carl Wood born 1955.
        Dim xCollection As XElement =
            <Collection>
                <DVD>
                    <ID>B1</ID>
                    <MediaTypes><DVD>true</DVD><HDDVD>false</HDDVD><BluRay>false</BluRay></MediaTypes>
                    <CollectionType IsPartOfOwnedCollection="True">Owned</CollectionType>
                    <Title>Trilogy Box</Title><SortTitle>Trilogy Box</SortTitle><ProductionYear>2003</ProductionYear>
                    <Genres><Genre>Action</Genre></Genres>
                    <BoxSet><Parent></Parent><Contents><Content>C1</Content></Contents></BoxSet>
                    <Events>
                        <Event><EventType>Watched</EventType><Note>premiere</Note><Timestamp>2011-05-06T20:00:00</Timestamp><User FirstName="Ann" LastName="Lee"/></Event>
                        <Event><EventType>Returned</EventType><Note></Note><Timestamp>2011-06-07T09:00:00</Timestamp><User FirstName="Bob" LastName="Roe"/></Event>
                    </Events>
                    <LoanInfo><Loaned>true</Loaned><Due>2011-07-01</Due><User FirstName="Bob" LastName="Roe"/></LoanInfo>
                    <Locks><Entire>false</Entire><Covers>true</Covers></Locks>
                </DVD>
                <DVD>
                    <ID>C1</ID>
                    <MediaTypes><DVD>true</DVD><HDDVD>false</HDDVD><BluRay>false</BluRay></MediaTypes>
                    <CollectionType IsPartOfOwnedCollection="True">Owned</CollectionType>
                    <Title>First Chapter</Title><SortTitle>First Chapter</SortTitle><ProductionYear>2001</ProductionYear>
                    <Studios><Studio>North Films</Studio></Studios>
                    <Audio><AudioTrack><AudioContent>German</AudioContent><AudioFormat>DTS</AudioFormat><AudioChannels>5.1</AudioChannels></AudioTrack></Audio>
                    <Subtitles><Subtitle>Dutch</Subtitle></Subtitles>
                    <Actors>
                        <Divider Caption="Heroes" Type="Group"/>
                        <Actor FirstName="Ada" MiddleName="" LastName="Stone" BirthYear="1970" Role="Captain" Voice="False" Uncredited="False"/>
                        <Divider Caption="" Type="EndDiv"/>
                        <Actor FirstName="Carl" MiddleName="" LastName="Wood" BirthYear="1980" Role="Pilot" Voice="False" Uncredited="True"/>
                    </Actors>
                    <Credits><Credit FirstName="Dora" LastName="Vale" CreditType="Writing" CreditSubtype="Screenwriter"/></Credits>
                    <Discs><Disc><DescriptionSideA>Feature</DescriptionSideA><DiscIDSideA>D1</DiscIDSideA><Location>Box</Location><Slot>1</Slot></Disc></Discs>
                    <BoxSet><Parent>B1</Parent><Contents/></BoxSet>
                    <Tags><Tag Name="Space" FullName="Theme/Space"/></Tags>
                </DVD>
                <DVD>
                    <ID>S1</ID>
                    <MediaTypes><DVD>false</DVD><HDDVD>false</HDDVD><BluRay>true</BluRay></MediaTypes>
                    <CollectionType IsPartOfOwnedCollection="False">Wish List</CollectionType>
                    <Title>Single Film</Title><SortTitle>Single Film</SortTitle><ProductionYear>1995</ProductionYear>
                    <Actors><Actor FirstName="Carl" LastName="Wood" BirthYear="1955" Role="Father"/></Actors>
                    <PurchaseInfo><PurchasePrice DenominationType="EUR" DenominationDesc="E">12.5</PurchasePrice><PurchasePlace>Market</PurchasePlace><PurchaseDate>2012-01-02</PurchaseDate></PurchaseInfo>
                </DVD>
            </Collection>
        File.WriteAllText(strFile, xCollection.ToString())
        Return strFile
    End Function

    ''' <summary>File > Import > DVD Profiler of a collection file, with its progress window closed.</summary>
    Private Sub ImportCollection(ByVal FileName As String)
        ' Answers are registered before the click, because the handler opens its file dialog while
        ' it runs.
        AnswerDialogs(FileAnswer(FileName))
        Click("mnuImportProfiler3_Click")
        AssertProgressCloses()
    End Sub
#End Region

    <Fact>
    Public Sub ProfilerImportFillsTheLists()
        ImportCollection(WriteCollection("collection.xml"))

        ' The boxset child C1 is imported but not listed under All, so only two titles appear, in
        ' sorted order.
        Assert.Equal({"Single Film", "Trilogy Box"}, ListTitles("All"))
        Dim oChild As New clsCCVProfile("C1")
        Assert.Equal("B1", oChild.Parent)
        ' The Group divider becomes a cast entry of its own at index 0 with Role "[DivGroup]",
        ' which moves Ada Stone to index 1.
        Assert.Equal("[DivGroup]", oChild.Cast(0).Role)
        Assert.Equal("Ada Stone", oChild.Cast(1).FullName)
        ' Both events of B1 are kept, including the one with an empty Note.
        Assert.Equal(2, New clsCCVProfile("B1").Events.Count)
        ' The price is read from PurchasePrice's text, 12.5, whatever its denomination attributes
        ' hold.
        Assert.Equal(12.5, New clsCCVProfile("S1").PurchaseInfo.Price)
    End Sub

    <Fact>
    Public Sub MalformedCollectionIsReported()
        Dim strFile As String = Path.Combine(mFolder, "broken.xml")
        ' The DVD element is never closed, so this text is not well-formed XML.
        File.WriteAllText(strFile, "<Collection><DVD><ID>1</ID></Collection>")
        Dim lstMessages As New List(Of String)
        ' Answers come in order: first the file dialog, then the error message, whose text is
        ' collected in lstMessages.
        AnswerDialogs(FileAnswer(strFile), ButtonAnswer("OK", lstMessages))
        Click("mnuImportProfiler3_Click")
        AssertProgressCloses()

        ' Exactly one message appears and it names the file. The progress window still reaches its
        ' end, and nothing is listed.
        Assert.Contains("broken.xml", Assert.Single(lstMessages))
        Assert.Empty(ListTitles("All"))
    End Sub

    <Fact>
    Public Sub OpenDatabaseShowsItsProfiles()
        ' A second database is built directly through clsCCVDB and closed before the window is
        ' asked to open it.
        Dim strOther As String = Path.Combine(mFolder, "other.db3")
        Dim oOther As New clsCCVDB
        oOther.CreateDatabase(strOther)
        oOther.SaveToDB(New clsCCVProfile With {.Title = "Other Film", .SortTitle = "Other Film"})
        ' This gives the opened database the same overview setting as the fixture's own.
        oOther.WriteDbInfo("ShowOverview", "0")
        oOther.Close()

        AnswerDialogs(FileAnswer(strOther))
        Click("mnuOpenDatabase_Click")

        ' mDB now points at the opened file, so the fixture's database object follows the window's
        ' choice.
        Assert.Equal(strOther, mDB.DatabasePath)
        Assert.Equal({"Other Film"}, ListTitles("All"))
        ' Opening also leaves a file with the same base name and the extension .ccv-db next to the
        ' database.
        Assert.True(File.Exists(Path.Combine(mFolder, "other.ccv-db")))
    End Sub

    <Fact>
    Public Sub OpenOfAnAccessDatabaseIsReported()
        Dim strMdb As String = Path.Combine(mFolder, "old.mdb")
        ' An empty file with the .mdb extension is enough for the open to be refused and reported
        ' by name.
        File.WriteAllText(strMdb, "")
        Dim lstMessages As New List(Of String)
        AnswerDialogs(FileAnswer(strMdb), ButtonAnswer("OK", lstMessages))
        Click("mnuOpenDatabase_Click")

        Assert.Contains("old.mdb", Assert.Single(lstMessages))
        Assert.False(mDB.IsDBOpen)
    End Sub

    <Fact>
    Public Sub NewDatabaseReplacesTheShownOne()
        ' The import comes first, so the old database has profiles that the new one must not show.
        ImportCollection(WriteCollection("collection.xml"))
        Dim strNew As String = Path.Combine(mFolder, "new.db3")

        AnswerDialogs(FileAnswer(strNew))
        Click("mnuNewDatabase_Click")

        Assert.Equal(strNew, mDB.DatabasePath)
        Assert.Empty(ListTitles("All"))
        ' The new file has a Profiles table, and it is empty.
        Assert.Equal(0, mDB.OpenRecordSet("SELECT * FROM Profiles").Rows.Count)
        Assert.True(File.Exists(Path.Combine(mFolder, "new.ccv-db")))
    End Sub

    <Fact>
    Public Sub BackupHoldsAUsableDatabase()
        ImportCollection(WriteCollection("collection.xml"))
        ' The backup is later opened as a zip archive, holding the database under its own name,
        ' jobs.db3.
        Dim strFile As String = Path.Combine(mFolder, "jobs.ccv-b")

        AnswerDialogs(FileAnswer(strFile))
        Click("mnuBackupDatabase_Click")
        AssertProgressCloses()

        IO.Compression.ZipFile.ExtractToDirectory(strFile, Path.Combine(mFolder, "restore"))
        Dim oRestored As New clsCCVDB
        oRestored.Open(Path.Combine(mFolder, "restore", "jobs.db3"))
        ' Three rows are expected, B1, C1 and S1, since the child is stored even though it isn't
        ' listed.
        Assert.Equal(3, oRestored.OpenRecordSet("SELECT * FROM Profiles").Rows.Count)
        oRestored.Close()
    End Sub

    <Fact>
    Public Sub CompactShrinksTheFile()
        ' 100 rows of 10000 characters add about 1,000,000 characters. Deleting them leaves that
        ' space unused inside the file for compacting to give back.
        For i As Integer = 1 To 100
            mDB.ExecuteSQL("INSERT INTO AdditionalInfo (ProfileID, InfoName, InfoValue) VALUES (?, ?, ?)", "P" & i, "Note", New String("x"c, 10000))
        Next
        mDB.ExecuteSQL("DELETE FROM AdditionalInfo")
        Dim lngBefore As Long = New FileInfo(mPath).Length

        AnswerDialogs(ButtonAnswer("OK"))
        Click("mnuCompactDatabase_Click")

        ' The file must shrink below half its size before compacting, and the database must still
        ' be open afterwards.
        Assert.True(New FileInfo(mPath).Length < lngBefore \ 2)
        Assert.True(mDB.IsDBOpen)
    End Sub

    <Fact>
    Public Sub RemoveUnneededBirthYearsKeepsNamesakesApart()
        ImportCollection(WriteCollection("collection.xml"))

        ' The confirmation is answered Yes, so the job runs and ends with its progress window.
        AnswerDialogs(ButtonAnswer("Yes"))
        Click("mnuRemoveUnneededBirthYears_Click")
        AssertProgressCloses()

        Dim oChild As New clsCCVProfile("C1")
        ' In C1, index 0 is the divider, 1 Ada Stone, 2 the EndDiv and 3 Carl Wood. Ada's 1970
        ' becomes 0, while both Carl Woods keep 1980 and 1955, because their years tell the two
        ' namesakes apart.
        Assert.Equal(0, oChild.Cast(1).BirthYear)
        Assert.Equal(1980, oChild.Cast(3).BirthYear)
        Assert.Equal(1955, New clsCCVProfile("S1").Cast(0).BirthYear)
    End Sub

    <Fact>
    Public Sub ProfilerExportWithCoversReadsBackIntoANewDatabase()
        ' Both export settings are written as "-1" before exporting. The checks at the end confirm
        ' that covers and additional infos come back.
        mDB.WriteDbInfo("CoversInExport", "-1")
        mDB.WriteDbInfo("AdditionalInfosInProfilerExport", "-1")
        ' CoverPath ends with a slash because file names are appended to it directly, as in
        ' CoverPath & "B1f.jpg".
        mDB.CoverPath = Path.Combine(mFolder, "Covers") & "/"
        Directory.CreateDirectory(mDB.CoverPath)
        ' B1f.jpg is the file whose presence under the second cover folder is asserted after the
        ' round trip.
        File.WriteAllBytes(mDB.CoverPath & "B1f.jpg", {1, 2, 3})
        ' The info row for S1 is inserted before the import that creates S1.
        mDB.ExecuteSQL("INSERT INTO AdditionalInfo (ProfileID, InfoName, InfoValue) VALUES (?, ?, ?)", "S1", "IMDb", "tt001")
        ImportCollection(WriteCollection("collection.xml"))
        Dim strFile As String = Path.Combine(mFolder, "collection.zip")

        AnswerDialogs(FileAnswer(strFile))
        Click("mnuExportProfiler3_Click")
        AssertProgressCloses()
        ' A new database replaces the exported one. Its overview setting is written again, and it
        ' gets a separate cover folder, so the cover checked below can only come from the zip.
        AnswerDialogs(FileAnswer(Path.Combine(mFolder, "copy.db3")))
        Click("mnuNewDatabase_Click")
        mDB.WriteDbInfo("ShowOverview", "0")
        mDB.CoverPath = Path.Combine(mFolder, "CopyCovers") & "/"
        ImportCollection(strFile)

        Assert.Equal({"Single Film", "Trilogy Box"}, ListTitles("All"))
        Assert.Equal("B1", New clsCCVProfile("C1").Parent)
        Assert.Equal("tt001", New clsCCVProfile("S1").AdditionalInfos.InfoValueByName("IMDb", ""))
        ' The cover exists under CopyCovers only if the import took it out of the exported zip.
        Assert.True(File.Exists(mDB.CoverPath & "B1f.jpg"))
    End Sub

    <Fact>
    Public Sub ProfilerTwoAndThreeExportsWriteTheirFormats()
        ImportCollection(WriteCollection("collection.xml"))
        Dim strLatest As String = Path.Combine(mFolder, "latest.xml")
        ' The Profiler 3 export is written under a .7z name and then imported back into a fresh
        ' database.
        Dim strV31 As String = Path.Combine(mFolder, "v31.7z")

        AnswerDialogs(FileAnswer(strLatest))
        Click("mnuExportProfiler2_Click")
        AssertProgressCloses()
        AnswerDialogs(FileAnswer(strV31))
        Click("mnuExportProfiler3_Click")
        AssertProgressCloses()
        AnswerDialogs(FileAnswer(Path.Combine(mFolder, "copy.db3")))
        Click("mnuNewDatabase_Click")
        mDB.WriteDbInfo("ShowOverview", "0")
        ImportCollection(strV31)

        Dim oDoc As New Xml.XmlDocument
        oDoc.Load(strLatest)
        ' The Profiler 2 export writes an UltraHD element for each of the three DVD elements.
        Assert.Equal(3, oDoc.SelectNodes("/Collection/DVD/MediaTypes/UltraHD").Count)
        Assert.Equal({"Single Film", "Trilogy Box"}, ListTitles("All"))
        ' After importing the Profiler 3 file, no profile has a Medium containing "Ultra".
        Assert.Equal(0, mDB.OpenRecordSet("SELECT * FROM Profiles WHERE Medium LIKE '%Ultra%'").Rows.Count)
    End Sub

    <Fact>
    Public Sub ExportOfAnEmptyCollectionEndsItsProgress()
        ' Nothing was imported, so the export runs on an empty collection and its progress window
        ' must still reach its end.
        AnswerDialogs(FileAnswer(Path.Combine(mFolder, "empty.xml")))
        Click("mnuExportProfiler3_Click")
        AssertProgressCloses()

        Dim oDoc As New Xml.XmlDocument
        oDoc.Load(Path.Combine(mFolder, "empty.xml"))
        ' The written file still loads as XML, with no DVD elements.
        Assert.Equal(0, oDoc.SelectNodes("/Collection/DVD").Count)
    End Sub

    <Fact>
    Public Sub ViewerExportWritesTheFlaggedProfile()
        ImportCollection(WriteCollection("collection.xml"))
        Dim tabs As TabControl = Find(Of TabControl)("tabColList")
        Dim listAll As ListView = CType(tabs.TabPages("All").Controls(0), ListView)
        ' The Single Film row is made the focused item before the flag command. The export that
        ' follows must hold S1 alone.
        listAll.FocusedItem = listAll.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "Single Film")
        Click("mnuFlagProfile_Click")
        Dim strFile As String = Path.Combine(mFolder, "CCVCollection.xml")

        AnswerDialogs(FileAnswer(strFile))
        Click("mnuExportViewerCollection_Click")
        AssertProgressCloses()

        Dim oDoc As New Xml.XmlDocument
        oDoc.Load(strFile)
        Assert.Equal("S1", oDoc.SelectSingleNode("/CCVCollection/Profile/ID").InnerText)
        ' Exactly one Profile element is written, so only the flagged profile goes out.
        Assert.Equal(1, oDoc.SelectNodes("/CCVCollection/Profile").Count)
    End Sub

    <Fact>
    Public Sub DatabaseTablesImportReplacesAllData()
        ImportCollection(WriteCollection("collection.xml"))
        Dim strFile As String = Path.Combine(mFolder, "CCV_DatabaseTables.7z")
        AnswerDialogs(FileAnswer(strFile))
        Click("mnuExportDatabaseTables_Click")
        AssertProgressCloses()
        ' After exporting, S1 is deleted and a new profile is added. Importing the tables must
        ' restore the exported state, bringing S1 back and dropping "Added Later".
        mDB.ExecuteSQL("DELETE FROM Profiles WHERE ProfileID = ?", "S1")
        mDB.SaveToDB(New clsCCVProfile With {.Title = "Added Later", .SortTitle = "Added Later"})

        ' The confirmation is answered Yes first, and then the file dialog gets the exported
        ' archive.
        AnswerDialogs(ButtonAnswer("Yes"), FileAnswer(strFile))
        Click("mnuImportTables_Click")
        AssertProgressCloses()

        Assert.Equal({"Single Film", "Trilogy Box"}, ListTitles("All"))
        ' The restored data keeps cast order, with Ada Stone still at index 1 behind the divider.
        Assert.Equal("Ada Stone", New clsCCVProfile("C1").Cast(1).FullName)
    End Sub

    <Fact>
    Public Sub AdditionalInfosExportOneNameOrAll()
        ' Two infos with different names on two profiles, so a single-name export and a full
        ' export differ in count.
        mDB.ExecuteSQL("INSERT INTO AdditionalInfo (ProfileID, InfoName, InfoValue) VALUES (?, ?, ?)", "B1", "IMDb", "tt001")
        mDB.ExecuteSQL("INSERT INTO AdditionalInfo (ProfileID, InfoName, InfoValue) VALUES (?, ?, ?)", "S1", "Note", "x")
        Dim strOne As String = Path.Combine(mFolder, "one.xml")
        Dim strAll As String = Path.Combine(mFolder, "all.xml")

        ' Each pair holds the combo index to pick and the file to write. Here index 2 exports only
        ' the "Note" entries, and index 0 exports both.
        For Each oRun As KeyValuePair(Of Integer, String) In {New KeyValuePair(Of Integer, String)(2, strOne), New KeyValuePair(Of Integer, String)(0, strAll)}
            ' The first dialog is a frmInputCombo. Its SelectedIndex is set and then it is
            ' answered with OK, followed by the file dialog and a closing OK message.
            AnswerDialogs(Sub(f As Form)
                              CType(f, CCViewerUI.frmInputCombo).SelectedIndex = oRun.Key
                              ButtonAnswer("OK")(f)
                          End Sub, FileAnswer(oRun.Value), ButtonAnswer("OK"))
            Click("mnuExportAdditionalInfo_Click")
        Next

        Dim oDoc As New Xml.XmlDocument
        oDoc.Load(strOne)
        Assert.Equal("x", oDoc.SelectSingleNode("/AdditionalInfos/Info[@InfoName='Note']/@InfoValue").Value)
        Assert.Equal(1, oDoc.SelectNodes("/AdditionalInfos/Info").Count)
        oDoc.Load(strAll)
        Assert.Equal(2, oDoc.SelectNodes("/AdditionalInfos/Info").Count)
    End Sub

    <Fact>
    Public Sub AdditionalInfosExportCancelledSaysNothing()
        ' OK passes the first dialog and Cancel closes the file dialog. mUnexpected must then be
        ' empty, meaning no further dialog came up after the cancel.
        AnswerDialogs(ButtonAnswer("OK"), Answer(DialogResult.Cancel))
        Click("mnuExportAdditionalInfo_Click")
        Assert.Empty(mUnexpected)
    End Sub
End Class
