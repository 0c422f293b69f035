''' <summary>
''' Users, retailers, currencies and rates, the value lists of the editors, aliases and crew
''' roles, awards, saved SQL queries, the chart table of scripts and the cover/headshot images.
''' </summary>
Partial Public Class clsCCVDB

    Private mUsers As Dictionary(Of String, clsCCVUser)
    Private mRetailers As Dictionary(Of String, clsCCVRetailer)
    Private mCurrencies As Dictionary(Of String, clsCCVCurrency)
    Private mExchangeRates As List(Of clsExchangeRate)
    Private mExchangeCurrencies As List(Of String)
    Private mCollectionTypes As List(Of String)
    Private mMediaTypes As List(Of String)
    Private mCrossLinks As Dictionary(Of String, String)
    Private mCrewMapping As Dictionary(Of String, String)
    Private mDPCrewTypes As Dictionary(Of String, String)
    Private mSQLQueries As clsCCVSQLQueries
    Private mChartTable As New clsCCVChartTable

    ''' <summary>
    ''' The collection types DVD Profiler knows; offered even when no profile has them yet.
    ''' </summary>
    Private Shared ReadOnly mProfilerColTypes As String() = {"Owned", "Ordered", "WishList"}

    ''' <summary>
    ''' DVD Profiler's crew roles ("credit subtypes") and the crew type each belongs to.
    ''' </summary>
    Private Shared ReadOnly mDPCrewRoles As String() = {
        "Director=Direction",
        "Original Material By=Writing", "Screenwriter=Writing", "Writer=Writing", "Original Characters By=Writing",
        "Created By=Writing", "Story By=Writing",
        "Producer=Production", "Executive Producer=Production",
        "Cinematographer=Cinematography", "Director of Photography=Cinematography",
        "Film Editor=Film Editing",
        "Composer=Music", "Song Writer=Music", "Theme By=Music",
        "Sound=Sound", "Sound Designer=Sound", "Supervising Sound Editor=Sound", "Sound Editor=Sound",
        "Sound Re-Recording Mixer=Sound", "Production Sound Mixer=Sound",
        "Production Designer=Art", "Art Director=Art", "Costume Designer=Art", "Make-up Artist=Art",
        "Visual Effects=Art", "Make-up Effects=Art", "Creature Design=Art"}

    ''' <summary>
    ''' Drops every lookup read from the database; each is read again on its next use.
    ''' </summary>
    Friend Sub ClearLookupCaches()
        mUsers = Nothing
        mRetailers = Nothing
        mCurrencies = Nothing
        mExchangeRates = Nothing
        mExchangeCurrencies = Nothing
        mCollectionTypes = Nothing
        mMediaTypes = Nothing
        mCrossLinks = Nothing
        mCrewMapping = Nothing
        mSQLQueries = Nothing
    End Sub

#Region "Users, retailers, currencies"

    ''' <summary>
    ''' Users by UserID. The key "" (no user) exists only after AddUser("", "", "").
    ''' </summary>
    Public ReadOnly Property Users As Dictionary(Of String, clsCCVUser)
        Get
            If mUsers Is Nothing Then
                mUsers = New Dictionary(Of String, clsCCVUser)
                If IsDBOpen() Then
                    For Each oRow As DataRow In OpenRecordSet("SELECT UserID FROM Users ORDER BY UserID").Rows
                        Dim strID As String = LookupStr(oRow, "UserID")
                        If Not mUsers.ContainsKey(strID) Then mUsers.Add(strID, New clsCCVUser(strID))
                    Next
                End If
            End If
            Return mUsers
        End Get
    End Property

    ''' <summary>
    ''' Adds a user unless the ID is known. The empty ID is the "no user" entry of the lists and is
    ''' not written to the table.
    ''' </summary>
    Public Sub AddUser(ByVal UserID As String, ByVal Phone As String, ByVal Email As String)
        If Users.ContainsKey(UserID) Then Exit Sub
        If UserID <> "" Then
            ExecuteSQL("INSERT INTO Users (UserID, PhoneNumber, EmailAddress, IsActive) VALUES (?, ?, ?, ?)", UserID, Phone, Email, True)
        End If
        mUsers.Add(UserID, New clsCCVUser(UserID))
    End Sub

    Public Sub RereadUsers()
        mUsers = Nothing
    End Sub

    ''' <summary>
    ''' Retailers by name, always with the key "" (no retailer). A retailer without an IsActive value
    ''' counts as active.
    ''' </summary>
    Public ReadOnly Property Retailers As Dictionary(Of String, clsCCVRetailer)
        Get
            If mRetailers Is Nothing Then
                mRetailers = New Dictionary(Of String, clsCCVRetailer)
                mRetailers.Add("", New clsCCVRetailer("", True))
                If IsDBOpen() Then
                    For Each oRow As DataRow In OpenRecordSet("SELECT Name, IsActive FROM Retailers ORDER BY Name").Rows
                        Dim strName As String = LookupStr(oRow, "Name")
                        If Not mRetailers.ContainsKey(strName) Then
                            mRetailers.Add(strName, New clsCCVRetailer(strName, IsDBNull(oRow("IsActive")) OrElse CBool(oRow("IsActive"))))
                        End If
                    Next
                End If
            End If
            Return mRetailers
        End Get
    End Property

    Public Sub RereadRetailers()
        mRetailers = Nothing
    End Sub

    Public Sub RereadCurrencies()
        mCurrencies = Nothing
    End Sub

    ''' <summary>
    ''' Currencies by CurrencyID, with the key "" for "no currency" so an empty currency box maps
    ''' to an entry.
    ''' </summary>
    Public ReadOnly Property Currencies As Dictionary(Of String, clsCCVCurrency)
        Get
            If mCurrencies Is Nothing Then
                mCurrencies = New Dictionary(Of String, clsCCVCurrency)
                mCurrencies.Add("", New clsCCVCurrency("", "", ""))
                If IsDBOpen() Then
                    For Each oRow As DataRow In OpenRecordSet("SELECT CurrencyID, CurrencySymbol, CurrencyName FROM Currencies ORDER BY CurrencyID").Rows
                        Dim strID As String = LookupStr(oRow, "CurrencyID")
                        If Not mCurrencies.ContainsKey(strID) Then
                            mCurrencies.Add(strID, New clsCCVCurrency(strID, LookupStr(oRow, "CurrencySymbol"), LookupStr(oRow, "CurrencyName")))
                        End If
                    Next
                End If
            End If
            Return mCurrencies
        End Get
    End Property

    ''' <summary>
    ''' One row of CurrencyRates: on ExchangeDate, 1 FromID is worth Value ToID.
    ''' </summary>
    Private Class clsExchangeRate
        Public ExchangeDate As Date
        Public FromID As String
        Public ToID As String
        Public Value As Double
    End Class

    Private Function GetExchangeRates() As List(Of clsExchangeRate)
        If mExchangeRates Is Nothing Then
            mExchangeRates = New List(Of clsExchangeRate)
            mExchangeCurrencies = New List(Of String)
            If IsDBOpen() Then
                For Each oRow As DataRow In OpenRecordSet("SELECT ExchangeDate, CurrencyID_from, CurrencyID_to, ConversionValue FROM CurrencyRates").Rows
                    Dim oRate As New clsExchangeRate
                    oRate.ExchangeDate = LookupDate(oRow, "ExchangeDate").Date
                    oRate.FromID = LookupStr(oRow, "CurrencyID_from")
                    oRate.ToID = LookupStr(oRow, "CurrencyID_to")
                    oRate.Value = LookupDbl(oRow, "ConversionValue")
                    If oRate.FromID = "" Or oRate.ToID = "" Or oRate.Value = 0 Then Continue For
                    mExchangeRates.Add(oRate)
                    If Not mExchangeCurrencies.Contains(oRate.FromID) Then mExchangeCurrencies.Add(oRate.FromID)
                    If Not mExchangeCurrencies.Contains(oRate.ToID) Then mExchangeCurrencies.Add(oRate.ToID)
                Next
                mExchangeCurrencies.Sort()
            End If
        End If
        Return mExchangeRates
    End Function

    ''' <summary>
    ''' The IDs of all currencies that have an exchange rate, sorted.
    ''' </summary>
    Public ReadOnly Property ExchangeCurrencies As List(Of String)
        Get
            GetExchangeRates()
            Return mExchangeCurrencies
        End Get
    End Property

    Public Sub ReloadExchangeRates()
        mExchangeRates = Nothing
        mExchangeCurrencies = Nothing
    End Sub

    ''' <summary>
    ''' Converts with the latest rate dated on or before AtDate, stored in either direction.
    ''' Returns -1 when there is no such rate.
    ''' </summary>
    Public Function ConvertCurrency(ByVal FromID As String, ByVal ToID As String, ByVal Amount As Double, ByVal AtDate As Date) As Double
        If FromID = ToID Then Return Amount
        Dim oBest As clsExchangeRate = Nothing
        For Each oRate As clsExchangeRate In GetExchangeRates()
            If oRate.ExchangeDate > AtDate.Date Then Continue For
            If (oRate.FromID = FromID And oRate.ToID = ToID) Or (oRate.FromID = ToID And oRate.ToID = FromID) Then
                If oBest Is Nothing OrElse oRate.ExchangeDate > oBest.ExchangeDate Then oBest = oRate
            End If
        Next
        If oBest Is Nothing Then Return -1
        If oBest.FromID = FromID Then Return Amount * oBest.Value
        Return Amount / oBest.Value
    End Function

