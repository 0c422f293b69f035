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
    Public Sub RunScriptFillsTheChartTableAndTheFilteredProfiles()
        Dim oAlien As New clsCCVProfile With {.Title = "Alien", .SortTitle = "Alien", .ProductionYear = 1979}
        mDB.SaveToDB(oAlien)
        mDB.SaveToDB(New clsCCVProfile With {.Title = "Heat", .SortTitle = "Heat", .ProductionYear = 1995})
        mDB.FilteredProfileIDs.Add("99")
        Dim strError As String = Nothing
        Dim frm As New CCViewer.frmScripting
        frm.Show()
        Find(Of RichTextBox)("textScript", frm).Text = "' films before 1990, profiles per year" & vbLf &
            "Set Profiles = CCVDB.GetProfiles()" & vbLf & "For Each Profile In Profiles" & vbLf &
            "    If Profile.ProductionYear < 1990 Then CCVDB.FilteredProfileIDs.Add Profile.ProfileID" & vbLf &
            "    CCVDB.ChartTable.AddValue ""Profiles"", Profile.ProductionYear, 1" & vbLf & "Next"
        ' A failing run would end in the program's "Scripting Error" message.
        WithDialog(Of Form)(Sub(dlg)
                                 strError = dlg.Text
                                 dlg.Close()
                             End Sub,
                             Sub() Find(Of Button)("btRunScript", frm).PerformClick(), frm)
        frm.Close()

        Assert.Null(strError)
        Assert.Equal({oAlien.ProfileID}, mDB.FilteredProfileIDs.ToArray)
        Assert.Equal({"1979=1", "1995=1"}, mDB.ChartTable.GetDataTable.Rows.Cast(Of DataRow).Select(Function(r) r("Label") & "=" & r("Profiles")).OrderBy(Function(t) t).ToArray)
    End Sub

    <Fact>
    Public Sub ScriptUpdateCopiesTheScriptIntoTheScriptsFolder()
        Dim oTools As New clsCCVTools With {.CCVDB = mDB}
        ' The update copies to Documents\CCViewer3\Scripts, the folder the program makes at start.
        Dim strScripts As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\CCViewer3\Scripts\"
        Dim strTarget As String = strScripts & "Count Profiles.ccv-s"
        Dim bExisted As Boolean = File.Exists(strTarget)
        Directory.CreateDirectory(strScripts)
        Directory.CreateDirectory(Path.GetTempPath() & "CCViewer3\")
        Try
            WithUpdateServer(Sub() WithDialog(Of frmSelection)(Sub(dlg) Find(Of Button)("btOK", dlg).PerformClick(),
                                                               Sub() oTools.DownloadCCVData("Script")))

            Assert.True(File.Exists(strTarget))
            Assert.Contains("CCVDB", File.ReadAllText(strTarget))
            Assert.Equal("20240601", mDB.ReadDbInfo("LastScriptUpdate"))
        Finally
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

    <Fact>
    Public Sub EditedEventMacroRunsWhenAProfileIsSelected()
        Dim oProfile As New clsCCVProfile With {.Title = "Alien", .SortTitle = "Alien"}
        mDB.SaveToDB(oProfile)
        ' The user's copy in the Documents macro folder is the one that runs.
        Directory.CreateDirectory(Path.Combine(mFolder, "Macros"))
        File.WriteAllText(Path.Combine(mFolder, "Macros", "Events.ccv-m"), "Sub OnProfileSelected(ProfileID)" & vbLf &
                          "    WriteDbInfo ""SelectedByMacro"", ProfileID" & vbLf & "End Sub")
        ShowMainForm()
        Dim listAll As ListView = CType(Find(Of TabControl)("tabColList").TabPages("All").Controls(0), ListView)
        listAll.FocusedItem = listAll.Items(0)
        listAll.Items(0).Selected = True

        Assert.Equal(oProfile.ProfileID, mDB.ReadDbInfo("SelectedByMacro"))
    End Sub
End Class
