''' <summary>
''' The database core: creating, settings, SQL, grid editing and translation.
''' </summary>
Public Class CoreTests
    Inherits MainFormFixture

    ''' <summary>
    ''' The second argument is the database file name; the first test reopens it as core.db3 under
    ''' mFolder, so the fixture creates it in that folder.
    ''' </summary>
    Public Sub New()
        MyBase.New("ccvtest_", "core.db3")
    End Sub

    <Fact>
    Public Sub CreatedDatabaseIsOpenAndKeepsDbInfo()
        Assert.True(mDB.IsDBOpen)
        Assert.Equal(".db3", mDB.Type)
        ' The key is not stored yet, so the read falls back to the given default "7".
        Assert.Equal("7", mDB.ReadDbInfo("LoanDue", "7"))
        ' The same key is written twice; after the close and reopen below, the read returns "21",
        ' so only the last value is kept and it is stored in the file.
        mDB.WriteDbInfo("LoanDue", "14", "")
        mDB.WriteDbInfo("LoanDue", "21", "")
        mDB.Close()
        ' After Close the path reads back as an empty string.
        Assert.Equal("", mDB.DatabasePath)
        mDB.Open(Path.Combine(mFolder, "core.db3"))
        Assert.Equal("21", mDB.ReadDbInfo("LoanDue"))
        Assert.EndsWith(Path.DirectorySeparatorChar, mDB.CoverPath)
    End Sub

    <Fact>
    Public Sub AccessFunctionsOfTheGivenSqlRunOnSQLite()
        mDB.ExecuteSQL("INSERT INTO Profiles (ProfileID, Title, SortTitle, ColNo) VALUES (?, ?, ?, ?)", "1", "Alien", "", "5")
        mDB.ExecuteSQL("INSERT INTO Profiles (ProfileID, Title, SortTitle, ColNo) VALUES (?, ?, ?, ?)", "2", "Brazil", "Aardvark", Nothing)
        ' switch and Iif are Access functions that the test expects to run on SQLite. The second
        ' profile sorts first: its SortTitle "Aardvark" wins, while the first profile's SortTitle
        ' is empty, so the switch falls through to its Title.
        Dim dt As DataTable = mDB.OpenRecordSet("SELECT switch(SortTitle<>'', SortTitle, Title<>'', Title) AS [RealSort], ProfileID FROM Profiles ORDER BY 1")
        Assert.Equal("Aardvark", dt.Rows(0)("RealSort"))
        Assert.Equal("Alien", dt.Rows(1)("RealSort"))
        ' ColNo is padded to ten digits and sorted descending. ColNo 5 gives "0000000005", and the
        ' null ColNo gives all zeros, so profile 1 comes first.
        dt = mDB.OpenRecordSet("SELECT ProfileID FROM Profiles ORDER BY RIGHT('0000000000'+Iif((ColNo Is Null), '0000000000', ColNo), 10) DESC, 1")
        Assert.Equal("1", dt.Rows(0)("ProfileID"))
        mDB.ExecuteSQL("INSERT INTO CastCrew (Name, Role, ProfileID) VALUES (?, ?, ?)", "Sigourney Weaver", "Ripley", "1")
        mDB.ExecuteSQL("INSERT INTO Alias (AliasName, CommonName) VALUES (?, ?)", "Sigourney Weaver", "S. Weaver")
        ' The LEFT JOIN finds a matching alias row, so its CommonName replaces the cast name.
        dt = mDB.OpenRecordSet("SELECT iif(a.CommonName IS NULL, c.Name, a.CommonName) AS [RealCommonName], c.ProfileID FROM CastCrew c LEFT JOIN Alias a ON a.AliasName = c.Name WHERE c.Role NOT LIKE '?Div%' AND c.Name <> '' ORDER BY 1")
        Assert.Equal("S. Weaver", dt.Rows(0)("RealCommonName"))
    End Sub

    <Fact>
    Public Sub GridEditsAreWrittenBack()
        Dim ds As New DataSet
        ' The handle is passed back on each save. After the first save inserts the row, the second
        ' save must update that same row: the table ends with one row that holds both edits.
        Dim oHandle As Object = mDB.OpenDataSet(ds, "SELECT * FROM Users", "Users")
        Dim oRow As DataRow = ds.Tables("Users").NewRow()
        oRow("UserID") = "Ann"
        oRow("IsActive") = True
        ds.Tables("Users").Rows.Add(oRow)
        mDB.SaveDataSet(oHandle, ds, "Users")
        ds.Tables("Users").Rows(0)("PhoneNumber") = "555"
        mDB.SaveDataSet(oHandle, ds, "Users")
        Dim dt As DataTable = mDB.OpenRecordSet("SELECT UserID, PhoneNumber, IsActive FROM Users")
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("555", dt.Rows(0)("PhoneNumber"))
        Assert.Equal(True, dt.Rows(0)("IsActive"))
    End Sub

    <Fact>
    Public Sub TranslationAppliesOnlyWhenSwitchedOn()
        Dim dt As New DataTable
        dt.Columns.Add("Original String")
        dt.Columns.Add("Translation")
        dt.Rows.Add("Title", "Titel")
        dt.Rows.Add("{0} items", "{0} Dinge")
        mDB.SaveTranslation(dt)
        ' A saved translation has no effect while UseTranslation is off.
        Assert.Equal("Title", mDB.GetString("Title"))
        mDB.UseTranslation = True
        Assert.Equal("Titel", mDB.GetString("Title"))
        Assert.Equal("Title", mDB.GetRevString("Titel"))
        ' The extra argument fills {0} of the translated format string, so 3 gives "3 Dinge".
        Assert.Equal("3 Dinge", mDB.GetString("{0} items", 3))
        Using frm As New Form With {.Text = "Title"}
            mDB.TranslateForm(frm)
            Assert.Equal("Titel", frm.Text)
            ' The second argument translates back, restoring the form's original text.
            mDB.TranslateForm(frm, True)
            Assert.Equal("Title", frm.Text)
        End Using
        ' A new instance starts with translation off, even though the table now holds entries.
        Assert.Equal("Title", New clsCCVDB().GetString("Title"))
    End Sub

End Class