#End Region

#Region "Value lists"

    ''' <summary>
    ''' The collection types of the profiles; with the DbInfo "UseProfilerColTypes" (default on)
    ''' DVD Profiler's Owned, Ordered and WishList come first even when unused.
    ''' </summary>
    Public Function GetCollectionTypes() As List(Of String)
        If mCollectionTypes Is Nothing Then
            Dim lstTypes As New List(Of String)
            Dim lstUsed As List(Of String) = GetDistinctValues("SELECT DISTINCT ColType FROM Profiles")
            ' Read as the program reads its yes/no settings: a number other than 0 is on.
            Dim strUse As String = ReadDbInfo("UseProfilerColTypes", "")
            If Not IsNumeric(strUse) OrElse Val(strUse) <> 0 Then lstTypes.AddRange(mProfilerColTypes)
            For Each strType As String In lstUsed
                If Not lstTypes.Contains(strType) Then lstTypes.Add(strType)
            Next
            mCollectionTypes = lstTypes
        End If
        Return mCollectionTypes
    End Function

    Public Sub ReloadCollectionTypes()
        mCollectionTypes = Nothing
    End Sub

    ''' <summary>
    ''' The media types the profiles use (as stored, "DVD/Blu-ray Disc" included), sorted.
    ''' </summary>
    Public Function GetMediaTypes() As List(Of String)
        If mMediaTypes Is Nothing Then mMediaTypes = GetDistinctValues("SELECT DISTINCT Medium FROM Profiles")
        Return mMediaTypes
    End Function

    Public Sub ReloadMediaTypes()
        mMediaTypes = Nothing
    End Sub

    Public Function GetLocalities() As List(Of String)
        Return GetDistinctValues("SELECT DISTINCT Locality FROM Profiles")
    End Function

    Public ReadOnly Property CaseTypes As List(Of String)
        Get
            Return GetDistinctValues("SELECT DISTINCT CaseType FROM Profiles")
        End Get
    End Property

    ''' <summary>
    ''' Every country named by a profile; a profile's "A/B" gives A and B.
    ''' </summary>
    Public ReadOnly Property CountryOfOrigins As List(Of String)
        Get
            Dim lstCountries As New List(Of String)
            For Each strValue As String In GetDistinctValues("SELECT DISTINCT CountryOfOrigin FROM Profiles")
                For Each strCountry As String In strValue.Split("/"c)
                    strCountry = strCountry.Trim
                    If strCountry <> "" And Not lstCountries.Contains(strCountry) Then lstCountries.Add(strCountry)
                Next
            Next
            lstCountries.Sort()
            Return lstCountries
        End Get
    End Property

    ''' <summary>
    ''' The collection types also listed under "Owned" (DbInfo "IncludeInOwned"), translated for
    ''' display.
    ''' </summary>
    Public Function GetIncludeInOwnedList() As List(Of String)
        Dim lstTypes As New List(Of String)
        For Each strType As String In ReadDbInfo("IncludeInOwned", "").Split("|"c)
            If strType <> "" Then lstTypes.Add(GetString(strType))
        Next
        Return lstTypes
    End Function

    Public Sub UpdateIncludeInOwnedList(ByVal List As List(Of String))
        WriteDbInfo("IncludeInOwned", String.Join("|", List.ToArray), "")
    End Sub

