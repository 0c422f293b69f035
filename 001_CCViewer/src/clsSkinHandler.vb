' Renders a profile or episode through an HTML skin template and shows the result in a WebBrowser.
' DisplaySkin finds the skin's Skin.html, or takes a template passed in. It fills the image path
' and hands the template to CreateSkinHTML. CreateSkinHTML can wrap the page in a frameset with a
' Back button, then replaces each skin tag with a value from SwitchByTagName. The finished page is
' written to a temp file and loaded. ExportHTMLOptions only records export settings in fields.
Option Explicit On
Imports System.IO
Imports CCViewerDb
Imports CCViewerUI
Partial Public Class clsSkinHandler
    Private mSkinName As String

    Public CreateEpisodeHTML As Boolean
    Private GenerateCrosslinks As Boolean
    Private UseCoverScansLocally As Boolean
    Private UseMyProfilerScans As Boolean
    Private UseOriginalTitle As Boolean
    Private UseCustomTitle As Boolean

    ''' <summary>
    ''' Copies the arguments into fields and does nothing else.
    ''' </summary>
    Public Sub ExportHTMLOptions(ByVal sExportPath As String, ByVal bCreateEpisodeHTML As Boolean, ByVal bGenerateCrosslinks As Boolean, ByVal bUseCoverScansLocally As Boolean, ByVal bUseMyProfilerScans As Boolean, ByVal bUseOriginalTitle As Boolean, ByVal bUseCustomTitle As Boolean)
        ExportPath = sExportPath
        CreateEpisodeHTML = bCreateEpisodeHTML
        GenerateCrosslinks = bGenerateCrosslinks
        UseCoverScansLocally = bUseCoverScansLocally
        UseMyProfilerScans = bUseMyProfilerScans
        UseOriginalTitle = bUseOriginalTitle
        UseCustomTitle = bUseCustomTitle
    End Sub

    ''' <summary>
    ''' Returns False without rendering when Profile is Nothing, the browser is busy, skin selection
    ''' is cancelled or Skin.html is in neither skin folder. Returns True once the page is written
    ''' and navigation has started.
    ''' </summary>
    Public Function DisplaySkin(ByRef Web As WebBrowser, ByVal SkinName As String, ByRef Profile As Object, Optional ByVal GoBackTo As String = "", Optional ByVal SkinTemplate As String = "") As Boolean
        Dim skin As String
        Dim newpage As String

        If Profile Is Nothing Then Return False

        mSkinName = SkinName

        If Web.IsBusy Then Return False
        Web.Navigate("about:blank")

        If mSkinName = "" Then
            If Not SelectSkin() Then Return False
        End If

        skin = DocFolder & "Skins\" & mSkinName & "\"

        ' A template passed in skips the file lookup, but skin still holds the document-folder
        ' path, so image URLs point there.
        If SkinTemplate = "" Then
            ' The document folder is checked before the application folder, so a user skin
            ' overrides a bundled skin of the same name.
            If Not File.Exists(skin & "Skin.html") Then
                skin = AppFolder & "Skins\" & mSkinName & "\"
                If Not File.Exists(skin & "Skin.html") Then
                    MsgBox("Skin " & mSkinName & " does not exist!", MsgBoxStyle.Exclamation, "Skin.html missing")
                    Return False
                End If
            End If
            newpage = File.ReadAllText(skin & "Skin.html")
        Else
            newpage = SkinTemplate
        End If

        ' Done before tag substitution, so tag values are not scanned for this placeholder.
        newpage = Replace(newpage, "$DPIMAGES.", PathToURL(skin & "Images/"))
        ' For .db3 databases, the lookups made while filling tags run inside one transaction.
        If mDB.Type = ".db3" Then mDB.ExecuteSQL("begin")
        newpage = CreateSkinHTML(newpage, Profile, GoBackTo, False)


        If mDB.Type = ".db3" Then mDB.ExecuteSQL("commit")

        File.WriteAllText(mHTMLTempPath, newpage, System.Text.Encoding.UTF8)
        Web.Navigate(mHTMLTempPath)
        ' The Back button built in CreateSkinHTML links to a relative blank.html, so that file
        ' must exist in the temp folder.
        If Not File.Exists(TempFolder & "\blank.html") Then
            File.WriteAllText(TempFolder & "\blank.html", "<HTML></HTML>")
        End If
        Return True

    End Function

    ''' <summary>
    ''' Merges the skin folder names from both Skins folders, drops duplicates and sorts them. A
    ''' name in both folders appears once. Returns False on cancel or when the name is empty after
    ''' invalid characters are removed.
    ''' </summary>
    Public Function SelectSkin() As Boolean
        Dim skin As String
        Dim skins As New List(Of String)
        Dim folder As String

        For Each folder In Directory.GetDirectories(DocFolder & "Skins")
            skin = Path.GetFileName(folder)
            If Not skins.Contains(skin) Then skins.Add(skin)
        Next

        For Each folder In Directory.GetDirectories(AppFolder & "Skins")
            skin = Path.GetFileName(folder)
            If Not skins.Contains(skin) Then skins.Add(skin)
        Next
        skins.Sort()
        skin = mTools.InputCombo(GetString("Select Skin. Enter new name to create skin."), ComboBoxStyle.DropDownList, skins, GetString("Select Skin"), Nothing, CurrentSkin)
        If skin Is Nothing Then Return False
        skin = ReplaceInvalidFileCharacters(skin, "")
        If skin Is Nothing Or skin = "" Then Return False

        CurrentSkin = skin
        Return True

    End Function

    ''' <summary>
    ''' Tag names are upper-cased before dispatch, so NAME matching ignores case.
    ''' </summary>
    Public Function CreateSkinHTML(ByVal SkinTemplate As String, ByRef Profile As Object, ByVal GoBackTo As String, ByVal OfflineHTML As Boolean) As String
        Dim tagname As String
        Dim value As String
        Dim temp As String

        CreateSkinHTML = SkinTemplate

        If GoBackTo <> "" Then
            ' GoBackTo is embedded as the profileid query value of the Back button's link.
            CreateSkinHTML = "<HTML><BODY>" & vbCrLf &
"<frameset rows='20,*' border='0'>" & vbCrLf &
"<frame><INPUT TYPE='button' onClick=""self.location.href='blank.html?profileid=" & GoBackTo & "'"" VALUE=' < " & GetString("Back") & " '><BR></frame>" & vbCrLf &
"<frame>" & CreateSkinHTML & "</frame> </frameset>"
        End If


        Dim DPtags As List(Of String) = GetDPTags(CreateSkinHTML)
        If TypeOf (Profile) Is clsCCVEpisode Then
            Dim Episode As clsCCVEpisode = Profile
            For Each temp In DPtags
                tagname = GetAttribute(temp, "NAME", "")
                value = SwitchByTagName(UCase(tagname), temp, Episode, OfflineHTML)
                ' Replace swaps every copy of identical tag text at once, so a repeated tag is
                ' resolved on its first pass.
                CreateSkinHTML = Replace(CreateSkinHTML, temp, value)
            Next
        Else
            ' Any Profile that is not a clsCCVEpisode is converted to clsCCVProfile, and an
            ' incompatible object fails here at run time.
            Dim Profile2 As clsCCVProfile = Profile
            For Each temp In DPtags
                tagname = GetAttribute(temp, "NAME", "")
                value = SwitchByTagName(UCase(tagname), temp, Profile2, OfflineHTML)
                CreateSkinHTML = Replace(CreateSkinHTML, temp, value)
            Next
        End If

    End Function

End Class
