Imports System.IO.Compression

Partial Public Class clsCCVDB

    ' Progress of the running import/export: what was announced and what was reported so far.
    Private mProgressMax As Integer
    ''' <summary>
    ''' Counts ProgressItem calls since ProgressStart. ProgressFinish compares it with mProgressMax
    ''' to know how many item events are still owed to the listener.
    ''' </summary>
    Private mProgressDone As Integer

    ''' <summary>
    ''' Tables of one episode or series besides its own row: table, key column and whether the
    ''' rows are personal (written to a TV collection file only with IncludePersonal).
    ''' </summary>
    Private Shared ReadOnly mEpisodeTables As String(,) = {
        {"TVCastCrew", "EpisodeID", ""}, {"Locks", "ProfileID", ""}, {"Features", "ProfileID", ""},
        {"Genres", "ProfileID", ""}, {"Subtitles", "ProfileID", ""}, {"Studios", "ProfileID", ""},
        {"AudioFormats", "ProfileID", ""}, {"VideoFormat", "ProfileID", ""}, {"AdditionalInfo", "ProfileID", ""},
        {"MetaInfo", "ProfileID", ""}, {"Events", "ProfileID", "P"}, {"Reviews", "ProfileID", "P"},
        {"Tags", "ProfileID", "P"}, {"Profile2Episodes", "EpisodeID", "P"}}

#Region "Progress"

    ''' <summary>
    ''' Call before the first ProgressItem of a run. It resets both counters, so starting a new run
    ''' forgets any steps still open from an earlier one. Example: ProgressStart(3) announces 3
    ''' steps.
    ''' </summary>
    Private Sub ProgressStart(ByVal Count As Integer)
        mProgressMax = Count
        mProgressDone = 0
        ' Nothing to do still ends the progress window: one step announced and reported.
        RaiseEventMaxValueSet(Math.Max(Count, 1))
        If Count = 0 Then RaiseEventItemProcessed("")
    End Sub

    ''' <summary>
    ''' One step toward the announced maximum. The name goes to the listener, and an empty name is
    ''' used for filler steps.
    ''' </summary>
    Private Sub ProgressItem(ByVal ItemName As String)
        mProgressDone += 1
        RaiseEventItemProcessed(ItemName)
    End Sub

    ''' <summary>
    ''' After a failure: reports the items still open so that the progress window can close.
    ''' </summary>
    Private Sub ProgressFinish()
        ' Tops up the missing steps. Example: max 10 and done 4 give six empty item events, then
        ' the counters reset to 0 and 100 percent is sent. A second call right after sends no
        ' items.
        While mProgressDone < mProgressMax
            ProgressItem("")
        End While
        mProgressMax = 0
        mProgressDone = 0
        RaiseEventSetProgress(100)
    End Sub

#End Region