#End Region

#Region "People and crew"

    ''' <summary>
    ''' Alias table: LCase(AliasName) &amp; "|" &amp; BirthYear gives the common name. Set Nothing to
    ''' read it again.
    ''' </summary>
    Public Property CrossLinks As Dictionary(Of String, String)
        Get
            If mCrossLinks Is Nothing Then
                mCrossLinks = New Dictionary(Of String, String)
                If IsDBOpen() Then
                    For Each oRow As DataRow In OpenRecordSet("SELECT AliasName, CommonName, BirthYear FROM Alias").Rows
                        Dim strCommonName As String = LookupStr(oRow, "CommonName")
                        If strCommonName <> "" Then mCrossLinks(LCase(LookupStr(oRow, "AliasName")) & "|" & LookupInt(oRow, "BirthYear")) = strCommonName
                    Next
                End If
            End If
            Return mCrossLinks
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            mCrossLinks = value
        End Set
    End Property

    ''' <summary>
    ''' The common name of a person, else the name itself. BirthYear may be a number, a numeric
    ''' text or "" (= 0).
    ''' </summary>
    Public Function GetCommonName(ByVal Name As String, ByVal BirthYear As Object) As String
        Dim strCommonName As String = Nothing
        If CrossLinks.TryGetValue(LCase(Name) & "|" & ToBirthYear(BirthYear), strCommonName) Then Return strCommonName
        Return Name
    End Function

    Private Shared Function ToBirthYear(ByVal BirthYear As Object) As Integer
        If BirthYear Is Nothing OrElse IsDBNull(BirthYear) Then Return 0
        Return CInt(Val(CStr(BirthYear)))
    End Function

    ''' <summary>
    ''' Path of a person's primary headshot, HeadshotFolderPath\Name[(BirthYear)].jpg. The common
    ''' name's file is preferred; an existing file under the credited name is used otherwise. The
    ''' file need not exist.
    ''' </summary>
    Public Function GetHeadshotFilePath(ByVal Name As String, ByVal BirthYear As Integer) As String
        Dim strSuffix As String = If(BirthYear <> 0, "(" & BirthYear & ")", "") & ".jpg"
        Dim strCommonPath As String = Path.Combine(HeadshotFolderPath, RemoveInvalidFileChars(GetCommonName(Name, BirthYear)) & strSuffix)
        If Not File.Exists(strCommonPath) Then
            Dim strNamePath As String = Path.Combine(HeadshotFolderPath, RemoveInvalidFileChars(Name) & strSuffix)
            If File.Exists(strNamePath) Then Return strNamePath
        End If
        Return strCommonPath
    End Function

    Private Shared Function RemoveInvalidFileChars(ByVal FileName As String) As String
        For Each chInvalid As Char In Path.GetInvalidFileNameChars
            FileName = FileName.Replace(CStr(chInvalid), "")
        Next
        Return FileName
    End Function

    ''' <summary>
    ''' Sets a birth year to 0 wherever it is the only one known for that name in CastCrew and
    ''' TVCastCrew, so it is not needed to tell namesakes apart. Aliases follow. Raises MAX, one
    ''' ITEM per name and INFO; reloads the program when anything changed.
    ''' </summary>
    Public Sub RemoveUnneededBirthYears()
        Dim dicYears As New Dictionary(Of String, List(Of Integer))
        Dim lstNames As New List(Of String)
        Dim intRemoved As Integer = 0
        For Each oRow As DataRow In OpenRecordSet("SELECT Name, BirthYear FROM CastCrew WHERE BirthYear <> 0 GROUP BY Name, BirthYear UNION SELECT Name, BirthYear FROM TVCastCrew WHERE BirthYear <> 0 GROUP BY Name, BirthYear").Rows
            Dim strName As String = LookupStr(oRow, "Name")
            If Not dicYears.ContainsKey(strName) Then
                dicYears.Add(strName, New List(Of Integer))
                lstNames.Add(strName)
            End If
            If Not dicYears(strName).Contains(LookupInt(oRow, "BirthYear")) Then dicYears(strName).Add(LookupInt(oRow, "BirthYear"))
        Next

        RaiseEventInfo(GetString("Removing unneeded birth years..."))
        RaiseEventMaxValueSet(Math.Max(lstNames.Count, 1))
        BeginTransaction()
        For Each strName As String In lstNames
            If dicYears(strName).Count = 1 Then
                ExecuteSQL("UPDATE CastCrew SET BirthYear = 0 WHERE Name = ?", strName)
                ExecuteSQL("UPDATE TVCastCrew SET BirthYear = 0 WHERE Name = ?", strName)
                ExecuteSQL("UPDATE Alias SET BirthYear = 0 WHERE AliasName = ?", strName)
                intRemoved += 1
                RaiseEventItemProcessed(strName & " (" & dicYears(strName)(0) & ")")
            Else
                RaiseEventItemProcessed("")
            End If
        Next
        CommitTransaction()
        If lstNames.Count = 0 Then RaiseEventItemProcessed("")
        RaiseEventInfo(GetString("{0} birth years removed", intRemoved))
        If intRemoved > 0 Then ReloadDatabase()
    End Sub

    ''' <summary>
    ''' Crew role to display category, from the DbInfo "CrewMapping" ("role=category|..."); without
    ''' it DVD Profiler's crew types.
    ''' </summary>
    Public ReadOnly Property CrewMapping As Dictionary(Of String, String)
        Get
            If mCrewMapping Is Nothing Then
                Dim strMapping As String = ReadDbInfo("CrewMapping", "")
                If strMapping = "" Then
                    mCrewMapping = New Dictionary(Of String, String)(GetDPCrewTypes())
                Else
                    UpdateCrewMap(strMapping)
                End If
            End If
            Return mCrewMapping
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds CrewMapping from "role=category|role=category".
    ''' </summary>
    Public Sub UpdateCrewMap(ByVal Mapping As String)
        Dim dicMapping As New Dictionary(Of String, String)
        For Each strEntry As String In Mapping.Split("|"c)
            Dim intPos As Integer = strEntry.IndexOf("="c)
            If intPos > 0 Then dicMapping(strEntry.Substring(0, intPos)) = strEntry.Substring(intPos + 1)
        Next
        mCrewMapping = dicMapping
    End Sub

    ''' <summary>
    ''' The crew roles to offer: mapped roles, DVD Profiler's roles and every crew role in use.
    ''' </summary>
    Public Function GetCrewTypes() As List(Of String)
        Dim lstRoles As New List(Of String)
        For Each strRole As String In CrewMapping.Keys
            If Not lstRoles.Contains(strRole) Then lstRoles.Add(strRole)
        Next
        For Each strRole As String In GetDPCrewTypes().Keys
            If Not lstRoles.Contains(strRole) Then lstRoles.Add(strRole)
        Next
        For Each strRole As String In GetDistinctValues("SELECT DISTINCT Role FROM CastCrew WHERE IsCast = ? UNION SELECT DISTINCT Role FROM TVCastCrew WHERE IsCast = ?", False, False)
            If Not lstRoles.Contains(strRole) Then lstRoles.Add(strRole)
        Next
        lstRoles.Sort()
        Return lstRoles
    End Function

    ''' <summary>
    ''' The non-empty values of the first column, sorted.
    ''' </summary>
    Private Function GetDistinctValues(ByVal SQL As String, ByVal ParamArray Values() As Object) As List(Of String)
        Dim lstValues As New List(Of String)
        If Not IsDBOpen() Then Return lstValues
        For Each oRow As DataRow In OpenRecordSet(SQL, Values).Rows
            Dim strValue As String = If(IsDBNull(oRow(0)), "", CStr(oRow(0)))
            If strValue <> "" And Not lstValues.Contains(strValue) Then lstValues.Add(strValue)
        Next
        lstValues.Sort()
        Return lstValues
    End Function

    ''' <summary>
    ''' DVD Profiler's crew role to crew type ("Director" to "Direction").
    ''' </summary>
    Public Function GetDPCrewTypes() As Dictionary(Of String, String)
        If mDPCrewTypes Is Nothing Then
            mDPCrewTypes = New Dictionary(Of String, String)
            For Each strEntry As String In mDPCrewRoles
                Dim strParts As String() = strEntry.Split("="c)
                mDPCrewTypes.Add(strParts(0), strParts(1))
            Next
        End If
        Return mDPCrewTypes
    End Function

