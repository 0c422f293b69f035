Imports System.Drawing

''' <summary>
''' Currencies, aliases, awards, saved SQL queries, the chart table and picture strips.
''' </summary>
Public Class LookupTests
    Inherits MainFormFixture

    Public Sub New()
        ' Passes the folder prefix and the database file name for this class to the shared
        ' fixture.
        MyBase.New("ccvlookup_", "lookups.db3")
    End Sub

    <Fact>
    Public Sub ConvertCurrencyUsesLatestRateInEitherDirection()
        mDB.ExecuteSQL("INSERT INTO CurrencyRates (ExchangeDate, CurrencyID_from, CurrencyID_to, ConversionValue) VALUES (?, ?, ?, ?)", #1/1/2020#, "EUR", "USD", 1.1)
        mDB.ExecuteSQL("INSERT INTO CurrencyRates (ExchangeDate, CurrencyID_from, CurrencyID_to, ConversionValue) VALUES (?, ?, ?, ?)", #1/1/2022#, "EUR", "USD", 1.25)
        ' The rates are inserted by plain SQL, so they are reloaded before the conversions below.
        mDB.ReloadExchangeRates()
        ' In mid-2021 the latest rate is the 2020 one, 1.1, so 10 EUR gives 11 USD.
        Assert.Equal(11.0, mDB.ConvertCurrency("EUR", "USD", 10, #6/1/2021#), 6)
        ' The reverse direction divides by the latest rate: in 2023 that is the 2022 rate of 1.25,
        ' so 10 USD gives 8 EUR.
        Assert.Equal(8.0, mDB.ConvertCurrency("USD", "EUR", 10, #6/1/2023#), 6)
        ' -1 is returned when no rate exists before the date (2019) or for the currency pair at
        ' all (EUR to GBP).
        Assert.Equal(-1.0, mDB.ConvertCurrency("EUR", "USD", 10, #6/1/2019#))
        Assert.Equal(-1.0, mDB.ConvertCurrency("EUR", "GBP", 10, #6/1/2021#))
        Assert.Equal({"EUR", "USD"}, mDB.ExchangeCurrencies.ToArray)
    End Sub

    <Fact>
    Public Sub GetCommonNameReadsAlias()
        mDB.ExecuteSQL("INSERT INTO Alias (AliasName, CommonName, BirthYear) VALUES (?, ?, ?)", "Bob Smith", "Robert Smith", 1950)
        mDB.CrossLinks = Nothing
        ' The alias is matched without regard to case, and the birth year may be given as a string
        ' or an integer. With an empty year the name comes back unchanged.
        Assert.Equal("Robert Smith", mDB.GetCommonName("bob smith", "1950"))
        Assert.Equal("Bob Smith", mDB.GetCommonName("Bob Smith", ""))
        Assert.Equal("Robert Smith", mDB.GetCommonName("Bob Smith", 1950))
    End Sub

    <Fact>
    Public Sub AwardsSavedAreFoundByPersonAndYear()
        Dim oAwards As New clsCCVAwards
        Dim oAward As New clsCCVAward
        oAward.Category = "Best Director"
        oAward.HasWon = True
        oAward.MovieTitle = "Alien"
        oAward.MovieYear = 1979
        ' One string holding two comma-separated names is expected to split into two nominees,
        ' with the "(Director)" suffix kept on the first.
        oAward.AddNominee("Ridley Scott (Director), Jane Doe", True)
        oAwards.AddAward(oAward)
        Dim oOther As New clsCCVAward
        oOther.Category = "Best Score"
        oOther.MovieTitle = "Alien"
        oOther.AddNominee("Ridley Scott (1937)", False)
        oAwards.AddAward(oOther)
        mDB.SaveToDB(oAwards, "Film Prize", "1980")

        Dim oByYear As clsCCVAwards = mDB.FindAwardsByYear("Film Prize", "1980")
        Assert.Equal(2, oByYear.Count)
        Assert.Equal({"Ridley Scott (Director)", "Jane Doe"}, oByYear(0).Nominees.ToArray)
        Assert.True(oByYear(0).HasWon)
        ' AwardYear is taken from the year passed to SaveToDB.
        Assert.Equal(1980, oByYear(0).AwardYear)

        ' With year 0 both awards match the person. With 1950 only one matches, and a partial name
        ' such as "Jane" matches none.
        Assert.Equal(2, mDB.FindAwardsForPerson("Ridley Scott", 0).Count)
        Assert.Single(mDB.FindAwardsForPerson("Ridley Scott", 1950))
        Assert.Single(mDB.FindAwardsForPerson("Jane Doe", 0))
        Assert.Empty(mDB.FindAwardsForPerson("Jane", 0))
        Assert.Equal(2, mDB.GetMovieAwards("Alien", 1979).Count)

        ' Saving the same award and year again replaces the rows.
        oAwards.Remove(oOther)
        mDB.SaveToDB(oAwards, "Film Prize", "1980")
        Assert.Single(mDB.FindAwardsByYear("Film Prize", "1980"))
    End Sub

    <Fact>
    Public Sub SQLQueriesAreSaved()
        Dim oQueries As clsCCVSQLQueries = mDB.GetSQLQueries
        Dim oQuery As New clsCCVSQLQuery
        oQuery.Name = "Owned"
        oQuery.Statement = "SELECT ProfileID FROM Profiles"
        oQuery.IsFilter = True
        oQueries.AddSQLQuery(oQuery)
        mDB.SaveToDB(oQuery)
        Dim oSecond As New clsCCVSQLQuery
        oSecond.Name = "Count"
        oSecond.Statement = "SELECT COUNT(*) FROM Profiles"
        mDB.SaveToDB(oSecond)

        oQueries.Remove(oQuery)
        ' After the first query is removed from the collection, saving the collection and
        ' reloading must leave only the query that was saved on its own.
        mDB.SaveToDB(oQueries, True)
        mDB.ReloadDatabase()
        Dim oRead As clsCCVSQLQueries = mDB.GetSQLQueries
        Assert.Single(oRead)
        Assert.Equal("SELECT COUNT(*) FROM Profiles", oRead.GetItemByName("Count").Statement)
        ' IsFilter was never set on the remaining query, so it must read back as False.
        Assert.False(oRead(0).IsFilter)
    End Sub

    <Fact>
    Public Sub ChartTableSumsValuesPerLabel()
        mDB.ChartTable.AddValue("Count", "DVD", 1)
        mDB.ChartTable.AddValue("Count", "DVD", 2)
        ' Values for the same series and label are summed (1 + 2 = 3). The numeric label 2020 is
        ' stored as the text "2020", and a series with no value for a label reads 0 there.
        mDB.ChartTable.AddValue("Price", 2020, 9.5)
        Dim dt As DataTable = mDB.ChartTable.GetDataTable
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal(3.0, dt.Rows(0)("Count"))
        Assert.Equal(0.0, dt.Rows(1)("Count"))
        Assert.Equal("2020", dt.Rows(1)("Label"))
        mDB.ChartTable.Clear()
        Assert.Empty(mDB.ChartTable.GetDataTable.Rows)
    End Sub

    <Fact>
    Public Sub BirthYearsAreComparedAcrossProfileAndEpisodeCredits()
        mDB.ExecuteSQL("INSERT INTO CastCrew (Name, ProfileID, BirthYear) VALUES (?, ?, ?)", "Ann Lee", "1", 1950)
        mDB.ExecuteSQL("INSERT INTO TVCastCrew (Name, EpisodeID, BirthYear) VALUES (?, ?, ?)", "Ann Lee", "E1", 1950)
        mDB.ExecuteSQL("INSERT INTO CastCrew (Name, ProfileID, BirthYear) VALUES (?, ?, ?)", "Bo Kim", "1", 1950)
        mDB.ExecuteSQL("INSERT INTO TVCastCrew (Name, EpisodeID, BirthYear) VALUES (?, ?, ?)", "Bo Kim", "E1", 1970)
        ' The first name has the same birth year in both tables, so the year is cleared to 0 in
        ' each. The second name has different years, so its episode year 1970 is kept.
        mDB.RemoveUnneededBirthYears()
        Assert.Equal(0, CInt(mDB.OpenRecordSet("SELECT SUM(BirthYear) FROM CastCrew WHERE Name = 'Ann Lee'").Rows(0)(0)))
        Assert.Equal(0, CInt(mDB.OpenRecordSet("SELECT SUM(BirthYear) FROM TVCastCrew WHERE Name = 'Ann Lee'").Rows(0)(0)))
        Assert.Equal(1970, CInt(mDB.OpenRecordSet("SELECT BirthYear FROM TVCastCrew WHERE Name = 'Bo Kim'").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub CopyAndResizeImageScalesToWidth()
        Dim strSource As String = Path.Combine(mFolder, "big.jpg")
        Dim strDest As String = Path.Combine(mFolder, "small.jpg")
        Using oImage As New Bitmap(400, 200)
            oImage.Save(strSource, Imaging.ImageFormat.Jpeg)
        End Using
        ' A 400×200 image scaled to width 200 keeps its aspect ratio, giving 200×100.
        mDB.CopyAndResizeImage(strSource, strDest, 200, False)
        Using oSmall As Image = Image.FromFile(strDest)
            Assert.Equal(New Size(200, 100), oSmall.Size)
        End Using
        ' A missing source must neither throw nor create the target file.
        mDB.CopyAndResizeImage(Path.Combine(mFolder, "missing.jpg"), Path.Combine(mFolder, "none.jpg"), 200, False)
        Assert.False(File.Exists(Path.Combine(mFolder, "none.jpg")))
    End Sub

    <Fact>
    Public Sub PictureStripSkipsProfilesWithoutCoverAndStopsAtMaxCount()
        ' Covers are looked up as the profile ID followed by "f.jpg" in this folder.
        mDB.CoverPath = mFolder & Path.DirectorySeparatorChar
        Using oCover As New Bitmap(200, 100)
            oCover.Save(Path.Combine(mFolder, "1f.jpg"), Imaging.ImageFormat.Jpeg)
        End Using
        Using oCover As New Bitmap(100, 100)
            oCover.Save(Path.Combine(mFolder, "2f.jpg"), Imaging.ImageFormat.Jpeg)
        End Using
        Dim strFile As String = Path.Combine(mFolder, "strip.png")
        ' "Key_1" and "3" have no cover file and are skipped, while "2" and "1" have one, so both
        ' fit within the limit of 2.
        mDB.CreatePictureStrip(New List(Of String)({"Key_1", "3", "2", "1"}), strFile, 2, "As of {0:yyyy-MM-dd}", 100, Color.Black, Color.White)
        Using oStrip As Image = Image.FromFile(strFile)
            ' 200 + 2 (gap) + 100; the ID without a cover file is skipped, MaxCount stops at two.
            Assert.Equal(302, oStrip.Width)
            ' Only the size of the strip is checked here; the caption format and the colors are
            ' passed in but their rendering is not inspected.
            Assert.True(oStrip.Height > 100)
        End Using
    End Sub
End Class
