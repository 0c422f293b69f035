''' <summary>
''' Imports and exports of the data library: each export read back through its import.
''' </summary>
Public Class ImportExportTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a fresh folder under the temp path, because xUnit builds a new instance of
    ''' the class for every test, so databases and cover files never leak from one test into
    ''' another.
    ''' </summary>
    Private ReadOnly mFolder As String = Path.Combine(Path.GetTempPath(), "ccvio_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly mDB As New clsCCVDB
    ''' <summary>
    ''' Collects one message per EVT_ERROR raised by any database the test opens; tests assert it is
    ''' empty, or hold exactly one message when a failure is expected.
    ''' </summary>
    Private ReadOnly mErrors As New List(Of String)
    ''' <summary>
    ''' Climbs three directory levels up from the build output directory to reach the sample
    ''' collection kept in the test project's Data folder.
    ''' </summary>
    Private ReadOnly mSample As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "Data", "profiler-sample.xml")

    Public Sub New()
        Directory.CreateDirectory(mFolder)
        mDB.CreateDatabase(Path.Combine(mFolder, "io.db3"))
        ' The trailing "/" matters because tests build cover file names by plain concatenation,
        ' for example CoverPath & "0001f.jpg".
        mDB.CoverPath = Path.Combine(mFolder, "Covers") & "/"
        ' The message template is filled with its arguments before the exception text is appended,
        ' so a failure shows which item failed and why.
        AddHandler mDB.EVT_ERROR, Sub(sender As Object, e As ProgressEventArgs) mErrors.Add(String.Format(e.Message, e.MessageArguments) & ": " & e.ex.Message)
    End Sub

    ''' <summary>
    ''' The database is closed before the folder is deleted, so its file is not held open during the
    ''' recursive delete.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        mDB.Close()
        Directory.Delete(mFolder, True)
    End Sub

    ''' <summary>
    ''' Creates a second database inside the same temp folder, with its own cover folder, so Dispose
    ''' removes it too. Its errors go to the shared mErrors list, but only the exception text is
    ''' recorded.
    ''' </summary>
    Private Function NewDB(ByVal Name As String) As clsCCVDB
        Dim oDB As New clsCCVDB
        oDB.CreateDatabase(Path.Combine(mFolder, Name))
        oDB.CoverPath = Path.Combine(mFolder, Name & "-covers") & "/"
        AddHandler oDB.EVT_ERROR, Sub(sender As Object, e As ProgressEventArgs) mErrors.Add(e.ex.Message)
        Return oDB
    End Function

    ''' <summary>
    ''' Reads through CurrentDB and through profile constructors that take only an ID, never through
    ''' mDB, so the same checks apply to whichever database CurrentDB refers to when it is called.
    ''' </summary>
    Private Sub AssertSampleProfiles()
        Assert.Empty(mErrors)
        Assert.Equal(3, CurrentDB.GetProfiles().Count)
        Dim oBox As New clsCCVProfile("0001")
        Assert.Equal("Sample Box", oBox.Title)
        Assert.Equal(New Date(2002, 3, 4), oBox.ReleaseDate)
        Assert.Equal(1, oBox.BoxsetChilds.Count)
        Assert.Equal(2, oBox.Events.Count)
        Dim oChild As New clsCCVProfile("0002")
        Assert.Equal("0001", oChild.Parent)
        Assert.Equal("DVD/Blu-ray Disc", oChild.MediaType)
        Assert.Equal(4, oChild.Cast.Count)
        ' The cast keeps divider entries in order: index 0 opens a group and holds the group name
        ' in FullName, and index 3 closes it. The 4 entries are therefore 2 people and 2 markers.
        Assert.Equal("[DivGroup]", oChild.Cast(0).Role)
        Assert.Equal("Main Cast", oChild.Cast(0).FullName)
        Assert.Equal("John Q. Public", oChild.Cast(1).FullName)
        Assert.True(oChild.Cast(2).IsVoice)
        Assert.Equal("[DivEnd]", oChild.Cast(3).Role)
        Assert.Equal("Director", oChild.Crew(0).Role)
        Assert.True(oChild.Features.Contains("SceneAccess"))
        Assert.True(oChild.Features.Contains("Poster"))
        Assert.Equal(8, oChild.Review.Film)
        Assert.Equal("ABC", oChild.Discs(0).DiscIDA)
        Dim oOther As New clsCCVProfile("0003")
        Assert.Equal(9.99, oOther.PurchaseInfo.Price)
        Assert.Equal("USD", oOther.PurchaseInfo.Currency.ID)
    End Sub

    <Fact>
    Public Sub ProfilerImportStoresProfilesWithBoxsetCastAndEvents()
        mDB.ImportProfiler3XML(mSample)
        AssertSampleProfiles()
        ' A Profiler import is expected to record the flag "True" under the key "Profiler3" in the
        ' database info.
        Assert.Equal("True", mDB.ReadDbInfo("Profiler3"))
    End Sub

    <Fact>
    Public Sub ProfilerExportToXmlOr7zCarriesTheCovers()
        mDB.ImportProfiler3XML(mSample)
        Directory.CreateDirectory(mDB.CoverPath)
        ' A three-byte dummy cover for profile 0001 is enough to check that the export copies
        ' cover files along.
        File.WriteAllBytes(mDB.CoverPath & "0001f.jpg", {1, 2, 3})
        For Each strFile As String In {"collection.xml", "collection.7z"}
            mDB.ExportProfiles(Path.Combine(mFolder, strFile), clsCCVDB.CCVExportType.DVDProfiler31, mDB.GetProfiles(), False, True, True, False)
            ' Each format is imported into its own new database, so the second pass cannot pass on
            ' rows left by the first.
            Dim oDB As clsCCVDB = NewDB(strFile & ".db3")
            oDB.ImportProfiler3XML(Path.Combine(mFolder, strFile))
            AssertSampleProfiles()
            Assert.True(File.Exists(oDB.CoverPath & "0001f.jpg"))
            ' oDB is closed and mDB reopened so that the next pass exports from the sample
            ' database again.
            oDB.Close()
            mDB.Open(mDB.DatabasePath)
        Next
    End Sub

    <Fact>
    Public Sub ViewerExportWritesEveryProfile()
        mDB.ImportProfiler3XML(mSample)
        ' A custom title is set directly in SQL so the viewer XML can be checked for it below.
        mDB.ExecuteSQL("UPDATE Profiles SET CustomTitle = ? WHERE ProfileID = ?", "My Box", "0001")
        mDB.ExportViewer(Path.Combine(mFolder, "CCVCollection.7z"), False)
        Dim oDB As clsCCVDB = NewDB("viewer.db3")
        oDB.ImportProfiler3XML(Path.Combine(mFolder, "CCVCollection.7z"))
        ' Reading a viewer export through the Profiler import is expected to fail, raising exactly
        ' one error.
        Assert.Single(mErrors)
        Dim strXml As String = Path.Combine(mFolder, "CCVCollection.xml")
        ' The overload taking a profile list is given an .xml path, so the result can be loaded as
        ' plain XML.
        mDB.ExportViewer(strXml, mDB.GetProfiles(), False)
        Dim oDoc As New Xml.XmlDocument
        oDoc.Load(strXml)
        ' One Profile element is expected per sample profile, and the custom title set above must
        ' appear under profile 0001.
        Assert.Equal(3, oDoc.SelectNodes("/CCVCollection/Profile").Count)
        Assert.Equal("My Box", oDoc.SelectSingleNode("/CCVCollection/Profile[ID='0001']/CustomTitle").InnerText)
    End Sub

    <Fact>
    Public Sub ClipboardCastReadsBackThroughGetCastFromXML()
        Dim oCast As New clsCCVCredits(True)
        oCast.AddCredit(New clsCCVCredit("Episode 1", "[DivEpisode]"))
        Dim oCredit As New clsCCVCredit("Jane Doe", "Lead")
        oCredit.DubbingArtist = "Ann Lee"
        oCredit.IsRegular = True
        oCast.AddCredit(oCredit)
        Dim oStream As New MemoryStream
        Dim w As New Xml.XmlTextWriter(oStream, System.Text.Encoding.UTF8)
        w.WriteStartElement("CastInformation")
        ' The same list is written twice under one root: the Extended form is read back below from
        ' a Cast element and the Base form from an Actors element.
        oCast.WriteXML(w, clsCCVDB.CCVExportType.Extended, False)
        oCast.WriteXML(w, clsCCVDB.CCVExportType.Base, False)
        w.WriteEndElement()
        ' The writer is flushed and the stream rewound, otherwise the document would load from the
        ' stream's end.
        w.Flush()
        oStream.Position = 0
        Dim oDoc As New Xml.XmlDocument
        oDoc.Load(oStream)
        Dim oFromCast As clsCCVCredits = mDB.GetCastFromXML(oDoc.SelectSingleNode("CastInformation/Cast"))
        Dim oFromActors As clsCCVCredits = mDB.GetCastFromXML(oDoc.SelectSingleNode("CastInformation/Actors"))
        ' Both forms keep the divider role and the names. The dubbing artist and the regular flag
        ' are checked only on the Extended form.
        Assert.Equal("[DivEpisode]", oFromActors(0).Role)
        Assert.Equal("Jane Doe", oFromActors(1).FullName)
        Assert.Equal("Ann Lee", oFromCast(1).DubbingArtist)
        Assert.True(oFromCast(1).IsRegular)
    End Sub

    <Fact>
    Public Sub TVCollectionReadsBackWithPersonalRowsOnlyWhenAsked()
        mDB.ExecuteSQL("INSERT INTO TVSeries (SeriesID, Title, IsConcluded) VALUES (?, ?, ?)", "Key_S1", "Show", True)
        ' The overview holds a CRLF so that multi-line text can be checked after the round trip.
        mDB.ExecuteSQL("INSERT INTO Episodes (EpisodeID, EpisodeNo, EpisodeTitle, Season, SeriesID, Overview) VALUES (?, ?, ?, ?, ?, ?)",
                       "Key_E1", 1, "Pilot", "Season 1", "Key_S1", "Line one" & vbCrLf & "line two")
        mDB.ExecuteSQL("INSERT INTO TVCastCrew (Name, Role, Position, EpisodeID, IsCast, IsRegular) VALUES (?, ?, ?, ?, ?, ?)", "Jane Doe", "Lead", 1, "Key_E1", True, True)
        ' The watch event is keyed by the episode ID; it counts as personal data for the export
        ' flag used below.
        mDB.ExecuteSQL("INSERT INTO Events (ProfileID, EventType, EventTimeStamp) VALUES (?, ?, ?)", "Key_E1", "Watched", New Date(2021, 1, 1))
        ' The same series is exported twice: once to 7z without personal rows, and once to XML
        ' with them.
        mDB.ExportTVCollection(Path.Combine(mFolder, "S1.7z"), New List(Of String) From {"Key_S1"}, False)
        mDB.ExportTVCollection(Path.Combine(mFolder, "S1p.xml"), New List(Of String) From {"Key_S1"}, True)
        Dim oDB As clsCCVDB = NewDB("tv.db3")
        oDB.ImportTVData(Path.Combine(mFolder, "S1.7z"))
        ' The export without personal rows must bring in no Events rows.
        Assert.Equal(0, oDB.OpenRecordSet("SELECT * FROM Events").Rows.Count)
        ' Importing the personal export into the same database adds the single event and keeps the
        ' show, the multi-line overview and the regular flag.
        oDB.ImportTVData(Path.Combine(mFolder, "S1p.xml"))
        Assert.Empty(mErrors)
        Dim oShow As clsCCVTVShow = oDB.GetTVShows().ItemByID("Key_S1")
        Assert.True(oShow.IsConcluded)
        Assert.Equal("Line one" & vbCrLf & "line two", oShow.Episodes.Item(0).Overview)
        Assert.True(oShow.Episodes.Item(0).Cast(0).IsRegular)
        Assert.Equal(1, oDB.OpenRecordSet("SELECT * FROM Events").Rows.Count)
    End Sub

    <Fact>
    Public Sub IMDbListIsStoredAsAdditionalInfo()
        mDB.ImportProfiler3XML(mSample)
        Dim strFile As String = Path.Combine(mFolder, "trivia.list")
        ' The list has a header and an underline, then one entry per "# Title (Year)" line. Items
        ' start with "- ", an indented line continues the item before it, and blank lines separate
        ' items. "Other Film (1999)" must end up on profile 0003, and "Unknown (1980)" must be
        ' passed over without an error.
        File.WriteAllLines(strFile, {"TRIVIA LIST", "===========", "", "# Other Film (1999)", "- First fact", "  continued.", "", "- Second fact", "", "# Unknown (1980)", "- Not here"})
        mDB.ImportIMDbData(strFile)
        Assert.Empty(mErrors)
        ' The continuation is joined to its item with a space, and the two facts are separated by
        ' a blank line (two CRLFs).
        Assert.Equal("First fact continued." & vbCrLf & vbCrLf & "Second fact", New clsCCVProfile("0003").AdditionalInfos.InfoValueByName("IMDb Trivia", ""))
    End Sub

    <Fact>
    Public Sub MyMoviesTitleOverwritesProfileWithSameBarcode()
        mDB.ImportProfiler3XML(mSample)
        Dim strFile As String = Path.Combine(mFolder, "titles.xml")
        ' The first title carries a barcode that matches sample profile 0003. The second title has
        ' no barcode and must become a new profile, so the count goes from 3 to 4.
        File.WriteAllText(strFile, "<Titles><Title><ID>7</ID><LocalTitle>Other Film (MM)</LocalTitle><Barcode>0-12345-67890-3</Barcode><ProductionYear>1999</ProductionYear>" &
                          "<Persons><Person><Name>Ann Lee</Name><Type>Actor</Type><Role>Pilot</Role></Person><Person><Name>Max Maker</Name><Type>Director</Type></Person></Persons></Title>" &
                          "<Title><ID>8</ID><LocalTitle>New Film</LocalTitle></Title></Titles>")
        mDB.ImportMyMoviesXML(strFile)
        Assert.Empty(mErrors)
        Dim oProfile As New clsCCVProfile("0003")
        Assert.Equal("Other Film (MM)", oProfile.Title)
        ' An Actor person lands in the cast with its role, and a Director lands in the crew with
        ' "Director" as its role.
        Assert.Equal("Pilot", oProfile.Cast(0).Role)
        Assert.Equal("Director", oProfile.Crew(0).Role)
        Assert.Equal(4, mDB.GetProfiles().Count)
    End Sub

    <Fact>
    Public Sub BackupHoldsDatabaseAndCovers()
        Directory.CreateDirectory(mDB.CoverPath)
        File.WriteAllBytes(mDB.CoverPath & "0001f.jpg", {1, 2, 3})
        Dim intPercent As Integer = 0
        ' Keeps the MaxValue of the last progress event; the backup is expected to end at 100.
        AddHandler mDB.EVT_SET_PROGRESS, Sub(sender As Object, e As ProgressEventArgs) intPercent = e.MaxValue
        mDB.BackupDatabase(Path.Combine(mFolder, "io.ccv-b"))
        ' A zip file names its entries in plain text.
        Dim strZip As String = System.Text.Encoding.ASCII.GetString(File.ReadAllBytes(Path.Combine(mFolder, "io.ccv-b")))
        ' "PK" is the signature that starts every zip file.
        Assert.StartsWith("PK", strZip)
        Assert.Contains("io.db3", strZip)
        Assert.Contains("Covers/0001f.jpg", strZip)
        Assert.Equal(100, intPercent)
    End Sub

    <Fact>
    Public Sub AwardsReadBackFromTextFile()
        mDB.ExecuteSQL("INSERT INTO Awards (Award, [Year], Category, MovieTitle, Won, Nominee, MovieYear) VALUES (?, ?, ?, ?, ?, ?, ?)",
                       "Golden Reel", 2001, "Best Film", "Sample, Part ""One""", True, "Max Maker", 2001)
        mDB.ExportAwards(Path.Combine(mFolder, "awards.csv"), "")
        ' The table is emptied so that the single row found afterwards can only come from the
        ' import.
        mDB.ExecuteSQL("DELETE FROM Awards")
        mDB.ImportAward(Path.Combine(mFolder, "awards.csv"))
        Dim dt As DataTable = mDB.OpenRecordSet("SELECT * FROM Awards")
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("Sample, Part ""One""", dt.Rows(0)("MovieTitle"))
        Assert.True(CBool(dt.Rows(0)("Won")))
    End Sub

    <Fact>
    Public Sub TranslationReplacesTheTable()
        mDB.ExecuteSQL("INSERT INTO Translation (OriginalString, UserString) VALUES (?, ?)", "Finished", "Fertig")
        mDB.ExportTranslation(Path.Combine(mFolder, "CCVTranslation.xml"))
        ' Every translation is overwritten so that only the import can bring "Fertig" back.
        mDB.ExecuteSQL("UPDATE Translation SET UserString = 'x'")
        mDB.ImportTranslation(Path.Combine(mFolder, "CCVTranslation.xml"))
        mDB.UseTranslation = True
        Assert.Equal("Fertig", mDB.GetString("Finished"))
    End Sub

    <Fact>
    Public Sub ImportFailingAfterTheCountStillReportsEveryAnnouncedItem()
        ' -1 shows whether EVT_MAX_VALUE_SET was raised at all.
        Dim intMax As Integer = -1
        Dim intItems As Integer = 0
        AddHandler mDB.EVT_MAX_VALUE_SET, Sub(sender As Object, e As ProgressEventArgs) intMax = e.MaxValue
        AddHandler mDB.EVT_ITEM_PROCESSED, Sub(sender As Object, e As ProgressEventArgs) intItems += 1
        Dim strFile As String = Path.Combine(mFolder, "broken.xml")
        ' The year is too large for a number: the first of the two DVDs fails.
        File.WriteAllText(strFile, "<Collection><DVD><ID>1</ID><ProductionYear>1e10</ProductionYear></DVD><DVD><ID>2</ID></DVD></Collection>")
        mDB.ImportProfiler3XML(strFile)
        Assert.Single(mErrors)
        ' Both DVDs are announced before either is read. The failing first DVD must still raise
        ' its item event, so items and maximum both reach 2 while exactly one error is recorded.
        Assert.Equal(2, intMax)
        Assert.Equal(intMax, intItems)
    End Sub

    <Fact>
    Public Sub ImportRaisesOneItemPerAnnouncedProfile()
        Dim intMax As Integer = -1
        Dim intItems As Integer = 0
        AddHandler mDB.EVT_MAX_VALUE_SET, Sub(sender As Object, e As ProgressEventArgs) intMax = e.MaxValue
        AddHandler mDB.EVT_ITEM_PROCESSED, Sub(sender As Object, e As ProgressEventArgs) intItems += 1
        mDB.ImportProfiler3XML(mSample)
        ' The sample has three profiles, so three are announced and three item events follow.
        Assert.Equal(3, intMax)
        Assert.Equal(intMax, intItems)
    End Sub

End Class