#End Region

#Region "Awards"

    ''' <summary>
    ''' Awards naming the person as nominee ("Name", "Name (Role)" or "Name (1950)"). A birth year
    ''' other than 0 leaves out nominees marked with another year.
    ''' </summary>
    Public Function FindAwardsForPerson(ByVal Name As String, ByVal BirthYear As Integer) As clsCCVAwards
        Dim lstRows As New List(Of DataRow)
        For Each oRow As DataRow In OpenRecordSet("SELECT * FROM Awards WHERE Nominee LIKE ? ORDER BY [Year], Award, Category", Name & "%").Rows
            Dim strNominee As String = LookupStr(oRow, "Nominee")
            Dim strNomineeName As String = strNominee
            Dim strNote As String = ""
            Dim intOpen As Integer = strNominee.IndexOf(" (")
            If intOpen > 0 And strNominee.EndsWith(")") Then
                strNomineeName = strNominee.Substring(0, intOpen)
                strNote = strNominee.Substring(intOpen + 2, strNominee.Length - intOpen - 3)
            End If
            If LCase(strNomineeName) <> LCase(Name) Then Continue For
            If BirthYear <> 0 And IsNumeric(strNote) AndAlso CInt(Val(strNote)) <> BirthYear Then Continue For
            lstRows.Add(oRow)
        Next
        Return RowsToAwards(lstRows)
    End Function

    ''' <summary>
    ''' All entries of one award in one year, in the order they were saved.
    ''' </summary>
    Public Function FindAwardsByYear(ByVal Award As String, ByVal Year As String) As clsCCVAwards
        Dim lstRows As New List(Of DataRow)
        For Each oRow As DataRow In OpenRecordSet("SELECT * FROM Awards WHERE Award = ? AND [Year] = ?", Award, CInt(Val(Year))).Rows
            lstRows.Add(oRow)
        Next
        Return RowsToAwards(lstRows)
    End Function

    ''' <summary>
    ''' Awards of a film. Entries without a film year match when given in the film's year or the
    ''' year after; Year 0 matches any year.
    ''' </summary>
    Public Function GetMovieAwards(ByVal Title As String, ByVal Year As Integer) As clsCCVAwards
        Dim lstRows As New List(Of DataRow)
        For Each oRow As DataRow In OpenRecordSet("SELECT * FROM Awards WHERE MovieTitle = ? ORDER BY [Year], Award, Category", Title).Rows
            Dim intMovieYear As Integer = LookupInt(oRow, "MovieYear")
            Dim intAwardYear As Integer = LookupInt(oRow, "Year")
            If Year = 0 OrElse intMovieYear = Year OrElse (intMovieYear = 0 And (intAwardYear = Year Or intAwardYear = Year + 1)) Then lstRows.Add(oRow)
        Next
        Return RowsToAwards(lstRows)
    End Function

    ''' <summary>
    ''' Joins the rows (one per nominee) of the same award entry into one clsCCVAward.
    ''' </summary>
    Private Function RowsToAwards(ByVal Rows As List(Of DataRow)) As clsCCVAwards
        Dim oAwards As New clsCCVAwards
        Dim dicAwards As New Dictionary(Of String, clsCCVAward)
        For Each oRow As DataRow In Rows
            Dim strKey As String = String.Join(vbTab, LookupStr(oRow, "Award"), LookupInt(oRow, "Year"), LookupStr(oRow, "Category"),
                                               LookupStr(oRow, "MovieTitle"), LookupInt(oRow, "MovieYear"), LookupBool(oRow, "Won"),
                                               LookupStr(oRow, "EpisodeNameSongTitle"))
            Dim oAward As clsCCVAward = Nothing
            If Not dicAwards.TryGetValue(strKey, oAward) Then
                oAward = New clsCCVAward
                oAward.AwardName = LookupStr(oRow, "Award")
                oAward.AwardYear = LookupInt(oRow, "Year")
                oAward.Category = LookupStr(oRow, "Category")
                oAward.MovieTitle = LookupStr(oRow, "MovieTitle")
                oAward.MovieYear = LookupInt(oRow, "MovieYear")
                oAward.HasWon = LookupBool(oRow, "Won")
                oAward.EpisodeNameSongTitle = LookupStr(oRow, "EpisodeNameSongTitle")
                dicAwards.Add(strKey, oAward)
                oAwards.AddAward(oAward)
            End If
            If LookupStr(oRow, "Nominee") <> "" Then oAward.AddNominee(LookupStr(oRow, "Nominee"), False)
        Next
        Return oAwards
    End Function

    ''' <summary>
    ''' Replaces all rows of one award and year: one row per nominee, one row for an entry without
    ''' nominees.
    ''' </summary>
    Public Sub SaveToDB(ByVal Awards As clsCCVAwards, ByVal AwardName As String, ByVal Year As String)
        Dim intYear As Integer = CInt(Val(Year))
        BeginTransaction()
        ExecuteSQL("DELETE FROM Awards WHERE Award = ? AND [Year] = ?", AwardName, intYear)
        For Each oAward As clsCCVAward In Awards
            Dim lstNominees As New List(Of String)(oAward.Nominees)
            If lstNominees.Count = 0 Then lstNominees.Add("")
            For Each strNominee As String In lstNominees
                ExecuteSQL("INSERT INTO Awards (Award, [Year], Category, MovieTitle, Won, Nominee, MovieYear, EpisodeNameSongTitle) VALUES (?, ?, ?, ?, ?, ?, ?, ?)",
                           AwardName, intYear, oAward.Category, oAward.MovieTitle, oAward.HasWon, strNominee, oAward.MovieYear, oAward.EpisodeNameSongTitle)
            Next
        Next
        CommitTransaction()
    End Sub

