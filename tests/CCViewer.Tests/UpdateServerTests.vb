Imports System.Net
Imports CCViewerUI

''' <summary>
''' Online update through the update server stand-in (stubs/UpdateServer), reached like the program
''' reaches it: its fixed URLs through a proxy on 127.0.0.1.
''' </summary>
Public Class UpdateServerTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own temporary folder for the database, and Dispose deletes it
    ''' with its contents.
    ''' </summary>
    Private ReadOnly mFolder As String = Path.Combine(Path.GetTempPath(), "ccvupdate_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly mServer As New UpdateServer.clsUpdateServer(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "www"), 0)
    ''' <summary>
    ''' Saved so Dispose can restore the process-wide default proxy; otherwise later tests would
    ''' still send requests to a stopped server.
    ''' </summary>
    Private ReadOnly mOldProxy As IWebProxy = WebRequest.DefaultWebProxy
    Private ReadOnly mDB As New clsCCVDB
    Private ReadOnly mTools As New clsCCVTools

    Public Sub New()
        Directory.CreateDirectory(mFolder)
        ' A fresh database per test, handed to mTools so that downloads import into it.
        mDB.CreateDatabase(Path.Combine(mFolder, "update.db3"))
        mTools.CCVDB = mDB
        mServer.Start()
        ' Set after Start, so every request that uses the default proxy, including the program's
        ' fixed URLs, goes to the local server.
        WebRequest.DefaultWebProxy = New WebProxy(mServer.ProxyAddress)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The database file lives in mFolder, so it is closed before the folder is deleted.
        WebRequest.DefaultWebProxy = mOldProxy
        mServer.Stop()
        mDB.Close()
        Directory.Delete(mFolder, True)
    End Sub

    ''' <summary>
    ''' Presses OK in the selection dialog the update job shows on this thread (all new entries are
    ''' checked) and closes the job's progress window afterwards.
    ''' </summary>
    Private Sub RunUpdateJob(Job As Action)
        ' A WinForms Timer ticks only while this thread pumps messages, so polling every 100 ms
        ' finds the dialog while Job() is waiting on it.
        Dim oTimer As New Timer With {.Interval = 100}
        AddHandler oTimer.Tick, Sub()
                                    ' InvokeRequired filters out forms created on other threads.
                                    Dim oSelection As Form = Application.OpenForms.OfType(Of frmSelection)().FirstOrDefault(Function(f) Not f.InvokeRequired)
                                    If oSelection Is Nothing Then Exit Sub
                                    ' Stopped before the click so that OK is pressed only once.
                                    oTimer.Stop()
                                    CType(oSelection.Controls.Find("btOK", True)(0), Button).PerformClick()
                                End Sub
        oTimer.Start()
        Job()
        oTimer.Dispose()
        ' ToList takes a copy, because disposing a form removes it from OpenForms during the loop.
        For Each oProgress As Form In Application.OpenForms.OfType(Of frmProgress)().Where(Function(f) Not f.InvokeRequired).ToList()
            oProgress.Dispose()
        Next
    End Sub

    <Fact>
    Public Sub AwardUpdateImportsTheListedFile()
        RunUpdateJob(Sub() mTools.DownloadCCVData("Award"))

        Assert.Equal(6, CInt(mDB.OpenRecordSet("SELECT COUNT(*) AS N FROM Awards").Rows(0)("N")))
        Assert.Equal(1, CInt(mDB.OpenRecordSet("SELECT COUNT(*) AS N FROM Awards WHERE EpisodeNameSongTitle = ?", "Rails at Dawn").Rows(0)("N")))
        Assert.Equal("20240601", mDB.ReadDbInfo("LastAwardUpdate"))
    End Sub

    <Fact>
    Public Sub TVUpdateImportsTheListedSeries()
        RunUpdateJob(Sub() mTools.UpdateTVShows())

        Assert.Equal(2, CInt(mDB.OpenRecordSet("SELECT COUNT(*) AS N FROM TVSeries").Rows(0)("N")))
        Assert.Equal(3, CInt(mDB.OpenRecordSet("SELECT COUNT(*) AS N FROM Episodes").Rows(0)("N")))
        Assert.Equal("20240601", mDB.ReadDbInfo("LastTVUpdate"))
    End Sub
End Class
