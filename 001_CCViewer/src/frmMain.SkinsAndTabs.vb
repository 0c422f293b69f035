' Lets the user edit a selected profile's or episode's fields in place, shows the checked skins in
' browser controls, and builds the collection tabs. QuickEditLabel uses the clicked label's Tag to
' choose a field. It pre-fills an mTools input dialog with the current value, writes the answer
' back onto mLastSelectedProfileOrEpisode, saves it and reloads the list and detail views.
' ShowSkins disposes the browsers it built earlier, then lays out one WebBrowser per checked skin
' in layoutSkins. LoadColTabs rebuilds tabColList with "All" first, then one tab per collection
' type from mDB, then a TV series tab.
Imports CCViewerDb

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dispatches on the sender's Tag, so a label whose Tag matches no case does nothing. Each case
    ''' writes only when the dialog returns a non-Nothing value; an empty string is still written,
    ''' except for running time.
    ''' </summary>
    Private Sub QuickEditLabel(ByVal sender As Object, ByVal e As EventArgs)
        Dim lLabel As Object = sender
        ' Kept as Object so members are resolved at run time; the cases not guarded by lIsEpisode
        ' call members that must exist on both profile and episode objects.
        Dim lCCVProfile As Object = mLastSelectedProfileOrEpisode
        Dim lIsEpisode As Boolean = False
        If TypeOf lCCVProfile Is clsCCVEpisode Then
            lIsEpisode = True
        End If
        Dim lNewText As String = ""
        Select Case lLabel.Tag
            Case "Title"
                lNewText = lCCVProfile.Title
                lNewText = mTools.InputText(GetString("Enter new title:"), GetString("Title"), lNewText, Me)
                If lNewText IsNot Nothing Then
                    lCCVProfile.Title = lNewText
                    ' Only profiles have MD5 cleared and LastEdited set to Now; episodes are saved
                    ' with just the edited value changed.
                    If Not lIsEpisode Then
                        lCCVProfile.MD5 = ""
                        lCCVProfile.LastEdited = Now
                    End If
                    lCCVProfile.Save()
                    UpdateCollectionListItems()
                    LoadProfileEpisode(lCCVProfile)
                End If
            Case "Original Title"
                lNewText = lCCVProfile.OriginalTitle
                lNewText = mTools.InputText(GetString("Enter new original title:"), GetString("Original Title"), lNewText, Me)
                If lNewText IsNot Nothing Then
                    lCCVProfile.OriginalTitle = lNewText
                    If Not lIsEpisode Then
                        lCCVProfile.MD5 = ""
                        lCCVProfile.LastEdited = Now
                    End If
                    lCCVProfile.Save()
                    UpdateCollectionListItems()
                    LoadProfileEpisode(lCCVProfile)
                End If
            Case "Custom Title"
                ' Custom title, case type, collection type, collection number, media type and
                ' locality are profile-only; for an episode these cases return before any prompt.
                If lIsEpisode Then Return
                lNewText = lCCVProfile.CustomTitle
                lNewText = mTools.InputText(GetString("Enter new custom title:"), GetString("Custom Title"), lNewText, Me)
                If lNewText IsNot Nothing Then
                    lCCVProfile.CustomTitle = lNewText
                    lCCVProfile.MD5 = ""
                    lCCVProfile.LastEdited = Now
                    lCCVProfile.Save()
                    UpdateCollectionListItems()
                    LoadProfile(lCCVProfile)
                End If
            Case "Case Type"
                If lIsEpisode Then Return
                ' The prompt starts from the translated case type, with ", Slip Cover" appended
                ' when SlipCover is set, for example "Keep Case, Slip Cover".
                lNewText = GetString(lCCVProfile.CaseType)
                If lCCVProfile.SlipCover Then
                    lNewText += (", " & GetString("Slip Cover"))
                End If
                Dim lList As New List(Of String)
                ' Offers every distinct non-empty case type already used by any profile, sorted,
                ' each translated for display; GetRevString below maps the chosen text back before
                ' it is stored.
                Dim lDataTable As DataTable = mDB.OpenRecordSet("SELECT DISTINCT CaseType FROM Profiles WHERE CaseType <> '' ORDER BY 1")
                For Each lDataRow As DataRow In lDataTable.Rows
                    lList.Add(GetString(lDataRow("CaseType").ToString))
                Next
                ' DropDown style lets the user type a value that is not in the list, so a new case
                ' type can be entered.
                lNewText = mTools.InputCombo(GetString("Enter new case type:"), ComboBoxStyle.DropDown, lList, GetString("Case Type"), Me, lNewText)
                If lNewText IsNot Nothing Then
                    lCCVProfile.CaseType = GetRevString(lNewText)
                    lCCVProfile.MD5 = ""
                    lCCVProfile.LastEdited = Now
                    lCCVProfile.Save()
                    LoadProfile(lCCVProfile)
                End If
            Case "Collection Type"
                If lIsEpisode Then Return
                ' The original value is kept so that choosing the same type saves nothing and
                ' leaves the lists untouched.
                Dim lOrgCollectionType As String = lCCVProfile.CollectionType
                Dim lList As New List(Of String)
                For Each lCollectionType As String In mDB.GetCollectionTypes
                    lList.Add(GetString(lCollectionType))
                Next
                lNewText = mTools.InputCombo(GetString("Enter new collection type:"), ComboBoxStyle.DropDown, lList, GetString("Collection Type"), Me, lOrgCollectionType)
                If lNewText IsNot Nothing Then
                    lNewText = GetRevString(lNewText)
                    If lOrgCollectionType <> lNewText Then
                        ' Collection types are reloaded, and a tab is created for a type that has
                        ' none yet, so the profile has a destination tab before it is moved.
                        mDB.ReloadCollectionTypes()
                        If Not tabColList.TabPages.ContainsKey(lNewText) Then
                            LoadColTab(lNewText)
                        End If
                        lCCVProfile.CollectionType = lNewText
                        lCCVProfile.MD5 = ""
                        lCCVProfile.LastEdited = Now
                        lCCVProfile.Save()
                        ' The profile is taken out of its current lists before being grouped under
                        ' the new type, so it does not appear under both types. It is then shown
                        ' and the counts are refreshed.
                        RemoveProfileFromLists(lCCVProfile)
                        InitProfileAndGroup(lCCVProfile)
                        DisplayColItemByObject(lCCVProfile)
                        UpdateCollectionCount()
                    End If
                End If
            Case "Collection Number"
                If lIsEpisode Then Return
                lNewText = lCCVProfile.CollectionNumber
                lNewText = mTools.InputText(GetString("Enter new collection number:"), GetString("Collection Number"), lNewText, Me)
                If lNewText IsNot Nothing Then
                    lCCVProfile.CollectionNumber = lNewText
                    lCCVProfile.MD5 = ""
                    lCCVProfile.LastEdited = Now
                    lCCVProfile.Save()
                    UpdateCollectionListItems()
                    LoadProfileEpisode(lCCVProfile)
                End If
            Case "Rating"
                lNewText = lCCVProfile.Rating.Rating
                ' The combo offers the rating object's own list plus "NR" and "Adult"; a typed
                ' value outside the list is also accepted.
                Dim lList As List(Of String) = lCCVProfile.Rating.GetRatings
                lList.Add("NR")
                lList.Add("Adult")
                lNewText = mTools.InputCombo(GetString("Enter new rating:"), ComboBoxStyle.DropDown, lList, GetString("Rating"), Me, lNewText)
                If lNewText IsNot Nothing Then
                    lCCVProfile.Rating.Rating = lNewText
                    If Not lIsEpisode Then
                        lCCVProfile.MD5 = ""
                        lCCVProfile.LastEdited = Now
                    End If
                    lCCVProfile.Save()
                    LoadProfileEpisode(lCCVProfile)
                End If
            Case "Media Type"
                If lIsEpisode Then Return
                lNewText = lCCVProfile.MediaType
                Dim lList As New List(Of String)
                For Each lMediaType As String In mDB.GetMediaTypes
                    lList.Add(GetString(lMediaType))
                Next
                lNewText = mTools.InputCombo(GetString("Enter new media type:"), ComboBoxStyle.DropDown, lList, GetString("Media Type"), Me, lNewText)
                If lNewText IsNot Nothing Then
                    lNewText = GetRevString(lNewText)
                    lCCVProfile.MediaType = lNewText
                    lCCVProfile.MD5 = ""
                    lCCVProfile.LastEdited = Now
                    lCCVProfile.Save()
                    LoadProfile(lCCVProfile)
                    ' Media types are reloaded after the save so a newly typed type appears in the
                    ' list next time.
                    mDB.ReloadMediaTypes()
                End If
            Case "Locality"
                If lIsEpisode Then Return
                lNewText = lCCVProfile.Locality
                Dim lList As New List(Of String)
                For Each lLocality As String In mDB.GetLocalities
                    lList.Add(GetString(lLocality))
                Next
                lNewText = mTools.InputCombo(GetString("Enter new locality:"), ComboBoxStyle.DropDown, lList, GetString("Locality"), Me, lNewText)
                If lNewText IsNot Nothing Then
                    lNewText = GetRevString(lNewText)
                    lCCVProfile.Locality = lNewText
                    ' Locality is written to both the profile and its Rating so the two stay in
                    ' step.
                    lCCVProfile.Rating.Locality = lNewText
                    lCCVProfile.MD5 = ""
                    lCCVProfile.LastEdited = Now
                    lCCVProfile.Save()
                    LoadProfile(lCCVProfile)
                End If
            Case "Rating Details"
                lNewText = lCCVProfile.Rating.RatingDetails
                lNewText = mTools.InputText(GetString("Enter new rating details:"), GetString("Rating Details"), lNewText, Me)
                If lNewText IsNot Nothing Then
                    lCCVProfile.Rating.RatingDetails = lNewText
                    If Not lIsEpisode Then
                        lCCVProfile.MD5 = ""
                        lCCVProfile.LastEdited = Now
                    End If
                    lCCVProfile.Save()
                    LoadProfile(lCCVProfile)
                End If
            Case "Running Time"
                lNewText = lCCVProfile.RunningTime
                lNewText = mTools.InputText(GetString("Enter new running time:"), GetString("Running Time"), lNewText, Me)
                If lNewText IsNot Nothing Then
                    ' An empty entry means 0. A non-numeric entry such as "1h35" is silently
                    ' ignored with nothing saved. "95" is stored as 95, and "95.6" passes
                    ' IsNumeric and is rounded by CInt to 96.
                    If lNewText = "" Then lNewText = "0"
                    If IsNumeric(lNewText) Then
                        lCCVProfile.RunningTime = CInt(lNewText)
                        If Not lIsEpisode Then
                            lCCVProfile.MD5 = ""
                            lCCVProfile.LastEdited = Now
                        End If
                        lCCVProfile.Save()
                        LoadProfileEpisode(lCCVProfile)
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the skin panel for the given profile or episode. Passing Nothing only clears the
    ''' panel.
    ''' </summary>
    Private Sub ShowSkins(ByVal CCVProfileEpisode As Object)
        ' Nothing happens while the skins tab is detached from its parent or while mUpdateSkins is
        ' off.
        If tabSkins.Parent Is Nothing Then Return
        If Not mUpdateSkins Then Return
        ' Controls.Clear does not dispose controls, so each old browser is unhooked and disposed
        ' first. The loop walks backward because disposing a control removes it from the parent's
        ' collection, which would shift the later indices.
        For lIndex As Integer = layoutSkins.Controls.Count - 1 To 0 Step -1
            Dim lOldBrowser As WebBrowser = TryCast(layoutSkins.Controls(lIndex), WebBrowser)
            If lOldBrowser IsNot Nothing Then
                RemoveHandler lOldBrowser.Navigating, AddressOf webSkin_Navigating
                lOldBrowser.Dispose()
            End If
        Next
        layoutSkins.Controls.Clear()
        If CCVProfileEpisode Is Nothing Then Return
        layoutSkins.GrowStyle = TableLayoutPanelGrowStyle.FixedSize
        ' Grid by count: 1 skin uses 1x1, 2 skins use two rows in one column, and 3 or more use
        ' 2x2 with AddRows, so 5 skins get a third row. With 0 checked, the loop adds nothing.
        Dim lCount As Integer = listSkins.CheckedItems.Count
        If lCount = 1 Then
            layoutSkins.RowCount = 1
            layoutSkins.ColumnCount = 1
        ElseIf lCount = 2 Then
            layoutSkins.ColumnCount = 1
            layoutSkins.RowCount = 2
        ElseIf lCount > 2 Then
            layoutSkins.RowCount = 2
            layoutSkins.ColumnCount = 2
            layoutSkins.GrowStyle = TableLayoutPanelGrowStyle.AddRows
        End If
        For Each lItem As ListViewItem In listSkins.CheckedItems
            Dim lWebBrowser As New WebBrowser
            lWebBrowser.Parent = layoutSkins
            lWebBrowser.Dock = DockStyle.Fill
            AddHandler lWebBrowser.Navigating, AddressOf webSkin_Navigating
            Dim lSkinHander As New clsSkinHandler
            ' Each skin gets its own handler instance; the two trailing arguments are passed as
            ' empty strings.
            lSkinHander.DisplaySkin(lWebBrowser, lItem.Text, CCVProfileEpisode, "", "")
        Next
    End Sub

    ''' <summary>
    ''' Tab order is fixed: "All", then the collection types in the order mDB returns them, then TV
    ''' series last.
    ''' </summary>
    Private Sub LoadColTabs()
        GetHeaderTitle()
        tabColList.TabPages.Clear()
        LoadColTab("All")
        For Each lCollectionType As String In mDB.GetCollectionTypes
            ' Skips a type whose key already has a tab, such as a type named "All" or a duplicate
            ' entry.
            If Not tabColList.TabPages.ContainsKey(lCollectionType) Then
                LoadColTab(lCollectionType)
            End If
        Next
        ' The TV tab is added explicitly with the key "TV_Shows" and a translated caption before
        ' LoadColTab is called for that key, while collection-type tabs are handled by LoadColTab
        ' alone.
        tabColList.TabPages.Add("TV_Shows", GetString("TV Series"))
        LoadColTab("TV_Shows")
    End Sub

End Class