#End Region

#Region "SQL queries and charts"

    ''' <summary>
    ''' The saved queries, read once; every call gives the same collection.
    ''' </summary>
    Public Function GetSQLQueries() As clsCCVSQLQueries
        If mSQLQueries Is Nothing Then
            mSQLQueries = New clsCCVSQLQueries
            If IsDBOpen() Then
                For Each oRow As DataRow In OpenRecordSet("SELECT Name, SQLStatement, IsFilter FROM SQLQueries ORDER BY Name").Rows
                    Dim oQuery As New clsCCVSQLQuery
                    oQuery.Name = LookupStr(oRow, "Name")
                    oQuery.Statement = LookupStr(oRow, "SQLStatement")
                    oQuery.IsFilter = LookupBool(oRow, "IsFilter")
                    mSQLQueries.AddSQLQuery(oQuery)
                Next
            End If
        End If
        Return mSQLQueries
    End Function

    ''' <summary>
    ''' Writes one query, replacing a stored one of the same name, and adds it to the loaded
    ''' queries when none there has its name.
    ''' </summary>
    Public Sub SaveToDB(ByVal Query As clsCCVSQLQuery)
        WriteSQLQuery(Query)
        If mSQLQueries IsNot Nothing AndAlso mSQLQueries.GetItemByName(Query.Name) Is Nothing Then mSQLQueries.AddSQLQuery(Query)
    End Sub

    ''' <summary>
    ''' Writes all queries; ReplaceAll first deletes every stored query. Queries other than the
    ''' loaded ones are read again on next use.
    ''' </summary>
    Public Sub SaveToDB(ByVal Queries As clsCCVSQLQueries, ByVal ReplaceAll As Boolean)
        BeginTransaction()
        If ReplaceAll Then ExecuteSQL("DELETE FROM SQLQueries")
        For Each oQuery As clsCCVSQLQuery In Queries
            WriteSQLQuery(oQuery)
        Next
        CommitTransaction()
        If Queries IsNot mSQLQueries Then mSQLQueries = Nothing
    End Sub

    Private Sub WriteSQLQuery(ByVal Query As clsCCVSQLQuery)
        ExecuteSQL("DELETE FROM SQLQueries WHERE Name = ?", Query.Name)
        ExecuteSQL("INSERT INTO SQLQueries (Name, SQLStatement, IsFilter) VALUES (?, ?, ?)", Query.Name, Query.Statement, Query.IsFilter)
    End Sub

    ''' <summary>
    ''' The table chart scripts fill (CCVDB.ChartTable.AddValue ...).
    ''' </summary>
    Public ReadOnly Property ChartTable As clsCCVChartTable
        Get
            Return mChartTable
        End Get
    End Property

