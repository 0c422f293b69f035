''' <summary>
''' Lets the user write SQL in a highlighted text box, run it through mDB and browse the rows in
''' listQueryResult, and keeps a named list of saved queries. listQueryResult has two modes flagged
''' by mTableMode: the fixed table-and-field reference from ListTables, shown on load, and query
''' results from SendQuery, sortable by column. Saved queries are read from SQLQueries on Load; each
''' list item's Tag holds its query object, which the select, save, rename and delete handlers read
''' and update through mDB.SaveToDB. Editing the SQL clears the filter box; only a run with a
''' profileid column or a saved filter query turns it back on.
''' </summary>
Public Class frmSQLQueries

    ''' <summary>
    ''' Win32 call that freezes redrawing of one window while textSQL_TextChanged recolours the
    ''' text; passing 0 lifts the freeze again, so every lock must be followed by
    ''' LockWindowUpdate(0).
    ''' </summary>
    Declare Function LockWindowUpdate Lib "user32" Alias "LockWindowUpdate" (ByVal hwndLock As Integer) As Integer

    ''' <summary>
    ''' Whole-word, case-insensitive keywords painted red while typing; the two-word entries only
    ''' match when a single space separates the words, so "group  by" with two spaces stays black.
    ''' </summary>
    Private mKeywords As New System.Text.RegularExpressions.Regex("\b(select|from|where|using|group by|order by|on|join|inner|outer|insert|into|update|table|values|set|delete|left|right|as)\b", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    ''' <summary>
    ''' Painted blue after the keywords; the two lists share no word, so each match ends up with
    ''' exactly one colour.
    ''' </summary>
    Private mOperators As New System.Text.RegularExpressions.Regex("\b(and|or|not|in|like|sum|top|count|iif|switch|desc|asc|month|day|year|now)\b", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    ''' <summary>
    ''' True while listQueryResult shows the table reference from ListTables, so column clicks are
    ''' ignored; SendQuery sets it back to False before filling in results.
    ''' </summary>
    Private mTableMode As Boolean = False

    ''' <summary>
    ''' List of saved SQL queries.
    ''' </summary>
    Private mSQLQueries As New CCViewerDb.clsCCVSQLQueries
    ''' <summary>
    ''' The form edits this same collection directly: the save handler adds to it and the delete
    ''' handler removes from it. Rename and delete then write the whole collection back. It must be
    ''' assigned before the form loads, because the Load handler builds listSQLQueries from it once.
    ''' </summary>
    Public Property SQLQueries() As CCViewerDb.clsCCVSQLQueries
        Get
            Return (mSQLQueries)
        End Get
        Set(value As CCViewerDb.clsCCVSQLQueries)
            mSQLQueries = value
        End Set
    End Property

    ''' <summary>
    ''' Fills listQueryResult with a fixed reference of tables: one bold row per table, with its
    ''' field names as subitems and type hints such as "[int]" or "[bool]" appended to non-text
    ''' fields. The lines here are typed by hand, so a new database field only shows up if it is
    ''' added here.
    ''' </summary>
    Private Sub ListTables()
        Dim lItem As ListViewItem
        Dim i As Integer

        ' Set before the list is rebuilt so a column click during or after the rebuild cannot sort
        ' the reference rows.
        mTableMode = True

        With listQueryResult

            ' The sorter left behind by an earlier query run is dropped first, so the hand-written
            ' table order is not reordered while the rows are added.
            .ListViewItemSorter = Nothing
            .BeginUpdate()
            .Items.Clear()
            .Columns.Clear()
            .Sorting = SortOrder.None 'to avoid, that user will try to sort columns and got error

            ' One column for the table name plus 30 field columns. Profiles is the widest entry,
            ' with exactly 30 fields, so all of its subitems get a header; a table with more
            ' fields would overflow the headers.
            .Columns.Add(GetString("Tables")).Width = 100
            For i = 1 To 30
                .Columns.Add(GetString("Field") & " " & i).Width = 100
            Next

            ' Reihenfolge wie in den Tabellen
            lItem = .Items.Add("AdditionalInfo")
            ' Without this the bold font set on the item would also apply to every field subitem;
            ' with it, only the table name in the first column is bold.
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("ProfileID")
            lItem.SubItems.Add("InfoName")
            lItem.SubItems.Add("InfoValue")
            lItem.SubItems.Add("InfoType")
            lItem.SubItems.Add("InfoCategory")

            lItem = .Items.Add("Alias")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("AliasName")
            lItem.SubItems.Add("CommonName")
            lItem.SubItems.Add("BirthYear [int]")
            lItem.SubItems.Add("Comment")

            lItem = .Items.Add("AudioFormats")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("ProfileID")
            lItem.SubItems.Add("OrderPos [int]")
            lItem.SubItems.Add("Language")
            lItem.SubItems.Add("Compression")
            lItem.SubItems.Add("Channels")

            lItem = .Items.Add("Awards")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("Award")
            lItem.SubItems.Add("Year [int]")
            lItem.SubItems.Add("Category")
            lItem.SubItems.Add("MovieTitle")
            lItem.SubItems.Add("Won [bool]")
            lItem.SubItems.Add("Nominee")
            lItem.SubItems.Add("MovieYear [int]")

            lItem = .Items.Add("BoxSet")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("ChildID")
            lItem.SubItems.Add("BoxSetID")

            lItem = .Items.Add("CastCrew")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("Name")
            lItem.SubItems.Add("Role")
            lItem.SubItems.Add("DubbingArtist")
            lItem.SubItems.Add("ProfileID")
            lItem.SubItems.Add("Position [int]")
            lItem.SubItems.Add("BirthYear [int]")
            lItem.SubItems.Add("IsUncredited [bool]")
            lItem.SubItems.Add("IsVoice [bool]")
            lItem.SubItems.Add("IsCast [bool]")
            lItem.SubItems.Add("IsCreditOnly [bool]")

            lItem = .Items.Add("Currencies")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("CurrencyID")
            lItem.SubItems.Add("CurrencyName")
            lItem.SubItems.Add("CurrencySymbol")

            lItem = .Items.Add("CurrencyRates")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("ExchangeDate [date]")
            lItem.SubItems.Add("CurrencyID_from")
            lItem.SubItems.Add("CurrencyID_to")
            lItem.SubItems.Add("ConversionValue [double]")

            lItem = .Items.Add("DbInfo")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("InfoName")
            lItem.SubItems.Add("InfoValue")
            lItem.SubItems.Add("Comment")

            lItem = .Items.Add("Discs")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("ProfileID")
            lItem.SubItems.Add("DiscNo [int]")
            lItem.SubItems.Add("Description")
            lItem.SubItems.Add("DiscIDSideA")
            lItem.SubItems.Add("LabelSideA")
            lItem.SubItems.Add("DescriptionSideB")
            lItem.SubItems.Add("DiscIDSideB")
            lItem.SubItems.Add("LabelSideB")
            lItem.SubItems.Add("DualSided [bool]")
            lItem.SubItems.Add("DualLayered [bool]")
            lItem.SubItems.Add("DualLayeredSideB [bool]")
            lItem.SubItems.Add("Flipper [bool]")
            lItem.SubItems.Add("Location")
            lItem.SubItems.Add("Slot")

            lItem = .Items.Add("Episodes")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("EpisodeID")
            lItem.SubItems.Add("EpisodeNo")
            lItem.SubItems.Add("EpisodeTitle")
            lItem.SubItems.Add("EpisodeOriginalTitle")
            lItem.SubItems.Add("Season")
            lItem.SubItems.Add("Overview")
            lItem.SubItems.Add("Runtime [int]")
            lItem.SubItems.Add("Rating")
            lItem.SubItems.Add("Airdate [date]")
            lItem.SubItems.Add("Notes")
            lItem.SubItems.Add("SeriesID")
            lItem.SubItems.Add("RatingSystem")
            lItem.SubItems.Add("RatingDetails")

            lItem = .Items.Add("Events")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("EventID [int]")
            lItem.SubItems.Add("ProfileID")
            lItem.SubItems.Add("UserID")
            lItem.SubItems.Add("EventType")
            lItem.SubItems.Add("EventTimeStamp [date]")
            lItem.SubItems.Add("Comment")

            lItem = .Items.Add("Features")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("ProfileID")
            lItem.SubItems.Add("Feature")

            lItem = .Items.Add("Genres")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("ProfileID")
            lItem.SubItems.Add("Genre")

            lItem = .Items.Add("LoanInfo")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("ProfileID")
            lItem.SubItems.Add("UserID")
            lItem.SubItems.Add("LoanedDue [date]")

            lItem = .Items.Add("Locks")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("ProfileID")
            lItem.SubItems.Add("LockName")

            lItem = .Items.Add("MetaInfo")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("ProfileID")
            lItem.SubItems.Add("InfoName")
            lItem.SubItems.Add("InfoValue")

            lItem = .Items.Add("Profile2Episodes")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("ProfileID")
            lItem.SubItems.Add("EpisodeID")

            lItem = .Items.Add("Profiles")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("ProfileID")
            lItem.SubItems.Add("Medium")
            lItem.SubItems.Add("Title")
            lItem.SubItems.Add("OriginalTitle")
            lItem.SubItems.Add("SortTitle")
            lItem.SubItems.Add("OriginalSortTitle")
            lItem.SubItems.Add("CustomTitle")
            lItem.SubItems.Add("CustomSortTitle")
            lItem.SubItems.Add("Description")
            lItem.SubItems.Add("ColNo")
            lItem.SubItems.Add("ColType")
            lItem.SubItems.Add("UPC")
            lItem.SubItems.Add("ProfileTimestamp [date]")
            lItem.SubItems.Add("Rating")
            lItem.SubItems.Add("RatingSystem")
            lItem.SubItems.Add("RatingDetails")
            lItem.SubItems.Add("ProdYear [int]")
            lItem.SubItems.Add("Released [date]")
            lItem.SubItems.Add("Runtime [int]")
            lItem.SubItems.Add("CaseType")
            lItem.SubItems.Add("Overview")
            lItem.SubItems.Add("Notes")
            lItem.SubItems.Add("Eastereggs")
            lItem.SubItems.Add("LastEdited [date]")
            lItem.SubItems.Add("WishListPriority [int]")
            lItem.SubItems.Add("DataSource")
            lItem.SubItems.Add("Locality")
            lItem.SubItems.Add("CountryOfOrigin")
            lItem.SubItems.Add("MD5")
            lItem.SubItems.Add("CountAs [int]")

            lItem = .Items.Add("PurchaseInfo")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("ProfileID")
            lItem.SubItems.Add("Price [double]")
            lItem.SubItems.Add("CurrencyID")
            lItem.SubItems.Add("PurchaseDate [date]")
            lItem.SubItems.Add("PurchasePlace")
            lItem.SubItems.Add("IsGift [bool]")
            lItem.SubItems.Add("ReceivedFrom")

            lItem = .Items.Add("Regions")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("ProfileID")
            lItem.SubItems.Add("Region [int]")

            lItem = .Items.Add("Retailers")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("Name")
            lItem.SubItems.Add("Type")
            lItem.SubItems.Add("Website")
            lItem.SubItems.Add("IsActive [bool]")

            lItem = .Items.Add("Reviews")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("ProfileID")
            lItem.SubItems.Add("Film [int]")
            lItem.SubItems.Add("Video [int]")
            lItem.SubItems.Add("Audio [int]")
            lItem.SubItems.Add("Extras [int]")

            lItem = .Items.Add("SQLQueries")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("Name")
            lItem.SubItems.Add("SQLStatement")
            lItem.SubItems.Add("IsFilter")

            lItem = .Items.Add("SRPInfo")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("ProfileID")
            lItem.SubItems.Add("SRPValue [double]")
            lItem.SubItems.Add("CurrencyID")

            lItem = .Items.Add("Studios")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("ProfileID")
            lItem.SubItems.Add("Studio")
            lItem.SubItems.Add("Type")

            lItem = .Items.Add("Subtitles")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("ProfileID")
            lItem.SubItems.Add("Subtitle")

            lItem = .Items.Add("Tags")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("ProfileID")
            lItem.SubItems.Add("TagName")
            lItem.SubItems.Add("FullyQualifiedName")

            lItem = .Items.Add("Translation")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("OriginalString")
            lItem.SubItems.Add("UserString")

            lItem = .Items.Add("TVCastCrew")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("Name")
            lItem.SubItems.Add("Role")
            lItem.SubItems.Add("DubbingArtist")
            lItem.SubItems.Add("Position [int]")
            lItem.SubItems.Add("EpisodeID")
            lItem.SubItems.Add("BirthYear [int]")
            lItem.SubItems.Add("IsUncredited [bool]")
            lItem.SubItems.Add("IsVoice [bool]")
            lItem.SubItems.Add("IsCast [bool]")
            lItem.SubItems.Add("IsRegular [bool]")
            lItem.SubItems.Add("IsCreditOnly [bool]")

            lItem = .Items.Add("TVSeries")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("SeriesID")
            lItem.SubItems.Add("OriginalTitle")
            lItem.SubItems.Add("Title")
            lItem.SubItems.Add("SortTitle")
            lItem.SubItems.Add("OriginalSortTitle")

            lItem = .Items.Add("Users")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("UserID")
            lItem.SubItems.Add("PhoneNumber")
            lItem.SubItems.Add("EmailAddress")
            lItem.SubItems.Add("IsActive [bool]")

            lItem = .Items.Add("VideoFormat")
            lItem.UseItemStyleForSubItems = False
            lItem.Font = New Font(lItem.Font, FontStyle.Bold)
            lItem.SubItems.Add("ProfileID")
            lItem.SubItems.Add("AspectRatio")
            lItem.SubItems.Add("LetterBox [bool]")
            lItem.SubItems.Add("PanAndScan [bool]")
            lItem.SubItems.Add("FullFrame [bool]")
            lItem.SubItems.Add("F16X9 [bool]")
            lItem.SubItems.Add("VideoStandard")
            lItem.SubItems.Add("Color")
            lItem.SubItems.Add("Dim2D [bool]")
            lItem.SubItems.Add("Dim3DAnaglyph [bool]")
            lItem.SubItems.Add("Dim3DBluRay [bool]")

            .EndUpdate()
        End With

        ' labelError doubles as a help panel while the reference is shown; SendQuery empties it
        ' before each run and reuses it for error messages.
        labelError.Text = GetString("Usage:") & vbCrLf &
            GetString("Single quotes inside of values must be replaced by two single quotes") & vbCrLf &
            GetString("Example: Role = 'T'Pol' has to be Role = 'T''Pol'") & vbCrLf &
            GetString("Wildcard is the asterisk:") & vbCrLf &
            GetString("Example: SELECT Name FROM Cast WHERE Name LIKE 'An%'") & vbCrLf &
            GetString("Using variables: $VariableName$")

    End Sub

    Private Sub btListTables_Click(sender As System.Object, e As System.EventArgs) Handles btListTables.Click
        ListTables()
    End Sub

    ''' <summary>
    ''' Translates the controls first, then adds one entry per saved query with the query object in
    ''' Tag, which the selection, rename and delete handlers rely on. Finally it shows the table
    ''' reference as the start view.
    ''' </summary>
    Private Sub frmSQLQueries_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Dim lItem As ListViewItem
        Dim lSQLQuery As CCViewerDb.clsCCVSQLQuery

        mDB.TranslateForm(Me, False)

        For Each lSQLQuery In mSQLQueries
            lItem = listSQLQueries.Items.Add(lSQLQuery.Name)
            lItem.Tag = lSQLQuery
        Next

        'Default-Table anzeigen
        ListTables()

    End Sub

    ''' <summary>
    ''' Setting textSQL.Text raises textSQL_TextChanged, which unticks and disables chkIsFilter, so
    ''' the filter flag must be applied after the text. The box is then enabled only when the saved
    ''' query is a filter: such a query can be unticked, while a non-filter query can only be ticked
    ''' after a run returns a profileid column.
    ''' </summary>
    Private Sub ShowQuery(ByRef SQLQuery As CCViewerDb.clsCCVSQLQuery)
        textSQL.Text = SQLQuery.Statement
        chkIsFilter.Enabled = False
        chkIsFilter.Checked = SQLQuery.IsFilter
        If chkIsFilter.Checked Then chkIsFilter.Enabled = True
    End Sub

    Private Sub listSQLQueries_DoubleClick(sender As System.Object, e As System.EventArgs) Handles listSQLQueries.DoubleClick
        SendQuery()
    End Sub

    ''' <summary>
    ''' Only the newly selected item is loaded; the deselection event fired for the previous item is
    ''' ignored.
    ''' </summary>
    Private Sub listSQLQueries_ItemSelectionChanged(sender As System.Object, e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles listSQLQueries.ItemSelectionChanged
        If e.IsSelected Then
            ShowQuery(e.Item.Tag)
        End If
    End Sub

    Private Sub btSendQuery_Click(sender As System.Object, e As System.EventArgs) Handles btSendQuery.Click
        SendQuery()
    End Sub

    ''' <summary>
    ''' Runs the text in textSQL: update and insert statements are only executed, and every other
    ''' statement is opened as a DataTable and copied into listQueryResult. Any exception is shown
    ''' in labelError instead of being raised.
    ''' </summary>
    Private Sub SendQuery()
        Dim lSQL As String
        Dim lDataTable As DataTable
        Dim lDataColumn As DataColumn
        Dim lItem As ListViewItem
        Dim lDataRow As DataRow
        Dim lID As Integer

        Dim lInputSQL As Microsoft.VisualBasic.Collection

        ' The sorter from the previous run is removed so it does not sort rows while the new
        ' result is added; a fresh one is attached at the end.
        listQueryResult.ListViewItemSorter = Nothing

        Try
            lSQL = ReplaceOldBoolInSQL(textSQL.Text)
            ' A Nothing result ends the method before anything is run or cleared. Otherwise the
            ' Collection is 1-based, so item 1 is the SQL that is actually executed.
            lInputSQL = UserInputSQLQuery(lSQL, Me)
            If lInputSQL Is Nothing Then Exit Sub
            lSQL = lInputSQL(1)

            labelError.Text = ""

            ' The test uses the raw text box content, not lSQL. Only text that begins with "update
            ' " or "insert " (any case) skips the result list, so a leading space or line break
            ' sends such a statement through OpenRecordSet instead.
            If (textSQL.Text.StartsWith("update ", StringComparison.OrdinalIgnoreCase) Or textSQL.Text.StartsWith("insert ", StringComparison.OrdinalIgnoreCase)) Then
                'update and insert does not return a result, do not fill the listView
                mDB.ExecuteSQL(lSQL)
            Else
                With listQueryResult
                    .BeginUpdate()
                    .Items.Clear()
                    mTableMode = False
                    .Columns.Clear()

                    lDataTable = mDB.OpenRecordSet(lSQL)

                    For Each lDataColumn In lDataTable.Columns
                        ' Every column gets an equal share of the list width minus 10 pixels; for
                        ' example, an 800-pixel list with 4 columns gives CInt(0.25 * 800) - 10 =
                        ' 190 each. With no columns the loop never runs, so the division is never
                        ' evaluated.
                        .Columns.Add(lDataColumn.ColumnName, CInt(1 / lDataTable.Columns.Count * .Width) - 10)
                    Next

                    ' The window title shows the row count of the last run.
                    Me.Text = GetString("SQL Queries ({0} records)", lDataTable.Rows.Count.ToString)

                    ' The first value of each row creates the item and the remaining values become
                    ' its subitems in column order. lItem is reset per row so values never attach
                    ' to the previous row's item.
                    For Each lDataRow In lDataTable.Rows
                        lItem = Nothing
                        For lID = 0 To lDataRow.ItemArray.Count - 1
                            If lID = 0 Then
                                lItem = .Items.Add(lDataRow(lID).ToString)
                            Else
                                lItem.SubItems.Add(lDataRow(lID).ToString)
                            End If
                        Next
                    Next

                    'is filter enabled?
                    chkIsFilter.Enabled = False
                    ' Column names are compared in lower case and as substrings, so "ProfileID",
                    ' "PROFILEID" or "P.ProfileID" all enable the filter box. Without such a
                    ' column, the box is also unticked so a stale filter flag cannot be saved.
                    For Each lDataColumn In lDataTable.Columns
                        If lDataColumn.ColumnName.ToLower.Contains("profileid") Then
                            chkIsFilter.Enabled = True
                            Exit For
                        End If
                    Next
                    If chkIsFilter.Enabled = False Then chkIsFilter.Checked = False

                    .EndUpdate()

                    ' The sorter is attached only after all rows are in place, so adding rows is
                    ' not slowed by sorting; column clicks then sort through
                    ' listQueryResult_ColumnClick.
                    .ListViewItemSorter = New CCViewerUI.ListViewColumnSorter()

                End With
            End If

        Catch ex As Exception
            ' The error stays red afterwards. EndUpdate releases the redraw freeze if the failure
            ' happened after BeginUpdate, for example when OpenRecordSet throws.
            labelError.Text = ex.Message
            labelError.ForeColor = Color.Red
            listQueryResult.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' Saves the current SQL under a name, prefilled from the focused saved query. An empty name,
    ''' which is also what InputBox returns on Cancel, aborts. Names are matched case-insensitively,
    ''' so typing "top10" when "Top10" exists asks whether to replace it.
    ''' </summary>
    Private Sub btSaveQuery_Click(sender As System.Object, e As System.EventArgs) Handles btSaveQuery.Click
        Dim lName As String
        Dim lResult As MsgBoxResult
        Dim lItem As ListViewItem
        Dim lSQLQuery As CCViewerDb.clsCCVSQLQuery

        lName = ""
        If listSQLQueries.FocusedItem IsNot Nothing Then
            lName = listSQLQueries.FocusedItem.Text
        End If

        lName = InputBox(GetString("Enter a name for the query:"), GetString("Query Name"), lName)
        If lName = "" Then Exit Sub

        'add if different names
        lSQLQuery = New CCViewerDb.clsCCVSQLQuery
        lSQLQuery.Name = lName
        lSQLQuery.Statement = textSQL.Text
        lSQLQuery.IsFilter = chkIsFilter.Checked
        For Each lItem In listSQLQueries.Items
            If LCase(lItem.Text) = LCase(lName) Then
                lResult = MsgBox(GetString("Query with name {0} does already exist! Replace existing?", lName), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, GetString("Name exists"))
                If lResult = MsgBoxResult.No Then
                    Exit Sub 'added after sf bug fix #240: "Override of saved Query".
                ElseIf lResult = MsgBoxResult.Yes Then
                    ' Replacing updates the existing object in place and keeps its original name
                    ' and casing; only the statement and filter flag change before that single
                    ' query is saved.
                    lItem.Tag.Statement = textSQL.Text
                    lItem.Tag.IsFilter = lSQLQuery.IsFilter
                    mDB.SaveToDB(lItem.Tag)
                    Exit Sub
                End If
            End If
        Next

        ' A new name is added to the shared collection, shown and selected in the list, and then
        ' saved on its own.
        mSQLQueries.AddSQLQuery(lSQLQuery)

        lItem = listSQLQueries.Items.Add(lSQLQuery.Name)
        lItem.Tag = lSQLQuery
        lItem.Selected = True : lItem.Focused = True
        mDB.SaveToDB(lSQLQuery)

    End Sub

    ''' <summary>
    ''' Opens the statistics form without blocking, owned by this form so it stays in front of it.
    ''' </summary>
    Private Sub btCharts_Click(sender As System.Object, e As System.EventArgs) Handles btCharts.Click
        Dim lfrmStatistics As New frmStatistics

        lfrmStatistics.Show(Me)

    End Sub

    Private Sub mnuCopyListToClipboard_Click(sender As System.Object, e As System.EventArgs) Handles mnuCopyListToClipboard.Click
        CopyListToClipboard(listQueryResult)
    End Sub

    ''' <summary>
    ''' Recolours the whole text on every change. The caret and selection are saved, all text is
    ''' reset to black, keywords are painted red and operators blue, then the selection is restored.
    ''' The window lock hides the selection jumping around during this.
    ''' </summary>
    Private Sub textSQL_TextChanged(sender As System.Object, e As System.EventArgs) Handles textSQL.TextChanged
        Dim lStartPosition As Integer
        Dim lSelectionLength As Integer

        Dim lMatch As System.Text.RegularExpressions.Match

        LockWindowUpdate(textSQL.Handle.ToInt32)

        lStartPosition = textSQL.SelectionStart
        lSelectionLength = textSQL.SelectionLength
        textSQL.SelectAll()
        textSQL.SelectionColor = Color.Black

        For Each lMatch In mKeywords.Matches(textSQL.Text)
            textSQL.Select(lMatch.Index, lMatch.Length)
            textSQL.SelectionColor = Color.Red
        Next

        For Each lMatch In mOperators.Matches(textSQL.Text)
            textSQL.Select(lMatch.Index, lMatch.Length)
            textSQL.SelectionColor = Color.Blue
        Next

        textSQL.SelectionStart = lStartPosition
        textSQL.SelectionLength = lSelectionLength

        ' Resets the typing colour at the restored caret; without it, text typed right after a
        ' keyword would continue in red or blue.
        textSQL.SelectionColor = Color.Black

        LockWindowUpdate(0)

        ' Any edit makes the last run's columns irrelevant, so the filter box stays off until the
        ' next run or a saved query sets it again.
        chkIsFilter.Checked = False
        chkIsFilter.Enabled = False

    End Sub

    Private Sub listQueryResult_MouseEnter(sender As Object, e As System.EventArgs) Handles listQueryResult.MouseEnter
        ' Focus follows the mouse only while this form is active, so hovering over it never pulls
        ' focus away from another window.
        If Form.ActiveForm Is Me Then listQueryResult.Focus()
    End Sub

    Private Sub textSQL_MouseEnter(sender As Object, e As System.EventArgs) Handles textSQL.MouseEnter
        If Form.ActiveForm Is Me Then textSQL.Focus()
    End Sub

    Private Sub frmSQLQueries_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+Enter runs the query; suppressing the key press stops the Enter from also inserting
        ' a line break into textSQL.
        If e.Control And e.KeyCode = Keys.Enter Then
            SendQuery()
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub contextListQueries_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles contextListQueries.Opening
        ' The menu only opens over a focused saved query, which is what lets cmnuDeleteQuery_Click
        ' read FocusedItem without checking it.
        If listSQLQueries.FocusedItem Is Nothing Then e.Cancel = True
    End Sub

    Private Sub cmnuDeleteQuery_Click(sender As Object, e As System.EventArgs) Handles cmnuDeleteQuery.Click

        Dim lSQLQuery As CCViewerDb.clsCCVSQLQuery

        lSQLQuery = listSQLQueries.FocusedItem.Tag

        ' Only Yes deletes; No and Cancel do nothing. The query is removed from the collection,
        ' the whole collection is saved, and then the list entry is removed.
        If MsgBox(GetString("Delete SQL query '{0}'?", lSQLQuery.Name), MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
            SQLQueries.Remove(lSQLQuery)
            mDB.SaveToDB(SQLQueries, True)
            listSQLQueries.Items.Remove(listSQLQueries.FocusedItem)
        End If
    End Sub

    ''' <summary>
    ''' Renames the focused saved query. The new name is checked case-insensitively against every
    ''' entry, including the query itself, so changing only the casing of its own name (for example
    ''' "top" to "Top") is refused as a duplicate.
    ''' </summary>
    Private Sub cmnuRenameSQLQuery_Click(sender As System.Object, e As System.EventArgs) Handles cmnuRenameSQLQuery.Click

        Dim lSQLQuery As CCViewerDb.clsCCVSQLQuery
        Dim lSQLQueryItem As ListViewItem
        Dim lName As String

        If listSQLQueries.FocusedItem Is Nothing Then Exit Sub

        lSQLQuery = listSQLQueries.FocusedItem.Tag

        lName = ""
        lName = lSQLQuery.Name

        lName = InputBox(GetString("Enter a name for the query:"), GetString("Query Name"), lName)
        If lName = "" Then Exit Sub

        For Each lSQLQueryItem In listSQLQueries.Items
            If lSQLQueryItem.Text.ToLower = lName.ToLower Then
                MsgBox(GetString("Name already exists!"))
                Exit Sub
            End If
        Next

        ' The query object and its list entry are renamed together, then the whole collection is
        ' saved so the stored name matches the list.
        lSQLQuery.Name = lName
        listSQLQueries.FocusedItem.Text = lName

        mDB.SaveToDB(SQLQueries, True)

    End Sub

    ''' <summary>
    ''' Sorts result columns in ascending order through mTools; it does nothing while the table
    ''' reference is shown, so the hand-written table order stays as built.
    ''' </summary>
    Private Sub listQueryResult_ColumnClick(sender As Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles listQueryResult.ColumnClick

        If mTableMode Then Exit Sub
        mTools.ListViewColumnSort(listQueryResult, e.Column, System.Windows.Forms.SortOrder.Ascending)

    End Sub
End Class
