''' <summary>
''' The program's start: the main form on a database, as the application framework creates it.
''' Like the program, it needs MONO_IOMAP=all (the code builds its folder paths with "\").
''' </summary>
Public Class StartTests
    Inherits MainFormFixture

    Public Sub New()
        MyBase.New("ccvstart_", "new.db3")
    End Sub

    <Fact>
    Public Sub MainFormOnNewDatabaseFillsCollectionTabs()
        Assert.True(Environment.GetEnvironmentVariable("MONO_IOMAP") = "all", "run the tests with MONO_IOMAP=all, as the program")
        Dim oProfile As New clsCCVProfile
        oProfile.Title = "Alien"
        oProfile.SortTitle = "Alien"
        mDB.SaveToDB(oProfile)
        ' Mono's WebBrowser has no engine (no Document), so the Overview tab is hidden as View > Tabs does.
        mDB.WriteDbInfo("ShowOverview", "0")
        mDB.Close()

        ' As frmMain_Load does with the database path of the command line.
        mDB.Open(mPath)
        ' frmMain_Shown (posted by Show) loads the database into the collection tabs.
        Dim exForm As Exception = ShowMainForm()

        Assert.Null(exForm)
        Dim tabs As TabControl = Find(Of TabControl)("tabColList")
        Assert.Equal("All", tabs.TabPages(0).Name)
        Assert.Equal("TV_Shows", tabs.TabPages(tabs.TabPages.Count - 1).Name)
        Dim listAll As ListView = CType(tabs.TabPages("All").Controls(0), ListView)
        Assert.Equal(1, listAll.Items.Count)
        Assert.Equal("Alien", listAll.Items(0).Text)
        mFrm.Close()
        Assert.False(mDB.IsDBOpen)
    End Sub
End Class