#Region "Helpers"

    ''' <summary>
    ''' Column names and .NET types of a table, from the schema.
    ''' </summary>
    Friend Function GetTableColumns(ByVal Table As String) As Dictionary(Of String, Type)
        ' Keys are case-insensitive so that record names read from files match the schema
        ' regardless of case. InsertRecord relies on this for its ContainsKey check.
        Dim dicColumns As New Dictionary(Of String, Type)(StringComparer.OrdinalIgnoreCase)
        ' mSchema entries have the form "Table:col1,col2,...". Every entry whose name before the
        ' colon matches Table, ignoring case, adds its columns. The trailing colon in the prefix
        ' keeps a table name from matching a longer one.
        For Each strTable As String In mSchema
            If Not strTable.StartsWith(Table & ":", StringComparison.OrdinalIgnoreCase) Then Continue For
            For Each strColumn As String In strTable.Split(":"c)(1).Split(","c)
                ' A trailing '+' is removed before the type mark is read. Example: "Count%+"
                ' becomes "Count%", which gives Integer.
                strColumn = strColumn.TrimEnd("+"c)
                Dim oType As Type = GetType(String)
                ' The last character picks the type: % or ! gives Integer, ? gives Boolean, @
                ' gives Date, # gives Double, and anything else stays String. Example: "Price#"
                ' becomes key "Price" of type Double.
                Select Case strColumn.Substring(strColumn.Length - 1)
                    Case "%", "!" : oType = GetType(Integer)
                    Case "?" : oType = GetType(Boolean)
                    Case "@" : oType = GetType(Date)
                    Case "#" : oType = GetType(Double)
                End Select
                ' All trailing marks, including '*', are stripped from the key. If a column name
                ' appears twice, the later entry's type wins.
                dicColumns(strColumn.TrimEnd("%"c, "?"c, "@"c, "#"c, "*"c, "!"c)) = oType
            Next
        Next
        Return dicColumns
    End Function

    Friend Function GetTableNames() As List(Of String)
        Dim lstTables As New List(Of String)
        For Each strTable As String In mSchema
            ' The table name is the text before the first colon. The order follows mSchema, and
            ' both the database export and ImportTables process tables in this order.
            lstTables.Add(strTable.Split(":"c)(0))
        Next
        Return lstTables
    End Function

    ''' <summary>
    ''' An XML writer that keeps line breaks and tabs in attribute values.
    ''' </summary>
    Private Shared Function CreateXmlWriter(ByVal FileName As String) As XmlWriter
        Dim oSettings As New XmlWriterSettings
        oSettings.Indent = True
        ' UTF-8 without a byte order mark.
        oSettings.Encoding = New System.Text.UTF8Encoding(False)
        ' Entitize writes CR, LF and tab inside attribute values as character references. XML
        ' attribute normalization would otherwise turn them into spaces when the file is read
        ' back.
        oSettings.NewLineHandling = NewLineHandling.Entitize
        Return XmlWriter.Create(FileName, oSettings)
    End Function

    ''' <summary>
    ''' One row as an element with a attribute per non-NULL column.
    ''' </summary>
    Private Shared Sub WriteRow(ByVal w As XmlWriter, ByVal ElementName As String, ByVal Row As DataRow)
        ' NULL columns are omitted, not written empty. On import the attribute is then absent, so
        ' InsertRecord leaves that column out of the INSERT.
        w.WriteStartElement(ElementName)
        For Each oColumn As DataColumn In Row.Table.Columns
            If Not IsDBNull(Row(oColumn)) Then w.WriteAttributeString(oColumn.ColumnName, clsCCVArchive.ToXmlValue(Row(oColumn)))
        Next
        w.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Writes the rows of SQL (Values bound to its ? placeholders) by WriteRecords; a failure is reported.
    ''' </summary>
    Private Sub ExportRecords(ByVal FileName As String, ByVal RootName As String, ByVal ItemName As String, ByVal SQL As String, ByVal ParamArray Values() As Object)
        ' A failure is raised as an error event and not rethrown. No progress is started here, so
        ' nothing needs closing.
        Try
            WriteRecords(FileName, RootName, ItemName, OpenRecordSet(SQL, Values))
        Catch ex As Exception
            RaiseEventError(ex, "Error exporting {0}", FileName)
        End Try
    End Sub

    ''' <summary>
    ''' Writes rows to FileName by its extension: .txt tab separated, .csv comma separated (both
    ''' with a header line), else XML &lt;RootName&gt;&lt;ItemName col="..."/&gt;, packed for .7z/.zip/.gz.
    ''' </summary>
    Private Sub WriteRecords(ByVal FileName As String, ByVal RootName As String, ByVal ItemName As String, ByVal Table As DataTable)
        ' The extension is lower-cased first, so ".CSV" is treated as CSV. Any extension other
        ' than .txt or .csv goes the XML route.
        Dim strExt As String = Path.GetExtension(FileName).ToLower
        If strExt = ".txt" OrElse strExt = ".csv" Then
            Dim strDelimiter As String = If(strExt = ".csv", ",", vbTab)
            Using oWriter As New StreamWriter(FileName, False, New System.Text.UTF8Encoding(False))
                Dim lstFields As New List(Of String)
                For Each oColumn As DataColumn In Table.Columns
                    lstFields.Add(oColumn.ColumnName)
                Next
                ' The header line holds the bare column names, never quoted, even for CSV.
                ' ReadRecords takes this line as its field names.
                oWriter.WriteLine(String.Join(strDelimiter, lstFields.ToArray))
                For Each oRow As DataRow In Table.Rows
                    lstFields.Clear()
                    For Each oColumn As DataColumn In Table.Columns
                        Dim strValue As String = clsCCVArchive.ToXmlValue(oRow(oColumn))
                        If strExt = ".csv" Then
                            ' Every CSV value is quoted and inner quotes are doubled. Example: He
                            ' said "hi" becomes "He said ""hi""".
                            strValue = """" & strValue.Replace("""", """""") & """"
                        Else
                            ' The tab format has no quoting. Tabs and line breaks become spaces to
                            ' keep one record per line, so those characters do not survive a round
                            ' trip.
                            strValue = strValue.Replace(vbTab, " ").Replace(vbCr, " ").Replace(vbLf, " ")
                        End If
                        lstFields.Add(strValue)
                    Next
                    oWriter.WriteLine(String.Join(strDelimiter, lstFields.ToArray))
                Next
            End Using
            ' The text formats are written straight to FileName, and only the XML branch below
            ' goes through the archive step.
            Exit Sub
        End If
        ' The XML goes to the data file path GetExportDataFile gives. WriteExportFile then turns
        ' that file into FileName.
        Dim strData As String = clsCCVArchive.GetExportDataFile(FileName)
        Using w As XmlWriter = CreateXmlWriter(strData)
            w.WriteStartElement(RootName)
            For Each oRow As DataRow In Table.Rows
                WriteRow(w, ItemName, oRow)
            Next
            w.WriteEndElement()
        End Using
        clsCCVArchive.WriteExportFile(strData, FileName)
    End Sub

    ''' <summary>
    ''' Cover files of the profiles, as archive name ("Images/...") -> file path.
    ''' </summary>
    Private Function GetCoverFiles(ByVal Profiles As clsCCVProfiles) As Dictionary(Of String, String)
        ' Keys are paths inside the archive. If two profiles have cover files with the same name,
        ' one entry remains: the last one seen.
        Dim dicFiles As New Dictionary(Of String, String)
        For Each oProfile As clsCCVProfile In Profiles
            For Each strFile As String In {oProfile.GetFrontCoverPath(), oProfile.GetBackCoverPath()}
                ' Covers missing on disk are skipped without a message.
                If File.Exists(strFile) Then dicFiles("Images/" & Path.GetFileName(strFile)) = strFile
            Next
        Next
        Return dicFiles
    End Function

#End Region

#Region "Profiles"

    ''' <summary>
    ''' Writes the profiles as a DVD Profiler collection (&lt;Collection&gt;&lt;DVD&gt;...),
    ''' .xml, .7z or .zip; covers go to Images\ in the archive or next to the XML.
    ''' </summary>
    Public Sub ExportProfiles(ByVal FileName As String, ByVal Type As CCVExportType, ByVal Profiles As clsCCVProfiles, ByVal IncludeAwards As Boolean,
                              ByVal IncludeAdditionalInfos As Boolean, ByVal IncludeCovers As Boolean, ByVal IncludeEpisodes As Boolean)
        ' The caller's Type is passed through, and each profile's WriteXML chooses its element
        ' layout from it.
        WriteCollection(FileName, "Collection", Type, Profiles, IncludeAwards, IncludeAdditionalInfos, IncludeCovers, IncludeEpisodes)
    End Sub

    ''' <summary>
    ''' Writes the profiles as a viewer collection (&lt;CCVCollection&gt;&lt;Profile&gt;...) with every field.
    ''' </summary>
    Public Sub ExportViewer(ByVal FileName As String, ByVal Profiles As clsCCVProfiles, ByVal IncludeCovers As Boolean)
        ' A viewer export always includes awards, additional infos and episodes. Only covers are
        ' the caller's choice.
        WriteCollection(FileName, "CCVCollection", CCVExportType.cExportviewer, Profiles, True, True, IncludeCovers, True)
    End Sub

    Public Sub ExportViewer(ByVal FileName As String, ByVal IncludeCovers As Boolean)
        ' Exports the profiles that GetProfiles returns.
        ExportViewer(FileName, GetProfiles(), IncludeCovers)
    End Sub

    Private Sub WriteCollection(ByVal FileName As String, ByVal RootName As String, ByVal Type As CCVExportType, ByVal Profiles As clsCCVProfiles,
                                ByVal IncludeAwards As Boolean, ByVal IncludeAdditionalInfos As Boolean, ByVal IncludeCovers As Boolean, ByVal IncludeEpisodes As Boolean)
        Try
            RaiseEventInfo(GetString("Writing {0} profiles...", Profiles.Count))
            ' One progress step per profile, so an empty collection still ends the progress with
            ' one step.
            ProgressStart(Profiles.Count)
            Dim strData As String = clsCCVArchive.GetExportDataFile(FileName)
            Dim w As New XmlTextWriter(strData, New System.Text.UTF8Encoding(False))
            ' The inner Finally closes the writer even when a profile throws. The partial data
            ' file is released before the outer Catch reports the error.
            Try
                w.Formatting = Formatting.Indented
                w.WriteStartDocument()
                w.WriteStartElement(RootName)
                For Each oProfile As clsCCVProfile In Profiles
                    oProfile.WriteXML(w, Type, IncludeAwards, IncludeAdditionalInfos, IncludeCovers, IncludeEpisodes)
                    ' Counted after the profile is written, so a failing profile is not counted
                    ' and ProgressFinish makes up the rest.
                    ProgressItem(oProfile.Title)
                Next
                w.WriteEndElement()
                w.WriteEndDocument()
            Finally
                w.Close()
            End Try
            ' Cover files are gathered only when wanted and are handed to the archive writer
            ' together with the data file.
            If IncludeCovers Then
                RaiseEventInfo(GetString("Adding covers..."))
                clsCCVArchive.WriteExportFile(strData, FileName, GetCoverFiles(Profiles))
            Else
                clsCCVArchive.WriteExportFile(strData, FileName)
            End If
        Catch ex As Exception
            RaiseEventError(ex, "Error exporting {0}", FileName)
            ProgressFinish()
        End Try
    End Sub

#End Region

#Region "Database"

    ''' <summary>
    ''' Every table as XML (&lt;CCVDatabase&gt;&lt;Table col="..."/&gt;...); covers and headshots
    ''' go to Covers\ and Headshots\ of the archive.
    ''' </summary>
    Public Sub ExportDatabaseTables(ByVal FileName As String, ByVal IncludeCovers As Boolean, ByVal IncludeHeadshots As Boolean)
        ' Only tables named in mSchema are exported. Each row element is named after its table,
        ' and ImportTables selects rows by that name.
        Dim lstTables As List(Of String) = GetTableNames()
        Dim dicFiles As New Dictionary(Of String, String)
        Try
            ProgressStart(lstTables.Count)
            Dim strData As String = clsCCVArchive.GetExportDataFile(FileName)
            Using w As XmlWriter = CreateXmlWriter(strData)
                w.WriteStartElement("CCVDatabase")
                For Each strTable As String In lstTables
                    RaiseEventSubInfo(strTable)
                    ' The table name is bracketed into the SQL, not bound, because it comes from
                    ' mSchema. The rows of each table are written one after another under the
                    ' single root.
                    For Each oRow As DataRow In OpenRecordSet("SELECT * FROM [" & strTable & "]").Rows
                        WriteRow(w, strTable, oRow)
                    Next
                    ProgressItem(strTable)
                Next
                w.WriteEndElement()
            End Using
            ' Only top-level *.jpg files are taken. The archive keeps the file name alone under
            ' Covers/.
            If IncludeCovers AndAlso Directory.Exists(CoverPath) Then
                For Each strFile As String In Directory.GetFiles(CoverPath, "*.jpg")
                    dicFiles("Covers/" & Path.GetFileName(strFile)) = strFile
                Next
            End If
            If IncludeHeadshots AndAlso Directory.Exists(HeadshotFolderPath) Then
                For Each strFile As String In Directory.GetFiles(HeadshotFolderPath, "*.jpg")
                    dicFiles("Headshots/" & Path.GetFileName(strFile)) = strFile
                Next
            End If
            ' Called even when dicFiles is empty, so the data file is still packed or moved to
            ' FileName.
            clsCCVArchive.WriteExportFile(strData, FileName, dicFiles)
        Catch ex As Exception
            RaiseEventError(ex, "Error exporting {0}", FileName)
            ProgressFinish()
        End Try
    End Sub

    ''' <summary>
    ''' A *.ccv-b backup: a zip archive with the database file and the covers (Covers\).
    ''' </summary>
    Public Sub BackupDatabase(ByVal FileName As String)
        Dim lstFiles As New List(Of String)
        Try
            RaiseEventInfo(GetString("Backup database {0}", DatabasePath))
            If Directory.Exists(CoverPath) Then lstFiles.AddRange(Directory.GetFiles(CoverPath, "*.jpg"))
            ' Commits first so that rows of an open transaction are written before the database
            ' file is copied. FileShare.ReadWrite lets the copy open the file while the connection
            ' still holds it.
            CommitTransaction()
            ' ZipArchiveMode.Create needs a new file, so an existing backup of that name is
            ' removed first.
            If File.Exists(FileName) Then File.Delete(FileName)
            Using oZip As ZipArchive = ZipFile.Open(FileName, ZipArchiveMode.Create)
                Using oSource As New FileStream(DatabasePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    Using oTarget As Stream = oZip.CreateEntry(Path.GetFileName(DatabasePath)).Open()
                        oSource.CopyTo(oTarget)
                    End Using
                End Using
                ' Percent over Count + 1 steps, with the database file as the first step. Example:
                ' 3 covers give 25 after the database, then 50, 75 and 100.
                RaiseEventSetProgress(CInt(100 / (lstFiles.Count + 1)))
                For i As Integer = 0 To lstFiles.Count - 1
                    RaiseEventSubInfo(Path.GetFileName(lstFiles(i)))
                    oZip.CreateEntryFromFile(lstFiles(i), "Covers/" & Path.GetFileName(lstFiles(i)))
                    RaiseEventSetProgress(CInt(100 * (i + 2) / (lstFiles.Count + 1)))
                Next
            End Using
            RaiseEventInfo(GetString("Finished"))
        Catch ex As Exception
            RaiseEventError(ex, "Error writing backup {0}", FileName)
        End Try
        ' Runs after both success and failure, so the progress always closes at 100.
        RaiseEventSetProgress(100)
    End Sub

    Public Sub ExportAdditionalInfos(ByVal FileName As String)
        ExportAdditionalInfo(FileName, "")
    End Sub

    ''' <summary>
    ''' Rows of AdditionalInfo, all or of one info name: &lt;AdditionalInfos&gt;&lt;Info .../&gt;.
    ''' </summary>
    Public Sub ExportAdditionalInfo(ByVal FileName As String, ByVal InfoName As String)
        Dim strSQL As String = "SELECT ProfileID, InfoName, InfoValue, InfoType, InfoCategory FROM AdditionalInfo"
        ' An empty InfoName exports every info name, sorted by name and then profile.
        If InfoName = "" Then
            ExportRecords(FileName, "AdditionalInfos", "Info", strSQL & " ORDER BY InfoName, ProfileID")
        Else
            ExportRecords(FileName, "AdditionalInfos", "Info", strSQL & " WHERE InfoName = ? ORDER BY ProfileID", InfoName)
        End If
    End Sub

#End Region

#Region "TV"

    ''' <summary>
    ''' Series with their episodes as rows: &lt;TVCollection&gt;&lt;Series Personal=".."&gt;&lt;TVSeries/&gt;
    ''' &lt;Locks/&gt;&lt;Episode&gt;&lt;Episodes/&gt;&lt;TVCastCrew/&gt;...&lt;/Episode&gt;&lt;/Series&gt;.
    ''' Events, reviews, tags and profile links only with IncludePersonal.
    ''' </summary>
    Public Sub ExportTVCollection(ByVal FileName As String, ByVal SeriesIDs As List(Of String), ByVal IncludePersonal As Boolean)
        Try
            ' One progress step per requested series ID, including IDs that have no series row.
            ProgressStart(SeriesIDs.Count)
            Dim strData As String = clsCCVArchive.GetExportDataFile(FileName)
            Using w As XmlWriter = CreateXmlWriter(strData)
                w.WriteStartElement("TVCollection")
                For Each strSeriesID As String In SeriesIDs
                    Dim dtSeries As DataTable = OpenRecordSet("SELECT * FROM TVSeries WHERE SeriesID = ?", strSeriesID)
                    ' An unknown series ID counts as one step but writes nothing to the file.
                    If dtSeries.Rows.Count = 0 Then
                        ProgressItem(strSeriesID)
                        Continue For
                    End If
                    w.WriteStartElement("Series")
                    ' Records per series whether personal tables were written. ImportTVData reads
                    ' this to decide whether it may replace those tables.
                    w.WriteAttributeString("Personal", clsCCVArchive.ToXmlValue(IncludePersonal))
                    WriteRow(w, "TVSeries", dtSeries.Rows(0))
                    ' Series locks are stored under the series ID in the ProfileID column.
                    For Each oRow As DataRow In OpenRecordSet("SELECT * FROM Locks WHERE ProfileID = ?", strSeriesID).Rows
                        WriteRow(w, "Locks", oRow)
                    Next
                    ' Episodes are written in season and episode order, each as an Episode element
                    ' holding its own row and its related rows.
                    For Each oEpisode As DataRow In OpenRecordSet("SELECT * FROM Episodes WHERE SeriesID = ? ORDER BY Season, EpisodeNo", strSeriesID).Rows
                        Dim strEpisodeID As String = clsCCVArchive.RowText(oEpisode, "EpisodeID")
                        w.WriteStartElement("Episode")
                        WriteRow(w, "Episodes", oEpisode)
                        ' Walks the rows of mEpisodeTables. Rows marked "P" are skipped without
                        ' IncludePersonal. Every table is queried with the episode ID, whether its
                        ' key column is EpisodeID or ProfileID.
                        For i As Integer = 0 To mEpisodeTables.GetUpperBound(0)
                            If mEpisodeTables(i, 2) = "P" AndAlso Not IncludePersonal Then Continue For
                            ' Table and key names come from the fixed array and are formatted into
                            ' the SQL; only the episode ID is bound.
                            For Each oRow As DataRow In OpenRecordSet(String.Format("SELECT * FROM [{0}] WHERE [{1}] = ?", mEpisodeTables(i, 0), mEpisodeTables(i, 1)), strEpisodeID).Rows
                                WriteRow(w, mEpisodeTables(i, 0), oRow)
                            Next
                        Next
                        w.WriteEndElement()
                    Next
                    w.WriteEndElement()
                    ' The step is reported only after the whole series element is closed.
                    ProgressItem(clsCCVArchive.RowText(dtSeries.Rows(0), "Title"))
                Next
                w.WriteEndElement()
            End Using
            clsCCVArchive.WriteExportFile(strData, FileName)
        Catch ex As Exception
            RaiseEventError(ex, "Error exporting {0}", FileName)
            ProgressFinish()
        End Try
    End Sub

    ''' <summary>
    ''' All series in a flat form for the phone app: &lt;TVCollection&gt;&lt;Series ID Title&gt;
    ''' &lt;Episode ID Season Number Title AirDate Rating LastWatched/&gt;.
    ''' </summary>
    Public Sub ExportTVCollectionForAndroid(ByVal FileName As String)
        Try
            ' Series are sorted by SortTitle and then Title, which sets their order in the file.
            Dim dtSeries As DataTable = OpenRecordSet("SELECT SeriesID, Title FROM TVSeries ORDER BY SortTitle, Title")
            ProgressStart(dtSeries.Rows.Count)
            ' Writes FileName directly with no archive step, so the output is plain XML whatever
            ' the extension.
            Using w As XmlWriter = CreateXmlWriter(FileName)
                w.WriteStartElement("TVCollection")
                For Each oSeries As DataRow In dtSeries.Rows
                    w.WriteStartElement("Series")
                    w.WriteAttributeString("ID", clsCCVArchive.RowText(oSeries, "SeriesID"))
                    w.WriteAttributeString("Title", clsCCVArchive.RowText(oSeries, "Title"))
                    ' One query per series. LEFT JOIN keeps episodes without a review, which
                    ' leaves Rating empty. The subquery takes the latest Watched event time, which
                    ' is empty when the episode has none.
                    For Each oEpisode As DataRow In OpenRecordSet("SELECT e.EpisodeID, e.Season, e.EpisodeNo, e.EpisodeTitle, e.Airdate, r.Film, " &
                            "(SELECT MAX(EventTimeStamp) FROM Events v WHERE v.ProfileID = e.EpisodeID AND v.EventType = 'Watched') AS LastWatched " &
                            "FROM Episodes e LEFT JOIN Reviews r ON r.ProfileID = e.EpisodeID WHERE e.SeriesID = ? ORDER BY e.Season, e.EpisodeNo", oSeries("SeriesID")).Rows
                        w.WriteStartElement("Episode")
                        w.WriteAttributeString("ID", clsCCVArchive.RowText(oEpisode, "EpisodeID"))
                        w.WriteAttributeString("Season", clsCCVArchive.RowText(oEpisode, "Season"))
                        w.WriteAttributeString("Number", clsCCVArchive.RowText(oEpisode, "EpisodeNo"))
                        w.WriteAttributeString("Title", clsCCVArchive.RowText(oEpisode, "EpisodeTitle"))
                        w.WriteAttributeString("AirDate", clsCCVArchive.RowText(oEpisode, "Airdate"))
                        w.WriteAttributeString("Rating", clsCCVArchive.RowText(oEpisode, "Film"))
                        w.WriteAttributeString("LastWatched", clsCCVArchive.RowText(oEpisode, "LastWatched"))
                        w.WriteEndElement()
                    Next
                    w.WriteEndElement()
                    ' Progress is counted per series, not per episode.
                    ProgressItem(clsCCVArchive.RowText(oSeries, "Title"))
                Next
                w.WriteEndElement()
            End Using
        Catch ex As Exception
            RaiseEventError(ex, "Error exporting {0}", FileName)
            ProgressFinish()
        End Try
    End Sub

#End Region

#Region "Lists"

    ''' <summary>
    ''' Award rows (one per nominee), all or of one award: XML &lt;Awards&gt;&lt;Award .../&gt;, .txt or .csv.
    ''' </summary>
    Public Sub ExportAwards(ByVal FileName As String, ByVal AwardName As String)
        Dim strSQL As String = "SELECT Award, [Year], Category, MovieTitle, MovieYear, Won, Nominee, EpisodeNameSongTitle FROM Awards"
        ' An empty AwardName exports all awards, sorted by award, year and category. A named award
        ' is sorted by year and category.
        If AwardName = "" Then
            ExportRecords(FileName, "Awards", "Award", strSQL & " ORDER BY Award, [Year], Category")
        Else
            ExportRecords(FileName, "Awards", "Award", strSQL & " WHERE Award = ? ORDER BY [Year], Category", AwardName)
        End If
    End Sub

    Public Sub ExportAliases(ByVal FileName As String)
        ' Sorted by common name and then alias, so all aliases of one person are adjacent.
        ExportRecords(FileName, "Aliases", "Alias", "SELECT AliasName, CommonName, BirthYear, Comment FROM Alias ORDER BY CommonName, AliasName")
    End Sub

    Public Sub ExportSQLQueries(ByVal FileName As String, ByVal Queries As clsCCVSQLQueries)
        Try
            ' Queries come from the in-memory list, not from a table. A DataTable is built so the
            ' XML, .txt and .csv formats of WriteRecords can be reused.
            Dim dtQueries As New DataTable
            dtQueries.Columns.Add("Name", GetType(String))
            dtQueries.Columns.Add("SQLStatement", GetType(String))
            dtQueries.Columns.Add("IsFilter", GetType(Boolean))
            For Each oQuery As clsCCVSQLQuery In Queries
                dtQueries.Rows.Add(oQuery.Name, oQuery.Statement, oQuery.IsFilter)
            Next
            WriteRecords(FileName, "SQLQueries", "SQLQuery", dtQueries)
        Catch ex As Exception
            RaiseEventError(ex, "Error exporting {0}", FileName)
        End Try
    End Sub

    Public Sub ExportExchangeRates(ByVal FileName As String)
        ' ORDER BY 2, 3, 1 sorts by positions in the select list: from currency, then to currency,
        ' then date.
        ExportRecords(FileName, "ExchangeRates", "Rate", "SELECT ExchangeDate, CurrencyID_from, CurrencyID_to, ConversionValue FROM CurrencyRates ORDER BY 2, 3, 1")
    End Sub

    Public Sub ExportTranslation(ByVal FileName As String)
        ' Sorted by the original string, so a later import replaces the whole table in a stable
        ' order.
        ExportRecords(FileName, "Translation", "String", "SELECT OriginalString, UserString FROM Translation ORDER BY OriginalString")
    End Sub

#End Region

End Class
