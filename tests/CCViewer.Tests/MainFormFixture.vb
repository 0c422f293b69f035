Imports System.Reflection

''' <summary>
''' What the test classes share: a temporary folder with a new .db3 database, the program's Globals
''' pointed at it, the main form shown on it, its private handlers called by reflection and modal
''' dialogs answered from a timer. The folder and the database go when the test ends.
''' </summary>
Public MustInherit Class MainFormFixture
    Implements IDisposable

    Protected Const cFlags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    Protected Shared ReadOnly mGlobals As Type = GetType(CCViewer.frmMain).Assembly.GetType("CCViewer.Globals")
    Protected ReadOnly mFolder As String
    Protected ReadOnly mPath As String
    Protected ReadOnly mDB As New clsCCVDB
    Protected ReadOnly mTimers As New List(Of Timer)
    Protected ReadOnly mUnexpected As New List(Of String)
    Protected mFrm As CCViewer.frmMain
    Private mOldDocFolder As Object
    Private mDocFolderSet As Boolean

    ''' <summary>Makes the folder (temp folder, Prefix and a new name) and creates the database DbName in it.</summary>
    Protected Sub New(ByVal Prefix As String, ByVal DbName As String)
        mFolder = Path.Combine(Path.GetTempPath(), Prefix & Guid.NewGuid().ToString("N"))
        mPath = Path.Combine(mFolder, DbName)
        Directory.CreateDirectory(mFolder)
        mDB.CreateDatabase(mPath)
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        For Each tmr As Timer In mTimers
            tmr.Dispose()
        Next
        If mFrm IsNot Nothing Then
            For Each oForm As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot mFrm).ToList()
                oForm.Dispose()
            Next
            If Not mFrm.IsDisposed Then mFrm.Close()
        End If
        If mDocFolderSet Then mGlobals.GetField("DocFolder").SetValue(Nothing, mOldDocFolder)
        If mDB.IsDBOpen Then mDB.Close()
        Directory.Delete(mFolder, True)
    End Sub

    ''' <summary>Points Globals.mDB at the database and Globals.AppFolder (with its Macros) at CCViewer.exe's folder, not the test host's.</summary>
    Protected Sub UseDatabase()
        mGlobals.GetField("mDB").SetValue(Nothing, mDB)
        mGlobals.GetField("AppFolder").SetValue(Nothing, Path.GetDirectoryName(New Uri(GetType(CCViewer.frmMain).Assembly.CodeBase).LocalPath) & "\")
    End Sub

    ''' <summary>Points the program's Documents folder (Globals.DocFolder) at Folder until the test ends.</summary>
    Protected Sub UseDocFolder(ByVal Folder As String)
        mOldDocFolder = mGlobals.GetField("DocFolder").GetValue(Nothing)
        mDocFolderSet = True
        mGlobals.GetField("DocFolder").SetValue(Nothing, Folder)
    End Sub

    ''' <summary>
    ''' Shows frmMain on the database as the program does and waits until frmMain_Shown has filled the
    ''' collection tabs. frmMain_Shown waits for the end of frmMain_Load: an error there must end the wait,
    ''' not hang it; that error is returned.
    ''' </summary>
    Protected Function ShowMainForm() As Exception
        UseDatabase()
        mFrm = New CCViewer.frmMain
        Dim exForm As Exception = Nothing
        Dim hError As New Threading.ThreadExceptionEventHandler(
            Sub(sender, e)
                exForm = e.Exception
                GetType(CCViewer.frmMain).GetField("mFormInitializing", cFlags).SetValue(mFrm, False)
            End Sub)
        AddHandler Application.ThreadException, hError
        mFrm.Show()
        Dim tabs As TabControl = Find(Of TabControl)("tabColList")
        Dim swWait As Stopwatch = Stopwatch.StartNew()
        While Not tabs.TabPages.ContainsKey("TV_Shows") AndAlso swWait.Elapsed.TotalSeconds < 60
            Application.DoEvents()
        End While
        RemoveHandler Application.ThreadException, hError
        Return exForm
    End Function

    ''' <summary>A control of the main form (or of Parent) by name.</summary>
    Protected Function Find(Of T As Control)(ByVal Name As String, Optional ByVal Parent As Control = Nothing) As T
        Return CType(If(Parent, mFrm).Controls.Find(Name, True)(0), T)
    End Function

    ''' <summary>Calls a private method of Target by name and number of arguments.</summary>
    Protected Shared Function CallPrivate(ByVal Target As Object, ByVal Name As String, ByVal ParamArray Args() As Object) As Object
        Dim oMethod As MethodInfo = Target.GetType().GetMethods(cFlags).First(Function(m) m.Name = Name AndAlso m.GetParameters.Length = Args.Length)
        Return oMethod.Invoke(Target, Args)
    End Function

    Protected Function CallMain(ByVal Name As String, ByVal ParamArray Args() As Object) As Object
        Return CallPrivate(mFrm, Name, Args)
    End Function

    ''' <summary>Calls a private click handler of frmMain (or of Target) as its click does.</summary>
    Protected Overridable Sub Click(ByVal Handler As String, Optional ByVal Target As Object = Nothing)
        CallPrivate(If(Target, mFrm), Handler, Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>Runs Job with the update server stand-in reached through its proxy, as in UpdateServerTests.</summary>
    Protected Shared Sub WithUpdateServer(ByVal Job As Action)
        Dim oServer As New UpdateServer.clsUpdateServer(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "www"), 0)
        Dim oOldProxy As Net.IWebProxy = Net.WebRequest.DefaultWebProxy
        oServer.Start()
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy(oServer.ProxyAddress)
        Try
            Job()
        Finally
            Net.WebRequest.DefaultWebProxy = oOldProxy
            oServer.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' Runs Act on each modal dialog as soon as it is shown, in order; a dialog shown again counts again.
    ''' A dialog past the last Act is noted in mUnexpected and cancelled, so the job cannot hang. Mono's
    ''' file dialog complains when the folder it remembers (an earlier test's) is gone: that message is
    ''' answered OK. Timers of earlier calls are stopped (their job is over).
    ''' </summary>
    Protected Sub AnswerDialogs(ByVal ParamArray Acts() As Action(Of Form))
        For Each tmrOld As Timer In mTimers
            tmrOld.Dispose()
        Next
        mTimers.Clear()
        Dim intNext As Integer = 0
        Dim oSeen As New List(Of Form)
        Dim tmr As New Timer With {.Interval = 150}
        mTimers.Add(tmr)
        AddHandler tmr.Tick, Sub()
                                 Dim lstOpen As List(Of Form) = Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot mFrm AndAlso f.Visible AndAlso f.Modal AndAlso Not oSeen.Contains(f)).ToList()
                                 Dim oMissing As Form = lstOpen.FirstOrDefault(Function(f) MessageText(f).Contains("does not exist"))
                                 If oMissing IsNot Nothing Then
                                     oSeen.Add(oMissing)
                                     ButtonAnswer("OK")(oMissing)
                                     Exit Sub
                                 End If
                                 Dim oDialog As Form = lstOpen.LastOrDefault()
                                 If oDialog Is Nothing Then Exit Sub
                                 oSeen.Add(oDialog)
                                 AddHandler oDialog.VisibleChanged, Sub() If Not oDialog.Visible Then oSeen.Remove(oDialog)
                                 intNext += 1
                                 If intNext > Acts.Length Then
                                     mUnexpected.Add(oDialog.GetType.Name & ": " & oDialog.Text)
                                     oDialog.DialogResult = DialogResult.Cancel
                                 Else
                                     Acts(intNext - 1)(oDialog)
                                 End If
                             End Sub
        tmr.Start()
    End Sub

    ''' <summary>Closes the dialog with Result.</summary>
    Protected Shared Function Answer(Optional ByVal Result As DialogResult = DialogResult.OK) As Action(Of Form)
        Return Sub(f) f.DialogResult = Result
    End Function

    Protected Shared Function Press(ByVal ButtonName As String) As Action(Of Form)
        Return Sub(f) CType(f.Controls.Find(ButtonName, True)(0), Button).PerformClick()
    End Function

    ''' <summary>Picks Text in an input dialog (frmInputCombo) and presses OK.</summary>
    Protected Shared Function TypeIn(ByVal Text As String) As Action(Of Form)
        Return Sub(f)
                   CType(f.Controls.Find("comboInput", True)(0), ComboBox).Text = Text
                   Press("btOK")(f)
               End Sub
    End Function

    ''' <summary>The text of a message box, else "".</summary>
    Protected Shared Function MessageText(ByVal Dialog As Form) As String
        Dim fiText As FieldInfo = Dialog.GetType().GetField("msgbox_text", cFlags)
        If fiText Is Nothing Then Return ""
        Return CStr(fiText.GetValue(Dialog))
    End Function

    ''' <summary>Presses the button of that text (else btOK); a message box's text goes to Messages.</summary>
    Protected Shared Function ButtonAnswer(ByVal Text As String, Optional ByVal Messages As List(Of String) = Nothing) As Action(Of Form)
        Return Sub(f As Form)
                   If Messages IsNot Nothing Then Messages.Add(MessageText(f))
                   Dim btn As Button = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = Text)
                   If btn Is Nothing Then btn = CType(f.Controls.Find("btOK", True)(0), Button)
                   btn.PerformClick()
               End Sub
    End Function
End Class
