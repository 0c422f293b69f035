''' <summary>
''' The program's start: the main form on a database, as the application framework creates it.
''' Like the program, it needs MONO_IOMAP=all (the code builds its folder paths with "\").
''' </summary>
Public Class StartTests
    Implements IDisposable

    Private ReadOnly mFolder As String = Path.Combine(Path.GetTempPath(), "ccvstart_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(mFolder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(mFolder, True)
    End Sub

    <Fact>
    Public Sub MainFormOnNewDatabaseFillsCollectionTabs()
        Assert.True(Environment.GetEnvironmentVariable("MONO_IOMAP") = "all", "run the tests with MONO_IOMAP=all, as the program")
        Dim strPath As String = Path.Combine(mFolder, "new.db3")
        Dim oDB As New clsCCVDB
        oDB.CreateDatabase(strPath)
        Dim oProfile As New clsCCVProfile
        oProfile.Title = "Alien"
        oProfile.SortTitle = "Alien"
        oDB.SaveToDB(oProfile)
        ' Mono's WebBrowser has no engine (no Document), so the Overview tab is hidden as View > Tabs does.
        oDB.WriteDbInfo("ShowOverview", "0")
        oDB.Close()

        ' As frmMain_Load does with the database path of the command line.
        oDB.Open(strPath)
        Dim tGlobals As Type = GetType(CCViewer.frmMain).Assembly.GetType("CCViewer.Globals")
        tGlobals.GetField("mDB").SetValue(Nothing, oDB)
        ' The program's folder (AppFolder, with its Macros) is where CCViewer.exe is, not the test host's.
        tGlobals.GetField("AppFolder").SetValue(Nothing, Path.GetDirectoryName(New Uri(GetType(CCViewer.frmMain).Assembly.CodeBase).LocalPath) & "\")
        Dim frm As New CCViewer.frmMain
        ' frmMain_Shown waits for the end of frmMain_Load: an error there must end the test, not hang it.
        Dim exForm As Exception = Nothing
        Dim hError As New Threading.ThreadExceptionEventHandler(
            Sub(sender, e)
                exForm = e.Exception
                GetType(CCViewer.frmMain).GetField("mFormInitializing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(frm, False)
            End Sub)
        AddHandler Application.ThreadException, hError
        frm.Show()
        Dim tabs As TabControl = CType(frm.Controls.Find("tabColList", True)(0), TabControl)
        Dim swWait As Stopwatch = Stopwatch.StartNew()
        ' frmMain_Shown (posted by Show) loads the database into the collection tabs.
        While Not tabs.TabPages.ContainsKey("TV_Shows") AndAlso swWait.Elapsed.TotalSeconds < 60
            Application.DoEvents()
        End While

        RemoveHandler Application.ThreadException, hError
        Assert.Null(exForm)
        Assert.Equal("All", tabs.TabPages(0).Name)
        Assert.Equal("TV_Shows", tabs.TabPages(tabs.TabPages.Count - 1).Name)
        Dim listAll As ListView = CType(tabs.TabPages("All").Controls(0), ListView)
        Assert.Equal(1, listAll.Items.Count)
        Assert.Equal("Alien", listAll.Items(0).Text)
        frm.Close()
        Assert.False(oDB.IsDBOpen)
    End Sub
End Class
