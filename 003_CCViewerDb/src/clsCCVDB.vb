Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports Mono.Data.Sqlite

''' <summary>
''' The handle of one collection database: an Access file (.mdb, through OleDb) or an SQLite file
''' (.db3). Long jobs report through the EVT_* events.
''' </summary>
<ComVisible(True)>
Partial Public Class clsCCVDB

    Public Enum CCVExportType
        Base
        Extended
        DVDProfiler31
        DVDProfilerLatest
        cExportProfiler
        cExportviewer
    End Enum

    ''' <summary>
    ''' Each progress notice has its own event, and all of them carry a ProgressEventArgs; the
    ''' RaiseEvent helpers further down fill different fields of it per event (ItemName, MaxValue,
    ''' or ex with Message and MessageArguments).
    ''' </summary>
    Public Event EVT_INFO(ByVal sender As Object, ByVal e As ProgressEventArgs)
    Public Event EVT_SUBINFO(ByVal sender As Object, ByVal e As ProgressEventArgs)
    Public Event EVT_MAX_VALUE_SET(ByVal sender As Object, ByVal e As ProgressEventArgs)
    Public Event EVT_ITEM_PROCESSED(ByVal sender As Object, ByVal e As ProgressEventArgs)
    Public Event EVT_SET_PROGRESS(ByVal sender As Object, ByVal e As ProgressEventArgs)
    Public Event EVT_ERROR(ByVal sender As Object, ByVal e As ProgressEventArgs)
    Public Event EVT_ERROR_MSG(ByVal sender As Object, ByVal e As ProgressEventArgs)
    Public Event EVT_RELOAD_DATABASE(ByVal sender As Object, ByVal e As ProgressEventArgs)

    ''' <summary>
    ''' Every table and column. Suffixes: % integer, ? yes/no, @ date, # double, * long text,
    ''' ! auto number, + primary key. Unmarked columns are text.
    ''' </summary>
    Private Shared ReadOnly mSchema As String() = {
        "Profiles:ProfileID+,Medium,Title,OriginalTitle,SortTitle,OriginalSortTitle,CustomTitle,CustomSortTitle,Description,ColNo,ColType,UPC,ProfileTimestamp@,Rating,RatingSystem,RatingDetails,ProdYear%,Released@,Runtime%,CaseType,Overview*,Notes*,Eastereggs*,LastEdited@,WishListPriority%,DataSource,Locality,CountryOfOrigin,MD5,CountAs%,SlipCover?",
        "BoxSet:ChildID,BoxSetID",
        "Profile2Episodes:ProfileID,EpisodeID",
        "CastCrew:Name,Role,DubbingArtist,ProfileID,Position%,BirthYear%,IsUncredited?,IsVoice?,IsCast?,IsCreditOnly?,IsPuppeteer?",
        "TVSeries:SeriesID+,OriginalTitle,Title,SortTitle,OriginalSortTitle,IsConcluded?",
        "Episodes:EpisodeID+,EpisodeNo%,EpisodeTitle,EpisodeOriginalTitle,Season,Overview*,Runtime%,Rating,Airdate@,Notes*,SeriesID,RatingSystem,RatingDetails",
        "TVCastCrew:Name,Role,DubbingArtist,Position%,EpisodeID,BirthYear%,IsUncredited?,IsVoice?,IsCast?,IsRegular?,IsCreditOnly?,IsPuppeteer?",
        "Alias:AliasName,CommonName,BirthYear%,Comment*",
        "AdditionalInfo:ProfileID,InfoName,InfoValue*,InfoType,InfoCategory",
        "MetaInfo:ProfileID,InfoName,InfoValue*",
        "AudioFormats:ProfileID,OrderPos%,Language,Compression,Channels",
        "Awards:Award,Year%,Category,MovieTitle,Won?,Nominee,MovieYear%,EpisodeNameSongTitle",
        "Discs:ProfileID,DiscNo%,Description,DiscIDSideA,LabelSideA,DescriptionSideB,DiscIDSideB,LabelSideB,DualSided?,DualLayered?,DualLayeredSideB?,Flipper?,Location,Slot",
        "Events:EventID!,ProfileID,UserID,EventType,EventTimeStamp@,Comment*",
        "Features:ProfileID,Feature",
        "Genres:ProfileID,Genre",
        "Subtitles:ProfileID,Subtitle",
        "Studios:ProfileID,Studio,Type",
        "Locks:ProfileID,LockName",
        "LoanInfo:ProfileID,UserID,LoanedDue@",
        "PurchaseInfo:ProfileID,Price#,CurrencyID,PurchaseDate@,PurchasePlace,IsGift?,ReceivedFrom",
        "SRPInfo:ProfileID,SRPValue#,CurrencyID",
        "Regions:ProfileID,Region%",
        "Reviews:ProfileID,Film%,Video%,Audio%,Extras%",
        "Tags:ProfileID,TagName,FullyQualifiedName",
        "VideoFormat:ProfileID,AspectRatio,LetterBox?,PanAndScan?,FullFrame?,F16X9?,VideoStandard,Color,Dim2D?,Dim3DAnaglyph?,Dim3DBluRay?",
        "Users:UserID+,PhoneNumber,EmailAddress,IsActive?",
        "Retailers:Name+,Type,Website,IsActive?",
        "Currencies:CurrencyID+,CurrencyName,CurrencySymbol",
        "CurrencyRates:ExchangeDate@+,CurrencyID_from+,CurrencyID_to+,ConversionValue#",
        "DbInfo:InfoName+,InfoValue*,Comment*",
        "SQLQueries:Name+,SQLStatement*,IsFilter?",
        "Translation:OriginalString+,UserString*"}

    ''' <summary>
    ''' The one connection of this handle; Nothing while no database is open. IsSQLite reads its
    ''' runtime type to choose the SQL dialect.
    ''' </summary>
    Private mConnection As DbConnection
    ''' <summary>
    ''' The open transaction, or Nothing. CreateCommand enlists every command in it.
    ''' RunInTransaction in the model part checks it to decide whether to open its own, and Close
    ''' commits it before closing.
    ''' </summary>
    Private mTransaction As DbTransaction
    ''' <summary>
    ''' The lower-cased extension of the open file including its dot, such as ".db3"; empty after
    ''' Close or after a failed Open.
    ''' </summary>
    Private mType As String = ""
    Private mDatabasePath As String = ""
    Private mUseTranslation As Boolean = False
    ''' <summary>
    ''' Lazy cache of the Translation table; ClearCaches sets it to Nothing so the next read of
    ''' Translation loads it again.
    ''' </summary>
    Private mTranslation As Dictionary(Of String, String)

    ''' <summary>
    ''' Registers the SWITCH and ACCESSRIGHT functions with SQLite once per process, before any
    ''' connection exists, so queries written for Access also run on an SQLite file.
    ''' </summary>
    Shared Sub New()
        SqliteFunction.RegisterFunction(GetType(clsSqlSwitch))
        SqliteFunction.RegisterFunction(GetType(clsSqlRight))
    End Sub

    ''' <summary>
    ''' Lets the model drop what it has cached from the database.
    ''' </summary>
    Partial Private Sub OnClearCaches()
    End Sub

#Region "Connection"

    ''' <summary>
    ''' Holds the lower-cased extension, not a back-end name: ".db3" for SQLite, the file's own
    ''' extension (for example ".mdb") for Access.
    ''' </summary>
    Public ReadOnly Property Type As String
        Get
            Return mType
        End Get
    End Property

    Public ReadOnly Property DatabasePath As String
        Get
            Return mDatabasePath
        End Get
    End Property

    ''' <summary>
    ''' This is False both when no connection exists and when a connection object exists but is not
    ''' in the Open state.
    ''' </summary>
    Public Function IsDBOpen() As Boolean
        Return mConnection IsNot Nothing AndAlso mConnection.State = ConnectionState.Open
    End Function

    ''' <summary>
    ''' Decided by the connection object, not by the extension, so with no connection this is False
    ''' and the Access types and dialect apply.
    ''' </summary>
    Private ReadOnly Property IsSQLite As Boolean
        Get
            Return TypeOf mConnection Is SqliteConnection
        End Get
    End Property

    ''' <summary>
    ''' Opens the database; the back end follows the extension (.db3 = SQLite, else Access).
    ''' </summary>
    Public Sub Open(ByVal Path As String)
        ' Closing first commits any pending transaction of the previous file and drops its caches
        ' before the new file replaces them.
        Close()
        ' The extension is lower-cased, so "Data.DB3" also selects SQLite.
        mType = IO.Path.GetExtension(Path).ToLower
        Try
            If mType = ".db3" Then
                mConnection = New SqliteConnection("Data Source=" & Path & ";Version=3;")
            Else
                ' Jet/ACE exists only on Windows; elsewhere (Mono) a constructed OleDbConnection ends the program from its finalizer.
                If Environment.OSVersion.Platform <> PlatformID.Win32NT Then Throw New PlatformNotSupportedException("Access databases need the Jet/ACE provider of Windows.")
                mConnection = New OleDbConnection(GetOleDbConnectionString(Path))
            End If
            ' If opening fails here, the Catch below runs, so a failed Open leaves no half-open
            ' connection behind.
            mConnection.Open()
        Catch ex As Exception
            ' Close disposes the failed connection and empties path and type. The error goes out
            ' through EVT_ERROR instead of being thrown, so callers must test IsDBOpen afterwards.
            Close()
            RaiseEventError(ex, "Error opening {0}", Path)
            Exit Sub
        End Try
        ' The path and CurrentDB are set only after a successful open. The model helpers such as
        ' ModelQuery and ModelUser read CurrentDB, so they see this database from here on.
        mDatabasePath = Path
        CurrentDB = Me
        ' Clears again after CurrentDB changes, so the cached profiles, series and translations of
        ' any earlier database are gone before anything reads them.
        ClearCaches()
    End Sub

    ''' <summary>
    ''' The same Jet 4.0 string serves Open, the ADOX create in CreateDatabase and both sides of the
    ''' JRO compact.
    ''' </summary>
    Private Shared Function GetOleDbConnectionString(ByVal Path As String) As String
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path
    End Function

    ''' <summary>
    ''' Safe to call with nothing open: then only the path, the type and the caches are reset.
    ''' </summary>
    Public Sub Close()
        If mConnection IsNot Nothing Then
            ' A pending transaction is committed, not rolled back, so work begun through
            ' BeginTransaction is kept when the file closes.
            If mTransaction IsNot Nothing Then CommitTransaction()
            mConnection.Close()
            mConnection.Dispose()
            mConnection = Nothing
        End If
        mDatabasePath = ""
        mType = ""
        ClearCaches()
    End Sub

    ''' <summary>
    ''' Creates an empty database with every table, replacing a file of the same name, and opens it.
    ''' </summary>
    Public Sub CreateDatabase(ByVal Path As String)
        ' Closing first releases the file if it is the one currently open, so the delete below can
        ' remove it.
        Close()
        If File.Exists(Path) Then File.Delete(Path)
        If IO.Path.GetExtension(Path).ToLower = ".db3" Then
            ' Creates an empty SQLite file; the tables are added after Open below.
            SqliteConnection.CreateFile(Path)
        Else
            Try
                ' ADOX is a late-bound COM object, so this branch works only where that COM class
                ' is registered; any failure is reported through EVT_ERROR and nothing is opened.
                Dim oCatalog As Object = CreateObject("ADOX.Catalog")
                oCatalog.Create(GetOleDbConnectionString(Path))
                ' The catalog's own connection is closed so that Open below can use the new file.
                oCatalog.ActiveConnection.Close()
            Catch ex As Exception
                RaiseEventError(ex, "Error creating {0}", Path)
                Exit Sub
            End Try
        End If
        Open(Path)
        ' Open has already raised EVT_ERROR when it failed, so this just stops without creating
        ' tables.
        If Not IsDBOpen() Then Exit Sub
        ' One CREATE TABLE per schema entry, run one by one outside a transaction; a failing
        ' statement throws out of CreateDatabase and leaves the tables made so far.
        For Each sTable As String In mSchema
            ExecuteSQL(GetCreateTableSQL(sTable))
        Next
    End Sub

    ''' <summary>
    ''' Needs an open connection, since IsSQLite picks the type names. Example:
    ''' "CurrencyRates:ExchangeDate@+,CurrencyID_from+,CurrencyID_to+,ConversionValue#" on SQLite
    ''' gives CREATE TABLE [CurrencyRates] ([ExchangeDate] DATETIME, [CurrencyID_from] TEXT,
    ''' [CurrencyID_to] TEXT, [ConversionValue] DOUBLE, PRIMARY KEY ([ExchangeDate],
    ''' [CurrencyID_from], [CurrencyID_to])).
    ''' </summary>
    Private Function GetCreateTableSQL(ByVal TableDefinition As String) As String
        Dim sParts As String() = TableDefinition.Split(":"c)
        Dim lColumns As New List(Of String)
        Dim lKeys As New List(Of String)
        For Each sColumn As String In sParts(1).Split(","c)
            ' The + must come last: it is trimmed off first, so the type suffix is then the last
            ' character and is still seen by the Select below.
            If sColumn.EndsWith("+") Then
                sColumn = sColumn.TrimEnd("+"c)
                lKeys.Add("[" & sColumn.TrimEnd("%"c, "?"c, "@"c, "#"c, "*"c) & "]")
            End If
            Dim sName As String = sColumn.TrimEnd("%"c, "?"c, "@"c, "#"c, "*"c, "!"c)
            Dim sType As String
            Select Case sColumn.Substring(sColumn.Length - 1)
                Case "%" : sType = If(IsSQLite, "INT", "LONG")
                Case "?" : sType = If(IsSQLite, "BOOLEAN", "YESNO")
                Case "@" : sType = "DATETIME"
                Case "#" : sType = "DOUBLE"
                Case "*" : sType = If(IsSQLite, "TEXT", "MEMO")
                ' The ! type carries its own PRIMARY KEY, so a column marked ! is never also
                ' marked + in the schema (Events.EventID).
                Case "!" : sType = If(IsSQLite, "INTEGER PRIMARY KEY AUTOINCREMENT", "COUNTER PRIMARY KEY")
                Case Else : sType = If(IsSQLite, "TEXT", "TEXT(255)")
            End Select
            lColumns.Add("[" & sName & "] " & sType)
        Next
        ' Several + columns form one composite key, as in CurrencyRates.
        If lKeys.Count > 0 Then lColumns.Add("PRIMARY KEY (" & String.Join(", ", lKeys) & ")")
        Return "CREATE TABLE [" & sParts(0) & "] (" & String.Join(", ", lColumns) & ")"
    End Function

    ''' <summary>
    ''' Compacts a closed Access database in place.
    ''' </summary>
    Public Sub CompactDatabase(ByVal Path As String)
        ' Works on a closed Access file through late-bound JRO. The compacted copy goes to Path &
        ' ".compact", and a leftover copy from an earlier run is deleted first.
        Dim sTemp As String = Path & ".compact"
        If File.Exists(sTemp) Then File.Delete(sTemp)
        Dim oEngine As Object = CreateObject("JRO.JetEngine")
        oEngine.CompactDatabase(GetOleDbConnectionString(Path), GetOleDbConnectionString(sTemp))
        ' The original is deleted only after the compact call has returned; if that call throws,
        ' the original file is untouched.
        File.Delete(Path)
        File.Move(sTemp, Path)
    End Sub

    ''' <summary>
    ''' Drops every cache and tells the program to reload what it shows.
    ''' </summary>
    Public Sub ReloadDatabase()
        ' Caches are cleared before the event is raised, so handlers that reload through
        ' GetProfiles, GetTVShows or Translation read fresh rows.
        ClearCaches()
        RaiseEvent EVT_RELOAD_DATABASE(Me, New ProgressEventArgs)
    End Sub

    ''' <summary>
    ''' Drops the translation cache, then calls the partial OnClearCaches, which in the model part
    ''' forgets the profile list, the series list and the lookup caches.
    ''' </summary>
    Friend Sub ClearCaches()
        mTranslation = Nothing
        OnClearCaches()
    End Sub

#End Region

#Region "SQL"

    ''' <summary>
    ''' Throws when no database is open, so OpenRecordSet, ExecuteSQL and ExecuteScalar fail loudly.
    ''' ModelQuery avoids this by checking first and returning an empty table.
    ''' </summary>
    Private Function CreateCommand(ByVal SQL As String, ByVal Values As Object()) As DbCommand
        If Not IsDBOpen() Then Throw New InvalidOperationException(GetString("No database is open."))
        Dim oCommand As DbCommand = mConnection.CreateCommand()
        ' right is a keyword of SQLite (RIGHT JOIN), so Access' right() is called under another name.
        If IsSQLite Then SQL = Text.RegularExpressions.Regex.Replace(SQL, "\bright\s*\(", "AccessRight(", Text.RegularExpressions.RegexOptions.IgnoreCase)
        ' Access' single-character wildcard ? in a LIKE pattern (NOT LIKE '?Div%' skips divider rows) is _ in SQLite.
        If IsSQLite Then SQL = Text.RegularExpressions.Regex.Replace(SQL, "\bLIKE\s+'[^']*'", Function(m) m.Value.Replace("?"c, "_"c), Text.RegularExpressions.RegexOptions.IgnoreCase)
        ' The LIKE rewrite touches only ? inside the quoted pattern, so ? placeholders for
        ' parameters outside literals stay as they are. For example, WHERE Title NOT LIKE '?Div%'
        ' AND ColNo = ? becomes NOT LIKE '_Div%' AND ColNo = ?.
        oCommand.CommandText = SQL
        ' Enlists the command in the open transaction; when mTransaction is Nothing it runs on its
        ' own.
        oCommand.Transaction = mTransaction
        If Values IsNot Nothing Then
            ' Parameters are unnamed and bind to the ? placeholders by position, so Values must be
            ' in the same order as the placeholders.
            For Each oValue As Object In Values
                Dim oParameter As DbParameter = oCommand.CreateParameter()
                ' A Nothing value is sent as DBNull, so it is stored as NULL.
                oParameter.Value = If(oValue Is Nothing, DBNull.Value, oValue)
                oCommand.Parameters.Add(oParameter)
            Next
        End If
        Return oCommand
    End Function

    ''' <summary>
    ''' The casts hold because the command was created by mConnection, whose type also decides
    ''' IsSQLite.
    ''' </summary>
    Private Function CreateAdapter(ByVal Command As DbCommand) As DbDataAdapter
        If IsSQLite Then Return New SqliteDataAdapter(CType(Command, SqliteCommand))
        Return New OleDbDataAdapter(CType(Command, OleDbCommand))
    End Function

    ''' <summary>
    ''' Runs a query and returns its rows; ? placeholders take the values in order. Throws when
    ''' the SQL fails.
    ''' </summary>
    Public Function OpenRecordSet(ByVal SQL As String, ByVal ParamArray Values() As Object) As DataTable
        ' A new DataTable every call, filled and detached; the command and adapter are disposed
        ' before it is returned.
        Dim dtResult As New DataTable
        Using oCommand As DbCommand = CreateCommand(SQL, Values)
            Using oAdapter As DbDataAdapter = CreateAdapter(oCommand)
                oAdapter.Fill(dtResult)
            End Using
        End Using
        Return dtResult
    End Function

    ''' <summary>
    ''' Runs a statement that returns no rows and gives the number of rows it changed.
    ''' </summary>
    Public Function ExecuteSQL(ByVal SQL As String, ByVal ParamArray Values() As Object) As Integer
        ' The returned count is what WriteDbInfo tests: 0 means no row matched.
        Using oCommand As DbCommand = CreateCommand(SQL, Values)
            Return oCommand.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>
    ''' Returns the first column of the first row. It gives Nothing when there are no rows and
    ''' DBNull for a NULL value, and ReadDbInfo handles both.
    ''' </summary>
    Friend Function ExecuteScalar(ByVal SQL As String, ByVal ParamArray Values() As Object) As Object
        Using oCommand As DbCommand = CreateCommand(SQL, Values)
            Return oCommand.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' There is no nesting: a call while a transaction is open is ignored, so everything until the
    ''' next CommitTransaction runs in one transaction.
    ''' </summary>
    Friend Sub BeginTransaction()
        If mTransaction Is Nothing Then mTransaction = mConnection.BeginTransaction()
    End Sub

    ''' <summary>
    ''' Does nothing when no transaction is open. It clears mTransaction afterwards, so later
    ''' commands run outside any transaction.
    ''' </summary>
    Friend Sub CommitTransaction()
        If mTransaction IsNot Nothing Then
            mTransaction.Commit()
            mTransaction.Dispose()
            mTransaction = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Fills ds.Tables(TableName) for editing in a grid. The returned handle writes the edits
    ''' back in SaveDataSet.
    ''' </summary>
    Public Function OpenDataSet(ByVal ds As DataSet, ByVal SQL As String, ByVal TableName As String) As Object
        ' The adapter's SELECT command is what the command builder uses to generate the INSERT,
        ' UPDATE and DELETE commands for Update. Updates and deletes need the query to return a
        ' key column of a single table.
        Dim oAdapter As DbDataAdapter = CreateAdapter(CreateCommand(SQL, Nothing))
        If IsSQLite Then
            Dim oBuilder As New SqliteCommandBuilder(CType(oAdapter, SqliteDataAdapter))
        Else
            Dim oBuilder As New OleDbCommandBuilder(CType(oAdapter, OleDbDataAdapter))
            ' Brackets quote the column names the builder writes, so Access accepts names that are
            ' keywords.
            oBuilder.QuotePrefix = "["
            oBuilder.QuoteSuffix = "]"
        End If
        ' Adds the query's columns to ds.Tables(TableName) when they are missing there, so an
        ' empty DataSet can be passed in.
        oAdapter.MissingSchemaAction = MissingSchemaAction.Add
        oAdapter.Fill(ds, TableName)
        ' The adapter is returned as an opaque handle; SaveDataSet casts it back, so it must come
        ' from this method on the same open database.
        Return oAdapter
    End Function

    Public Sub SaveDataSet(ByVal Handle As Object, ByVal ds As DataSet, ByVal TableName As String)
        ' Pending grid edits are ended first, so that the row the grid stayed on is part of what
        ' Update writes.
        EndGridEdits(ds.Tables(TableName))
        CType(Handle, DbDataAdapter).Update(ds, TableName)
    End Sub

    ''' <summary>
    ''' Ends the edits a grid leaves open in Table (the row it stayed on, its new row) and drops the
    ''' rows without any value that Mono's grid adds when its new row is clicked.
    ''' </summary>
    Private Sub EndGridEdits(ByVal Table As DataTable)
        ' EndEdit commits the values a bound grid still holds as proposed, so the rows report
        ' Added or Modified.
        For Each oView As DataRowView In Table.DefaultView
            oView.EndEdit()
        Next
        ' Select returns an array, so rows can be removed from the table inside this loop. A new
        ' row whose every value is DBNull is removed; a row with even one value is kept.
        For Each oRow As DataRow In Table.Select("", "", DataViewRowState.Added)
            If oRow.ItemArray.All(Function(oValue) IsDBNull(oValue)) Then Table.Rows.Remove(oRow)
        Next
    End Sub

#End Region

#Region "DbInfo and folders"

    ''' <summary>
    ''' Returns DefaultValue when no database is open, when the row is missing or when InfoValue is
    ''' NULL.
    ''' </summary>
    Public Function ReadDbInfo(ByVal InfoName As String, Optional ByVal DefaultValue As String = "") As String
        If Not IsDBOpen() Then Return DefaultValue
        Dim oValue As Object = ExecuteScalar("SELECT InfoValue FROM DbInfo WHERE InfoName = ?", InfoName)
        If oValue Is Nothing OrElse IsDBNull(oValue) Then Return DefaultValue
        Return CStr(oValue)
    End Function

    ''' <summary>
    ''' Works as an upsert: it updates first and inserts only when no row matched. Comment is
    ''' overwritten too, with "" when it is omitted.
    ''' </summary>
    Public Sub WriteDbInfo(ByVal InfoName As String, ByVal Value As String, Optional ByVal Comment As String = "")
        If ExecuteSQL("UPDATE DbInfo SET InfoValue = ?, Comment = ? WHERE InfoName = ?", Value, Comment, InfoName) = 0 Then
            ExecuteSQL("INSERT INTO DbInfo (InfoName, InfoValue, Comment) VALUES (?, ?, ?)", InfoName, Value, Comment)
        End If
    End Sub

    ''' <summary>
    ''' A stored value always wins. Otherwise a folder under the user's documents folder is built,
    ''' and every backslash is turned into the system separator, for example
    ''' Documents/CCViewer3/Covers/ on Linux.
    ''' </summary>
    Private Function GetFolderSetting(ByVal InfoName As String, ByVal DefaultFolder As String) As String
        ' The default uses the system's separator: image loads (GDI+) take no "\" path on Linux.
        Return ReadDbInfo(InfoName, (Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\CCViewer3\" & DefaultFolder).Replace("\"c, IO.Path.DirectorySeparatorChar))
    End Function

    ''' <summary>
    ''' The cover folder; it always ends with a backslash, as cover names are appended to it.
    ''' </summary>
    Public Property CoverPath As String
        Get
            ' The default "Covers\" ends in a separator after the replacement above, so cover file
            ' names can be appended directly, as ModelCoverPath does.
            Return GetFolderSetting("CoverPath", "Covers\")
        End Get
        Set(ByVal value As String)
            ' Accepts either slash as the ending. An empty value is stored as it is, without a
            ' separator.
            If value <> "" AndAlso Not value.EndsWith("\") AndAlso Not value.EndsWith("/") Then value &= "\"
            WriteDbInfo("CoverPath", value)
        End Set
    End Property

    Public Property HeadshotFolderPath As String
        Get
            ' Unlike CoverPath, this default has no trailing separator, so callers join names with
            ' a path function.
            Return GetFolderSetting("HeadshotFolderPath", "Headshots")
        End Get
        Set(ByVal value As String)
            WriteDbInfo("HeadshotFolderPath", value)
        End Set
    End Property

    ''' <summary>
    ''' ModelGalleryFolder combines this path with a profile ID through IO.Path.Combine, so no
    ''' trailing separator is needed.
    ''' </summary>
    Public Property GalleryPath As String
        Get
            Return GetFolderSetting("GalleryPath", "Gallery")
        End Get
        Set(ByVal value As String)
            WriteDbInfo("GalleryPath", value)
        End Set
    End Property

#End Region

#Region "Translation"

    ''' <summary>
    ''' Only GetString, GetRevString and TranslateForm without Revert read this flag; reverting a
    ''' form works whichever way it is set.
    ''' </summary>
    Public Property UseTranslation As Boolean
        Get
            Return mUseTranslation
        End Get
        Set(ByVal value As Boolean)
            mUseTranslation = value
        End Set
    End Property

    ''' <summary>
    ''' Original text to user text, from the table Translation. Set to Nothing to read it again.
    ''' </summary>
    Public Property Translation As Dictionary(Of String, String)
        Get
            ' Loaded on first read. If no database is open, an empty dictionary is cached until
            ' ClearCaches, which Open always calls.
            If mTranslation Is Nothing Then
                mTranslation = New Dictionary(Of String, String)
                If IsDBOpen() Then
                    For Each oRow As DataRow In OpenRecordSet("SELECT OriginalString, UserString FROM Translation").Rows
                        ' Rows with NULL on either side are skipped; a repeated original keeps the
                        ' last row read.
                        If Not IsDBNull(oRow(0)) AndAlso Not IsDBNull(oRow(1)) Then mTranslation(CStr(oRow(0))) = CStr(oRow(1))
                    Next
                End If
            End If
            Return mTranslation
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            mTranslation = value
        End Set
    End Property

    Public Function GetString(ByVal str As String) As String
        ' The translation is used only when the flag is on and the entry is non-empty, so an empty
        ' UserString falls back to the original text.
        If mUseTranslation AndAlso str IsNot Nothing Then
            Dim sUser As String = Nothing
            If Translation.TryGetValue(str, sUser) AndAlso sUser <> "" Then Return sUser
        End If
        Return str
    End Function

    Public Function GetString(ByVal str As String, ByVal ParamArray args() As Object) As String
        ' Translates first and then formats, so a user text must keep the {0} placeholders, as in
        ' GetString("Error opening {0}", Path).
        Return String.Format(GetString(str), args)
    End Function

    ''' <summary>
    ''' Gives back the original text of a translated one.
    ''' </summary>
    Public Function GetRevString(ByVal str As String) As String
        If mUseTranslation Then Return GetOriginalString(str)
        Return str
    End Function

    ''' <summary>
    ''' A linear search by value that ignores the flag. When two originals share one translation,
    ''' whichever the dictionary lists first is returned; an empty text is never mapped back.
    ''' </summary>
    Private Function GetOriginalString(ByVal str As String) As String
        For Each oEntry As KeyValuePair(Of String, String) In Translation
            If oEntry.Value = str AndAlso str <> "" Then Return oEntry.Key
        Next
        Return str
    End Function

    ''' <summary>
    ''' Replaces the whole Translation table with the grid's rows. It reads the grid columns
    ''' "Original String" and "Translation", not the table's own column names.
    ''' </summary>
    Public Sub SaveTranslation(ByVal Table As DataTable)
        EndGridEdits(Table)
        ' If a transaction is already open this joins it, and the commit below then commits that
        ' transaction as well.
        BeginTransaction()
        ExecuteSQL("DELETE FROM Translation")
        For Each oRow As DataRow In Table.Rows
            ' Deleted rows are skipped because their values can no longer be read, and rows
            ' without an original string are skipped because it is the table's key.
            If oRow.RowState <> DataRowState.Deleted AndAlso Not IsDBNull(oRow("Original String")) Then
                ExecuteSQL("INSERT INTO Translation (OriginalString, UserString) VALUES (?, ?)", oRow("Original String"), oRow("Translation"))
            End If
        Next
        ' The cached Translation dictionary is left as it is here; callers set it to Nothing to
        ' load the new rows.
        CommitTransaction()
    End Sub

    ''' <summary>
    ''' Translates every caption of a form, or with Revert puts the original captions back.
    ''' </summary>
    Public Sub TranslateForm(ByVal frm As Form, Optional ByVal Revert As Boolean = False)
        ' Translating needs the flag, while reverting always runs, so captions can be restored
        ' after the flag is turned off.
        If Not Revert AndAlso Not mUseTranslation Then Exit Sub
        frm.Text = TranslateText(frm.Text, Revert)
        TranslateControls(frm.Controls, Revert)
        ' Context menus are not in the form's Controls collection, so they are found through the
        ' form's fields of type ContextMenuStrip; fields still Nothing are skipped.
        For Each oField As Reflection.FieldInfo In frm.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
            If GetType(ContextMenuStrip).IsAssignableFrom(oField.FieldType) Then
                Dim oMenu As ContextMenuStrip = CType(oField.GetValue(frm), ContextMenuStrip)
                If oMenu IsNot Nothing Then TranslateItems(oMenu.Items, Revert)
            End If
        Next
    End Sub

    Private Function TranslateText(ByVal Text As String, ByVal Revert As Boolean) As String
        ' Revert maps a shown user text back through the reverse search in GetOriginalString.
        If Revert Then Return GetOriginalString(Text)
        Return GetString(Text)
    End Function

    ''' <summary>
    ''' Walks the control tree depth-first. Tool strips, list-view columns and grid headers are
    ''' handled by their item or column texts. Input controls such as text boxes, lists, up-downs,
    ''' date pickers and browsers are skipped, so their values are never replaced.
    ''' </summary>
    Private Sub TranslateControls(ByVal Controls As Control.ControlCollection, ByVal Revert As Boolean)
        For Each oControl As Control In Controls
            If TypeOf oControl Is ToolStrip Then
                TranslateItems(CType(oControl, ToolStrip).Items, Revert)
            ElseIf TypeOf oControl Is ListView Then
                For Each oColumn As ColumnHeader In CType(oControl, ListView).Columns
                    oColumn.Text = TranslateText(oColumn.Text, Revert)
                Next
            ElseIf TypeOf oControl Is DataGridView Then
                For Each oColumn As DataGridViewColumn In CType(oControl, DataGridView).Columns
                    oColumn.HeaderText = TranslateText(oColumn.HeaderText, Revert)
                Next
            ElseIf Not (TypeOf oControl Is TextBoxBase OrElse TypeOf oControl Is ListControl OrElse TypeOf oControl Is UpDownBase OrElse TypeOf oControl Is DateTimePicker OrElse TypeOf oControl Is WebBrowser) Then
                oControl.Text = TranslateText(oControl.Text, Revert)
            End If
            ' Recursion also reaches the children of containers such as panels and tab pages.
            If oControl.HasChildren Then TranslateControls(oControl.Controls, Revert)
        Next
    End Sub

    Private Sub TranslateItems(ByVal Items As ToolStripItemCollection, ByVal Revert As Boolean)
        For Each oItem As ToolStripItem In Items
            ' Text boxes and combo boxes inside tool strips hold data, not captions, so their text
            ' is left alone.
            If Not TypeOf oItem Is ToolStripTextBox AndAlso Not TypeOf oItem Is ToolStripComboBox Then
                oItem.Text = TranslateText(oItem.Text, Revert)
            End If
            ' Submenus are translated through recursion over each drop-down item's children.
            If TypeOf oItem Is ToolStripDropDownItem Then TranslateItems(CType(oItem, ToolStripDropDownItem).DropDownItems, Revert)
        Next
    End Sub

#End Region

#Region "Events"

    Public Sub RaiseEventInfo(ByVal Text As String)
        RaiseEvent EVT_INFO(Me, New ProgressEventArgs With {.ItemName = Text})
    End Sub

    Public Sub RaiseEventSubInfo(ByVal Text As String)
        RaiseEvent EVT_SUBINFO(Me, New ProgressEventArgs With {.ItemName = Text})
    End Sub

    Public Sub RaiseEventItemProcessed(ByVal ItemName As String)
        RaiseEvent EVT_ITEM_PROCESSED(Me, New ProgressEventArgs With {.ItemName = ItemName})
    End Sub

    Public Sub RaiseEventMaxValueSet(ByVal Value As Integer)
        RaiseEvent EVT_MAX_VALUE_SET(Me, New ProgressEventArgs With {.MaxValue = Value})
    End Sub

    Public Sub RaiseEventSetProgress(ByVal Percent As Integer)
        ' The percentage travels in the MaxValue field of the arguments.
        RaiseEvent EVT_SET_PROGRESS(Me, New ProgressEventArgs With {.MaxValue = Percent})
    End Sub

    Friend Sub RaiseEventError(ByVal ex As Exception, ByVal Message As String, ByVal ParamArray Args() As Object)
        ' The message and its arguments are passed unformatted; formatting is left to the handler.
        RaiseEvent EVT_ERROR(Me, New ProgressEventArgs With {.ex = ex, .Message = Message, .MessageArguments = Args})
    End Sub

#End Region

End Class

''' <summary>
''' Access' switch(condition1, value1, ...): the value of the first true condition, else NULL.
''' </summary>
<SqliteFunction(Name:="SWITCH", Arguments:=-1, FuncType:=FunctionType.Scalar)>
Friend Class clsSqlSwitch
    Inherits SqliteFunction

    Public Overrides Function Invoke(ByVal args() As Object) As Object
        ' Walks the (condition, value) pairs, reading each condition as a number and treating any
        ' non-zero value as true. A trailing unpaired argument is ignored. Example:
        ' SWITCH(0,'a',1,'b') gives 'b', and SWITCH(0,'a') gives NULL.
        For i As Integer = 0 To args.Length - 2 Step 2
            If Not IsDBNull(args(i)) AndAlso args(i) IsNot Nothing AndAlso CDbl(args(i)) <> 0 Then Return args(i + 1)
        Next
        Return DBNull.Value
    End Function
End Class

''' <summary>
''' Access' right(text, length): the last characters of a text.
''' </summary>
<SqliteFunction(Name:="ACCESSRIGHT", Arguments:=2, FuncType:=FunctionType.Scalar)>
Friend Class clsSqlRight
    Inherits SqliteFunction

    Public Overrides Function Invoke(ByVal args() As Object) As Object
        ' A NULL text stays NULL. Strings.Right returns the whole text when the length exceeds it,
        ' so ACCESSRIGHT('12345', 2) gives '45' and ACCESSRIGHT('ab', 5) gives 'ab'.
        If IsDBNull(args(0)) OrElse args(0) Is Nothing Then Return DBNull.Value
        Return Strings.Right(CStr(args(0)), CInt(args(1)))
    End Function
End Class
