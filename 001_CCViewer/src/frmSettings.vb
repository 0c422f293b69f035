' A settings dialog that copies the current preferences into its controls when it loads and writes
' them back only when OK is pressed, so closing with Cancel leaves every flag and stored setting
' as it was. On OK each value goes into its module-level variable and is saved through
' mDB.WriteDbInfo. Booleans are saved as CStr(CInt(flag)), which gives "-1" for True and "0" for
' False. A few settings are first compared with the stored database value, and a change sets
' ReloadNeeded so the caller can tell after the dialog closes that it must reload its data.
Imports System.Drawing.Text

Public Class frmSettings

    ''' <summary>
    ''' Starts False and is set True only in btOK_Click, never reset, so one instance keeps
    ''' reporting a reload once any tracked setting has changed.
    ''' </summary>
    Private mReloadNeeded As Boolean = False
    Public ReadOnly Property ReloadNeeded As Boolean
        Get
            Return mReloadNeeded
        End Get
    End Property

    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        mDB.TranslateForm(Me, False)

        Dim mTable As DataTable
        Dim objItem As ListViewItem
        Dim obj As System.Drawing.FontFamily
        Dim objFonts As System.Drawing.Text.InstalledFontCollection
        Dim objRow As DataRow

        With listIncludeInOwned
            ' Every distinct collection type except 'Owned' and the empty one is listed in sorted
            ' order. An item is checked when the current include-in-owned list contains its
            ' GetString form, while the item text keeps the raw ColType value.
            mTable = mDB.OpenRecordSet("SELECT DISTINCT ColType FROM Profiles WHERE ColType <> 'Owned' AND ColType <> '' ORDER BY 1")
            For Each objRow In mTable.Rows
                objItem = .Items.Add(objRow("ColType").ToString)
                If mDB.GetIncludeInOwnedList.Contains(GetString(objRow("ColType").ToString)) Then objItem.Checked = True
            Next
        End With
        ' The default True here matches the default used in btOK_Click, so a setting that was
        ' never stored is not treated as a change.
        chkUseProfilerCollectionTypes.Checked = LoadReadBoolDatabaseSetting("UseProfilerColTypes", True)
        textCoverPath.Text = mDB.CoverPath
        textHeadshotPath.Text = mDB.HeadshotFolderPath
        textGalleryPath.Text = mDB.GalleryPath

        chkShowMediaTypeIcon.Checked = bShowMediaTypeIcon
        chkAutoExpandBoxsets.Checked = bAutoExpandBoxsets
        chkIncludeAdditionalInfosInProfilerExport.Checked = bIncludeAdditionalInfosInProfilerExport
        chkIncludeAwardsInProfilerExport.Checked = bIncludeAwardsInProfilerExport
        checkIncludeEpisodesInProfilerExport.Checked = bIncludeEpisodesInProfilerExport
        chkIncludeCoversInExport.Checked = bIncludeCoversInExport
        chkUseLastNameFirst.Checked = bLastNameFirst
        chkLoanDueOnStartup.Checked = LoadReadBoolDatabaseSetting("ShowLoanDueOnStartUp", False)
        chkIncludeMovieData.Checked = bIncludeMovieData
        chkIncludeTVData.Checked = bIncludeTVData
        chkOnlyIncludeAssignedEpisodes.Checked = bIncludeAssignedEpisodes
        ' The assigned-episodes option only makes sense with TV data, so it starts disabled when
        ' TV data is off, and chkIncludeTVData_CheckedChanged keeps it in step afterwards.
        chkOnlyIncludeAssignedEpisodes.Enabled = chkIncludeTVData.Checked
        chkIncludeBYinAwardsSearch.Checked = bIncludeBYinAwardsSearch
        chkShowCollectionCount.Checked = bShowCollectionCount
        ' A NumericUpDown throws ArgumentOutOfRangeException if the assigned value lies outside
        ' its Minimum and Maximum, so the stored loan period and font size must fit the control
        ' ranges.
        numLoanPeriod.Value = intLoanPeriod
        objFonts = New System.Drawing.Text.InstalledFontCollection
        For Each obj In objFonts.Families
            comboFont.Items.Add(obj.Name)
        Next
        ' The text is set after the family names are added, so a stored font that is not installed
        ' still shows as typed text rather than being dropped.
        comboFont.Text = strFontName
        numFontSize.Value = decFontSize

        'don't translate, as value is stored in DB in English and translated during loading
        comboDisplayCurrency.Items.Add(GetString("<unconverted>"))
        ' Index 0 is the "<unconverted>" entry. The stored currency is selected only when the list
        ' contains it, otherwise the first entry is shown.
        comboDisplayCurrency.Items.AddRange(mDB.ExchangeCurrencies.ToArray)
        If comboDisplayCurrency.Items.Contains(strDisplayCurrency) Then
            comboDisplayCurrency.Text = strDisplayCurrency
        Else
            comboDisplayCurrency.SelectedIndex = 0
        End If


    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.Close()

    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click

        Dim objItem As ListViewItem
        Dim strTemp As String
        Dim mList As New List(Of String)

        ' Checked item texts go through GetRevString and are joined with "|" for comparison with
        ' the stored IncludeInOwned string. For example, checked items A and B give "A|B". If the
        ' stored text differs, even only in order, the list is updated and a reload is flagged.
        For Each objItem In listIncludeInOwned.Items
            If objItem.Checked Then mList.Add(GetRevString(objItem.Text))
        Next
        strTemp = Strings.Join(mList.ToArray, "|")
        If strTemp <> mDB.ReadDbInfo("IncludeInOwned", "") Then
            mDB.UpdateIncludeInOwnedList(mList)
            mReloadNeeded = True
        End If

        mDB.CoverPath = textCoverPath.Text
        mDB.HeadshotFolderPath = textHeadshotPath.Text
        mDB.GalleryPath = textGalleryPath.Text

        ' This flag and the ones below are saved on every OK, whether or not they changed, and
        ' they do not affect ReloadNeeded.
        bShowMediaTypeIcon = chkShowMediaTypeIcon.Checked
        mDB.WriteDbInfo("ShowMediaIcon", CStr(CInt(chkShowMediaTypeIcon.Checked)), "")

        ' The check is compared with the value stored in the database, not with the global flag,
        ' so the write and the reload happen only on a real change.
        If chkAutoExpandBoxsets.Checked <> LoadReadBoolDatabaseSetting("AutoExpandBoxsets", False) Then
            bAutoExpandBoxsets = chkAutoExpandBoxsets.Checked
            mDB.WriteDbInfo("AutoExpandBoxsets", CStr(CInt(bAutoExpandBoxsets)), "")
            mReloadNeeded = True
        End If

        ' The global setting is not kept in a module variable. The collection types are reloaded
        ' right after the new value is written.
        If chkUseProfilerCollectionTypes.Checked <> LoadReadBoolDatabaseSetting("UseProfilerColTypes", True) Then
            mDB.WriteDbInfo("UseProfilerColTypes", CStr(CInt(chkUseProfilerCollectionTypes.Checked)), "")
            mReloadNeeded = True
            mDB.ReloadCollectionTypes()
        End If

        bIncludeAdditionalInfosInProfilerExport = chkIncludeAdditionalInfosInProfilerExport.Checked
        mDB.WriteDbInfo("AdditionalInfosInProfilerExport", CStr(CInt(bIncludeAdditionalInfosInProfilerExport)), "")
        bIncludeAwardsInProfilerExport = chkIncludeAwardsInProfilerExport.Checked
        mDB.WriteDbInfo("AwardsInProfilerExport", CStr(CInt(bIncludeAwardsInProfilerExport)), "")
        bIncludeEpisodesInProfilerExport = checkIncludeEpisodesInProfilerExport.Checked
        mDB.WriteDbInfo("EpisodesInProfilerExport", CStr(CInt(bIncludeEpisodesInProfilerExport)), "")

        bIncludeCoversInExport = chkIncludeCoversInExport.Checked
        mDB.WriteDbInfo("CoversInExport", CStr(CInt(bIncludeCoversInExport)), "")
        bLastNameFirst = chkUseLastNameFirst.Checked
        mDB.WriteDbInfo("ReverseCreditName", CStr(CInt(bLastNameFirst)), "")
        bIncludeMovieData = chkIncludeMovieData.Checked
        mDB.WriteDbInfo("IncludeMovies", CStr(CInt(bIncludeMovieData)), "")
        bIncludeTVData = chkIncludeTVData.Checked
        mDB.WriteDbInfo("IncludeTV", CStr(CInt(bIncludeTVData)), "")
        bIncludeAssignedEpisodes = chkOnlyIncludeAssignedEpisodes.Checked
        mDB.WriteDbInfo("IncludeAssignedEpisodesOnly", CStr(CInt(bIncludeAssignedEpisodes)), "")
        bIncludeBYinAwardsSearch = chkIncludeBYinAwardsSearch.Checked
        mDB.WriteDbInfo("IncludeBYinAwardsSearch", CStr(CInt(bIncludeBYinAwardsSearch)), "")
        If chkShowCollectionCount.Checked <> LoadReadBoolDatabaseSetting("ShowCollectionCount", True) Then
            bShowCollectionCount = chkShowCollectionCount.Checked
            mDB.WriteDbInfo("ShowCollectionCount", CStr(CInt(bShowCollectionCount)), "")
            mReloadNeeded = True
        End If
        ' The loan-due-on-startup option has no global variable and is only persisted.
        mDB.WriteDbInfo("ShowLoanDueOnStartUp", CStr(CInt(chkLoanDueOnStartup.Checked)), "")
        intLoanPeriod = CInt(numLoanPeriod.Value)
        mDB.WriteDbInfo("LoanDue", intLoanPeriod.ToString, "")
        strFontName = comboFont.Text
        mDB.WriteDbInfo("FontName", strFontName, "")
        decFontSize = numFontSize.Value
        ' The decimal separator held in DecSeperator is replaced with "." before saving. With ","
        ' as separator, a size shown as "8,25" is stored as "8.25".
        mDB.WriteDbInfo("FontSize", decFontSize.ToString.Replace(DecSeperator, "."), "")
        ' Choosing the "<unconverted>" entry at index 0 saves an empty currency, both in the
        ' global variable and in the database.
        If comboDisplayCurrency.SelectedIndex = 0 Then
            strDisplayCurrency = ""
            mDB.WriteDbInfo("DisplayCurrency", "", "")
        Else
            strDisplayCurrency = comboDisplayCurrency.Text
            mDB.WriteDbInfo("DisplayCurrency", strDisplayCurrency, "")
        End If

        Me.Close()

    End Sub

    Private Sub btBrowseCoverPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBrowseCoverPath.Click

        ' The dialog opens at the path currently in the text box. Only OK replaces that text, and
        ' the path reaches mDB only when the form's OK button is pressed.
        Dim objBrowse As New System.Windows.Forms.FolderBrowserDialog
        Dim mPath As String

        objBrowse.SelectedPath = textCoverPath.Text
        objBrowse.Description = GetString("Select new cover path:")
        If objBrowse.ShowDialog = Windows.Forms.DialogResult.OK Then
            mPath = objBrowse.SelectedPath
            textCoverPath.Text = mPath
        End If

    End Sub

    Private Sub btBrowseHeadshotPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBrowseHeadshotPath.Click

        Dim objBrowse As New System.Windows.Forms.FolderBrowserDialog
        Dim mPath As String

        objBrowse.SelectedPath = textHeadshotPath.Text
        objBrowse.Description = GetString("Select new headshot path:")
        If objBrowse.ShowDialog = Windows.Forms.DialogResult.OK Then
            mPath = objBrowse.SelectedPath
            textHeadshotPath.Text = mPath
        End If

    End Sub

    Private Sub chkIncludeTVData_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkIncludeTVData.CheckedChanged
        ' sender is typed Object, so .Checked is resolved late-bound at run time, which requires
        ' Option Strict Off for this file.
        chkOnlyIncludeAssignedEpisodes.Enabled = sender.Checked
    End Sub

    Private Sub btResetFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btResetFont.Click
        ' Resets only the controls; the font is saved, like everything else, only when OK is
        ' pressed.
        comboFont.Text = "Arial"
        numFontSize.Value = 8.25D
    End Sub

    Private Sub btBrowseGalleryPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBrowseGalleryPath.Click

        Dim objBrowse As New System.Windows.Forms.FolderBrowserDialog
        Dim mPath As String

        ' Works like the cover and headshot browse buttons: it edits only the gallery text box,
        ' and Cancel in the dialog keeps the old text.
        objBrowse.SelectedPath = textGalleryPath.Text
        objBrowse.Description = GetString("Select new gallery path:")
        If objBrowse.ShowDialog = Windows.Forms.DialogResult.OK Then
            mPath = objBrowse.SelectedPath
            textGalleryPath.Text = mPath
        End If

    End Sub
End Class
