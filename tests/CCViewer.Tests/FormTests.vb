''' <summary>
''' The program's dialogs, driven through their own controls: the profile editor and the tag filter.
''' </summary>
Public Class FormTests
    Implements IDisposable

    Private ReadOnly mFolder As String = Path.Combine(Path.GetTempPath(), "ccvforms_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly mDB As New clsCCVDB

    Public Sub New()
        Directory.CreateDirectory(mFolder)
        mDB.CreateDatabase(Path.Combine(mFolder, "forms.db3"))
        ' The forms use the program's ambient database (Globals.mDB, a Friend module field).
        GetType(CCViewer.frmEditProfile).Assembly.GetType("CCViewer.Globals").GetField("mDB").SetValue(Nothing, mDB)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mDB.Close()
        Directory.Delete(mFolder, True)
    End Sub

    ''' <summary>Shows the dialog modally and runs Act once it is on screen.</summary>
    Private Shared Function ShowAndDo(ByVal frm As Form, ByVal Act As Action) As DialogResult
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 tmr.Stop()
                                 Act()
                             End Sub
        AddHandler frm.Shown, Sub() tmr.Start()
        Return frm.ShowDialog()
    End Function

    Private Shared Function Find(Of T As Control)(ByVal frm As Form, ByVal Name As String) As T
        Return CType(frm.Controls.Find(Name, True)(0), T)
    End Function

    <Fact>
    Public Sub EditedTitleIsSavedAfterOK()
        Dim oProfile As New clsCCVProfile
        oProfile.Title = "Alien"
        oProfile.ProductionYear = 1979
        mDB.SaveToDB(oProfile)

        ' As frmMain.EditProfile: edit in the dialog, save on OK.
        Dim frmEP As New CCViewer.frmEditProfile(mDB)
        frmEP.CCVProfile = oProfile
        Assert.Equal("Alien", Find(Of TextBox)(frmEP, "textTitle").Text)
        Dim result As DialogResult = ShowAndDo(frmEP, Sub()
                                                           Find(Of TextBox)(frmEP, "textTitle").Text = "Aliens"
                                                           Find(Of Button)(frmEP, "btOK").PerformClick()
                                                       End Sub)
        Assert.Equal(DialogResult.OK, result)
        mDB.SaveToDB(oProfile)

        Dim oLoaded As New clsCCVProfile(oProfile.ProfileID)
        Assert.Equal("Aliens", oLoaded.Title)
        Assert.Equal(1979, oLoaded.ProductionYear)
    End Sub

    <Fact>
    Public Sub CancelLeavesTheProfileUnchanged()
        Dim oProfile As New clsCCVProfile
        oProfile.Title = "Alien"
        mDB.SaveToDB(oProfile)

        Dim frmEP As New CCViewer.frmEditProfile(mDB)
        frmEP.CCVProfile = oProfile
        Dim result As DialogResult = ShowAndDo(frmEP, Sub()
                                                           Find(Of TextBox)(frmEP, "textTitle").Text = "Aliens"
                                                           Find(Of Button)(frmEP, "btCancel").PerformClick()
                                                       End Sub)
        Assert.Equal(DialogResult.Cancel, result)
        Assert.Equal("Alien", oProfile.Title)
    End Sub

    <Fact>
    Public Sub FilterYieldsTheTickedTagWithOr()
        Dim oProfile As New clsCCVProfile
        oProfile.Title = "Alien"
        oProfile.Tags.Add(New clsCCVTag With {.Name = "Drama", .FullName = "Genre/Drama"})
        oProfile.Tags.Add(New clsCCVTag With {.Name = "Horror", .FullName = "Genre/Horror"})
        mDB.SaveToDB(oProfile)

        Dim frmF As New CCViewer.frmFilter
        Dim result As DialogResult = ShowAndDo(frmF, Sub()
                                                         Dim tv As TreeView = Find(Of TreeView)(frmF, "treeTags")
                                                         tv.Nodes.Find("Genre/Horror", True)(0).Checked = True
                                                         Find(Of RadioButton)(frmF, "radioOR").Checked = True
                                                         Find(Of Button)(frmF, "btOK").PerformClick()
                                                     End Sub)
        Assert.Equal(DialogResult.OK, result)
        Assert.False(frmF.Filters.ConditionAND)
        Dim oFilter As CCViewer.clsFilter = Assert.Single(frmF.Filters)
        Assert.Equal(CCViewer.clsFilter.enmFilterType.enuTags, oFilter.FilterType)
        Assert.Equal("Genre/Horror", oFilter.FilterValue)
    End Sub
End Class