#End Region

#Region "Images"

    ''' <summary>
    ''' Copies an image as JPEG scaled down to Width (narrower images keep their size). A missing
    ''' source copies nothing; SkipIfUnchanged keeps a target not older than the source.
    ''' </summary>
    Public Sub CopyAndResizeImage(ByVal Source As String, ByVal Dest As String, ByVal Width As Integer, ByVal SkipIfUnchanged As Boolean)
        If Not File.Exists(Source) Then Exit Sub
        If SkipIfUnchanged AndAlso File.Exists(Dest) AndAlso File.GetLastWriteTime(Dest) >= File.GetLastWriteTime(Source) Then Exit Sub
        Using oSource As Image = LoadImage(Source)
            Dim intWidth As Integer = Math.Min(Width, oSource.Width)
            Dim intHeight As Integer = Math.Max(1, CInt(oSource.Height * intWidth / oSource.Width))
            Using oTarget As Bitmap = ScaleImage(oSource, intWidth, intHeight)
                SaveImage(oTarget, Dest)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Draws the front covers of up to MaxCount profiles (those with a cover, in list order) side
    ''' by side at the given height, with String.Format(CaptionFormat, Now) below them. The
    ''' extension of FileName picks PNG or JPEG.
    ''' </summary>
    Public Sub CreatePictureStrip(ByVal ProfileIDs As List(Of String), ByVal FileName As String, ByVal MaxCount As Integer, ByVal CaptionFormat As String,
                                  ByVal Height As Integer, ByVal ForeColor As Color, ByVal BackColor As Color)
        Const cGap As Integer = 2
        Dim lstCovers As New List(Of Bitmap)
        Try
            For Each strID As String In ProfileIDs
                If lstCovers.Count >= MaxCount Then Exit For
                Dim strCover As String = CoverPath & RemoveInvalidFileChars(strID).Replace("Key_", "") & "f.jpg"
                If Not File.Exists(strCover) Then Continue For
                Using oCover As Image = LoadImage(strCover)
                    lstCovers.Add(ScaleImage(oCover, Math.Max(1, CInt(oCover.Width * Height / oCover.Height)), Height))
                End Using
            Next

            Dim strCaption As String = GetString(CaptionFormat, Now)
            Using oFont As New Font(FontFamily.GenericSansSerif, 8)
                Dim oCaptionSize As Size
                Using oMeasure As New Bitmap(1, 1), oGraphics As Graphics = Graphics.FromImage(oMeasure)
                    oCaptionSize = Size.Ceiling(oGraphics.MeasureString(strCaption, oFont))
                End Using
                Dim intWidth As Integer = 0
                For Each oCover As Bitmap In lstCovers
                    intWidth += oCover.Width + cGap
                Next
                intWidth = Math.Max(Math.Max(intWidth - cGap, oCaptionSize.Width), 1)
                Using oStrip As New Bitmap(intWidth, Height + oCaptionSize.Height)
                    Using oGraphics As Graphics = Graphics.FromImage(oStrip)
                        oGraphics.Clear(BackColor)
                        Dim intLeft As Integer = 0
                        For Each oCover As Bitmap In lstCovers
                            oGraphics.DrawImage(oCover, intLeft, 0, oCover.Width, oCover.Height)
                            intLeft += oCover.Width + cGap
                        Next
                        Using oBrush As New SolidBrush(ForeColor)
                            oGraphics.DrawString(strCaption, oFont, oBrush, 0, Height)
                        End Using
                    End Using
                    SaveImage(oStrip, FileName)
                End Using
            End Using
        Finally
            For Each oCover As Bitmap In lstCovers
                oCover.Dispose()
            Next
        End Try
    End Sub

    ''' <summary>
    ''' Images are read and written through streams so that the file name mapping of the runtime
    ''' applies to them as to all other files.
    ''' </summary>
    Private Shared Function LoadImage(ByVal FileName As String) As Image
        Using oStream As New MemoryStream(File.ReadAllBytes(FileName)), oImage As Image = Image.FromStream(oStream)
            Return New Bitmap(oImage)
        End Using
    End Function

    Private Shared Function ScaleImage(ByVal Source As Image, ByVal Width As Integer, ByVal Height As Integer) As Bitmap
        Dim oTarget As New Bitmap(Width, Height)
        Using oGraphics As Graphics = Graphics.FromImage(oTarget)
            oGraphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            oGraphics.DrawImage(Source, 0, 0, Width, Height)
        End Using
        Return oTarget
    End Function

    Private Shared Sub SaveImage(ByVal Picture As Image, ByVal FileName As String)
        Using oStream As FileStream = File.Create(FileName)
            If LCase(Path.GetExtension(FileName)) = ".png" Then
                Picture.Save(oStream, Imaging.ImageFormat.Png)
            Else
                Picture.Save(oStream, Imaging.ImageFormat.Jpeg)
            End If
        End Using
    End Sub

#End Region

#Region "Row values"

    Private Shared Function LookupStr(ByVal Row As DataRow, ByVal Column As String) As String
        If IsDBNull(Row(Column)) Then Return ""
        Return CStr(Row(Column))
    End Function

    Private Shared Function LookupInt(ByVal Row As DataRow, ByVal Column As String) As Integer
        If IsDBNull(Row(Column)) Then Return 0
        Return CInt(Row(Column))
    End Function

    Private Shared Function LookupDbl(ByVal Row As DataRow, ByVal Column As String) As Double
        If IsDBNull(Row(Column)) Then Return 0
        Return CDbl(Row(Column))
    End Function

    Private Shared Function LookupBool(ByVal Row As DataRow, ByVal Column As String) As Boolean
        If IsDBNull(Row(Column)) Then Return False
        Return CBool(Row(Column))
    End Function

    Private Shared Function LookupDate(ByVal Row As DataRow, ByVal Column As String) As Date
        If IsDBNull(Row(Column)) Then Return Date.MinValue
        Return CDate(Row(Column))
    End Function

#End Region

End Class
