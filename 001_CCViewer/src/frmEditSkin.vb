Imports System.IO
Imports System.Text

''' <summary>
''' Skin editor: picks a skin, lists the files of its folder, edits and saves its Skin.html,
''' creates new skins and previews the edited text with Profile through clsSkinHandler.
''' </summary>
Public Class frmEditSkin

    Private mProfile As Object = Nothing
    Private mSkinName As String = ""
    Private mSkinHandler As New clsSkinHandler

    ''' <summary>The profile or episode used for the preview; may be Nothing.</summary>
    Public Property Profile() As Object
        Get
            Return mProfile
        End Get
        Set(ByVal value As Object)
            mProfile = value
        End Set
    End Property

    ''' <summary>The skin shown when the editor opens, and afterwards the skin being edited.</summary>
    Public Property SkinName() As String
        Get
            Return mSkinName
        End Get
        Set(ByVal value As String)
            mSkinName = value
        End Set
    End Property

    Private Sub frmEditSkin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mDB.TranslateForm(Me, False)
        FillSkinList()
    End Sub

    Private Sub FillSkinList()
        comboSkins.Items.Clear()
        For Each strSkin As String In GetSkinList()
            comboSkins.Items.Add(strSkin)
        Next
        ' Selecting an item loads that skin through SelectedIndexChanged.
        If comboSkins.Items.Contains(mSkinName) Then
            comboSkins.SelectedItem = mSkinName
        ElseIf comboSkins.Items.Count > 0 Then
            comboSkins.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' A skin in the documents folder takes precedence over one of the same name in the program
    ''' folder, as in clsSkinHandler.DisplaySkin.
    ''' </summary>
    Private Function GetSkinFolder(ByVal SkinName As String) As String
        Dim strFolder As String = DocFolder & "Skins\" & SkinName & "\"
        If File.Exists(strFolder & "Skin.html") Then Return strFolder
        Return AppFolder & "Skins\" & SkinName & "\"
    End Function

    Private Sub LoadSkin()
        Dim strFolder As String = GetSkinFolder(mSkinName)
        ListSkinFiles(strFolder)
        textSkin.Text = File.ReadAllText(strFolder & "Skin.html")
    End Sub

    ''' <summary>Lists the files of the skin folder and of its subfolders (e.g. Images).</summary>
    Private Sub ListSkinFiles(ByVal SkinFolder As String)
        listFiles.Items.Clear()
        For Each strFile As String In Directory.GetFiles(SkinFolder)
            listFiles.Items.Add(Path.GetFileName(strFile))
        Next
        For Each strSubFolder As String In Directory.GetDirectories(SkinFolder)
            For Each strFile As String In Directory.GetFiles(strSubFolder)
                listFiles.Items.Add(Path.GetFileName(strSubFolder) & "\" & Path.GetFileName(strFile))
            Next
        Next
    End Sub

    Private Sub comboSkins_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboSkins.SelectedIndexChanged
        mSkinName = comboSkins.Text
        LoadSkin()
    End Sub

    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        If mSkinName = "" Then Return
        Dim strFolder As String = GetSkinFolder(mSkinName)
        File.WriteAllText(strFolder & "Skin.html", textSkin.Text, Encoding.UTF8)
        ListSkinFiles(strFolder)
    End Sub

    Private Sub btNewSkin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNewSkin.Click
        Dim strName As String = mTools.InputText(GetString("Enter name of new skin"), GetString("New Skin"), "", Me)
        If strName Is Nothing OrElse strName.Trim = "" Then Return
        strName = strName.Trim
        ' CreateSkin overwrites Skin.html, so an existing skin is not created again.
        If GetSkinList().Contains(strName) Then
            MsgBox(GetString("Skin {0} already exists.", strName), MsgBoxStyle.Exclamation, GetString("New Skin"))
            Return
        End If
        mSkinHandler.CreateSkin(strName)
        mSkinName = strName
        FillSkinList()
    End Sub

    Private Sub btPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPreview.Click
        ' The edited text is passed as template, so changes show before they are saved.
        mSkinHandler.DisplaySkin(webPreview, mSkinName, mProfile, "", textSkin.Text)
    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    Private Sub frmEditSkin_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The caller restores Size and WindowState from these settings; a minimized editor is
        ' remembered as a normal one.
        If Me.WindowState = FormWindowState.Normal Then
            My.Settings.EditSkinSize = Me.Size
            My.Settings.EditSkinState = FormWindowState.Normal
        Else
            My.Settings.EditSkinSize = Me.RestoreBounds.Size
            If Me.WindowState = FormWindowState.Maximized Then
                My.Settings.EditSkinState = FormWindowState.Maximized
            Else
                My.Settings.EditSkinState = FormWindowState.Normal
            End If
        End If
        My.Settings.Save()
    End Sub
End Class
