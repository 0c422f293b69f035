Imports System.Net
Imports CCViewerUI

''' <summary>
''' Scripting and macros, a copying online update and the exit, through the program's
''' forms. The program's Documents folder (Globals.DocFolder) is pointed at a temporary folder.
''' Like the program, they need MONO_IOMAP=all.
''' </summary>
Public Class ScriptingJobTests
    Inherits MainFormFixture

    Private ReadOnly mOldDB As Object = mGlobals.GetField("mDB").GetValue(Nothing)

    Public Sub New()
        MyBase.New("ccvscript_", "scripting.db3")
        Directory.CreateDirectory(Path.Combine(mFolder, "Scripts"))
        ' Mono's WebBrowser has no engine (no Document), so the Overview tab is hidden as View > Tabs does.
        mDB.WriteDbInfo("ShowOverview", "0")
        mGlobals.GetField("mDB").SetValue(Nothing, mDB)
        UseDocFolder(mFolder & "\")
    End Sub

    Public Overrides Sub Dispose()
        mGlobals.GetField("mDB").SetValue(Nothing, mOldDB)
        MyBase.Dispose()
    End Sub

    ''' <summary>Runs Job while a timer hands the first shown form of type TDialog on this thread (other than Skip) to Answer.</summary>
    Private Shared Sub WithDialog(Of TDialog As Form)(Answer As Action(Of TDialog), Job As Action, Optional Skip As Form = Nothing)
        Dim oTimer As New Timer With {.Interval = 100}
        AddHandler oTimer.Tick, Sub()
                                    Dim oDialog As TDialog = Application.OpenForms.OfType(Of TDialog)().FirstOrDefault(Function(f) Not f.InvokeRequired AndAlso f.Visible AndAlso f IsNot Skip)
                                    If oDialog Is Nothing Then Exit Sub
                                    oTimer.Stop()
                                    Answer(oDialog)
                                End Sub
        oTimer.Start()
        Job()
        oTimer.Dispose()
    End Sub

    <Fact>
    Public Sub ScriptSavedAsIsListedAndOpenedAgain()
        Dim strScript As String = "rem counts the profiles" & vbLf & "MsgBox CCVDB.GetProfiles().Count"
        Dim frm As New CCViewer.frmScripting
        frm.Show()
        Dim textScript As RichTextBox = Find(Of RichTextBox)("textScript", frm)
        textScript.Text = strScript
        WithDialog(Of frmInputCombo)(Sub(dlg)
                                          dlg.InputText = "Count/Profiles"
                                          Find(Of Button)("btOK", dlg).PerformClick()
                                      End Sub,
                                      Sub() Find(Of Button)("btSaveScriptAs", frm).PerformClick())
        frm.Close()

        ' The name loses the character a file name can't hold.
        Assert.Equal(strScript, File.ReadAllText(Path.Combine(mFolder, "Scripts", "CountProfiles.ccv-s")))
        frm = New CCViewer.frmScripting
        frm.Show()
        Dim comboScripts As ComboBox = Find(Of ComboBox)("comboScripts", frm)
        Assert.Equal(2, comboScripts.Items.Count)
        comboScripts.SelectedItem = "CountProfiles"
        textScript = Find(Of RichTextBox)("textScript", frm)
        Assert.Equal(strScript, textScript.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub RunScriptClearsTheResultsAndReportsTheEngineError()
        mDB.FilteredProfileIDs.Add("1")
        Dim strTitle As String = Nothing
        Dim frm As New CCViewer.frmScripting
        frm.Show()
        ' No VBScript engine here: the run ends in the program's "Scripting Error" message.
        WithDialog(Of Form)(Sub(dlg)
                                 strTitle = dlg.Text
                                 dlg.Close()
                             End Sub,
                             Sub() Find(Of Button)("btRunScript", frm).PerformClick(), frm)
        frm.Close()

        Assert.Equal("Scripting Error", strTitle)
        Assert.Empty(mDB.FilteredProfileIDs)
    End Sub

    <Fact>
    Public Sub ScriptUpdateCopiesTheScriptIntoTheScriptsFolder()
        Dim oServer As New UpdateServer.clsUpdateServer(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "www"), 0)
        Dim oOldProxy As IWebProxy = WebRequest.DefaultWebProxy
        Dim oTools As New clsCCVTools With {.CCVDB = mDB}
        ' The update copies to Documents\CCViewer3\Scripts, the folder the program makes at start.
        Dim strScripts As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\CCViewer3\Scripts\"
        Dim strTarget As String = strScripts & "Count Profiles.ccv-s"
        Dim bExisted As Boolean = File.Exists(strTarget)
        Directory.CreateDirectory(strScripts)
        Directory.CreateDirectory(Path.GetTempPath() & "CCViewer3\")
        oServer.Start()
        WebRequest.DefaultWebProxy = New WebProxy(oServer.ProxyAddress)
        Try
            WithDialog(Of frmSelection)(Sub(dlg) Find(Of Button)("btOK", dlg).PerformClick(),
                                        Sub() oTools.DownloadCCVData("Script"))

            Assert.True(File.Exists(strTarget))
            Assert.Contains("CCVDB", File.ReadAllText(strTarget))
            Assert.Equal("20240601", mDB.ReadDbInfo("LastScriptUpdate"))
        Finally
            WebRequest.DefaultWebProxy = oOldProxy
            oServer.Stop()
            For Each oProgress As Form In Application.OpenForms.OfType(Of frmProgress)().ToList()
                oProgress.Dispose()
            Next
            If Not bExisted AndAlso File.Exists(strTarget) Then File.Delete(strTarget)
        End Try
    End Sub

    <Fact>
    Public Sub StartCopiesTheMacrosAndExitSavesTheState()
        Dim oProfile As New clsCCVProfile With {.Title = "Alien", .SortTitle = "Alien"}
        mDB.SaveToDB(oProfile)
        Dim exForm As Exception = ShowMainForm()
        ' The bundled event macros are copied to Documents\CCViewer3\Macros and loaded from there.
        Assert.True(File.Exists(Path.Combine(mFolder, "Macros", "Events.ccv-m")))

        ' Exit runs OnShutDown, saves the layout into the database and closes it.
        mFrm.Close()
        Assert.Null(exForm)
        Assert.False(mDB.IsDBOpen)
        mDB.Open(Path.Combine(mFolder, "scripting.db3"))
        Assert.Equal("All", mDB.ReadDbInfo("LastColTab"))
    End Sub
End Class
