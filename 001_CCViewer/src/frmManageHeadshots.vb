''' <summary>
''' Lets the user maintain a folder of JPEG headshots and import new ones from a second folder,
''' switching between a manage mode and an import mode with the option buttons. UpdateFileList fills
''' the list from whichever folder is active, and each selection drives ShowHeadshot for the left
''' picture box; in import mode the right box shows the matching existing headshot. Files are
''' grouped per person by mRegExpFileName: a base name, an optional "(digits)" part, and an optional
''' "_n" suffix that numbers alternates, with the bare name as the primary image.
''' GetPersonDictionary builds those groups for duplicate removal and FillGaps, which renumbers
''' alternates after deletions. m_iAlternateIndex records which alternate the right box shows, and
''' the right-box click, copy and make-primary handlers depend on it.
''' </summary>
Public Class frmManageHeadshots

    ''' <summary>
    ''' Holds one person's group: PersonName is regex group 1 of the first file seen, in its
    ''' original case, and PicNames lists that person's files in ascending alternate number.
    ''' </summary>
    Private Class PersonHeadshots
        Private mPersonName As String = ""
        Private mPicNames As New List(Of String)

        Public Property PersonName() As String
            Get
                PersonName = mPersonName
            End Get
            Set(ByVal Value As String)
                mPersonName = Value
            End Set
        End Property

        Public Property PicNames() As List(Of String)
            Get
                PicNames = mPicNames
            End Get
            Set(ByVal Value As List(Of String))
                mPicNames = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Groups for "Abc(12)_3": 1 = "Abc(12)" (the person key), 2 = "Abc", 3 = "(12)", 4 = "12", 5 =
    ''' "_3", 6 = "3". The lazy .+? stops at the first point where the optional parts can reach the
    ''' end, so a name without those parts falls wholly into groups 1 and 2.
    ''' </summary>
    Private mRegExpFileName As New System.Text.RegularExpressions.Regex("((.+?)(\((\d+)\))?)(_(\d+))?$")
    Private mImportFolder As String = ""
    ''' <summary>
    ''' Alternate number of the image shown in the right box; 0 means the primary (name without
    ''' "_n").
    ''' </summary>
    Private m_iAlternateIndex As Integer = 0

    Private Sub frmManageHeadshots_FormClosing(ByVal sender As Object, _
               ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' To solve minimize - maximize issues.
        If (Me.WindowState <> FormWindowState.Normal) Then Exit Sub

        My.Settings.HeadshotWindowSize = Me.Size
        My.Settings.HeadshotWindowLocation = Me.Location
        My.Settings.Save()

    End Sub

    Private Sub frmManageHeadshots_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mDB.TranslateForm(Me, False)
        ' Picking "A" raises comboFilterList_SelectedIndexChanged, which gives the list its first
        ' fill.
        comboFilterList.SelectedItem = "A"

        mImportFolder = My.Settings.HeadshotImportFolder
        ' A zero size or location means no value has been saved yet, so the designer defaults
        ' stay.
        If My.Settings.HeadshotWindowSize <> New Size(0, 0) Then Me.Size = My.Settings.HeadshotWindowSize
        If My.Settings.HeadshotWindowLocation <> New Point(0, 0) Then Me.Location = My.Settings.HeadshotWindowLocation

    End Sub

    ''' <summary>
    ''' Rebuilds the list from the active folder, showing names without ".jpg", then selects the
    ''' first entry so the pictures refresh through SelectedIndexChanged.
    ''' </summary>
    Private Sub UpdateFileList()

        Dim strPath As String = mDB.HeadshotFolderPath
        If (opImportHeadshots.Checked = True) Then strPath = mImportFolder
        Dim strFilter As String = "*.jpg"
        ' The combo entry is a filename prefix: "A" gives "A*.jpg", while "*" keeps "*.jpg" and
        ' lists every image.
        If (comboFilterList.SelectedItem <> "*") Then strFilter = comboFilterList.SelectedItem & strFilter

        listFiles.BeginUpdate()
        listFiles.Items.Clear()
        For Each strFileName As String In System.IO.Directory.GetFiles(strPath, strFilter)
            listFiles.Items.Add(IO.Path.GetFileNameWithoutExtension(strFileName))
        Next
        listFiles.EndUpdate()

        lblImageCount.Text = GetString("{0} Image(s)", listFiles.Items.Count)

        If (listFiles.Items.Count > 0) Then listFiles.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Loads FilePath into picBox and writes its dimensions and size to the label that belongs to
    ''' that box; an empty path clears the label. Only the identity of picBox is used.
    ''' </summary>
    Private Sub ShowHeadshot(ByVal FilePath As String, ByRef picBox As PictureBox)

        picBox.ImageLocation = FilePath
        Dim lblImageDim As Label
        If picBox Is picHeadshotLeft Then
            lblImageDim = lblImageDimLeft
        Else
            lblImageDim = lblImageDimRight
        End If

        If (FilePath = "") Then
            lblImageDim.Text = ""
        Else
            Try
                picBox.Load()
            Catch ex As Exception
                MsgBox(GetString("Error loading image file ""{0}""!", picBox.ImageLocation) & vbCrLf & vbCrLf & ex.Message)
                Exit Sub
            End Try
            ' Size is divided by 1000, so 25600 bytes shows as "25.60 kBytes".
            lblImageDim.Text = String.Format("{0} x {1} / {2:0.00} kBytes", picBox.Image.Size.Width, picBox.Image.Height, New System.IO.FileInfo(FilePath).Length / 1000)
        End If

    End Sub

    ''' <summary>
    ''' In manage mode only the left box is used. In import mode the left box shows the import file
    ''' and the right box the existing primary headshot with the same group 1 name, which is the
    ''' only case that enables Replace.
    ''' </summary>
    Private Sub listFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listFiles.SelectedIndexChanged

        If IsNothing(listFiles.SelectedItem) Then
            ShowHeadshot("", picHeadshotLeft)
        ElseIf (opManageHeadshots.Checked = True) Then
            ShowHeadshot(IO.Path.Combine(mDB.HeadshotFolderPath, listFiles.SelectedItem & ".jpg"), picHeadshotLeft)
        Else
            ShowHeadshot(IO.Path.Combine(mImportFolder, listFiles.SelectedItem & ".jpg"), picHeadshotLeft)
            ' Each new selection starts the right box at the primary image, which the alternate
            ' cycling and make-primary code depend on.
            m_iAlternateIndex = 0
            Dim objMatch As System.Text.RegularExpressions.Match = mRegExpFileName.Match(listFiles.SelectedItem)
            If (System.IO.File.Exists(System.IO.Path.Combine(mDB.HeadshotFolderPath, objMatch.Groups(1).Value & ".jpg"))) Then
                ShowHeadshot(System.IO.Path.Combine(mDB.HeadshotFolderPath, objMatch.Groups(1).Value & ".jpg"), picHeadshotRight)
                btReplaceImage.Enabled = True
            Else
                ShowHeadshot("", picHeadshotRight)
                btReplaceImage.Enabled = False
            End If
        End If

    End Sub

    Private Sub comboFilterList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboFilterList.SelectedIndexChanged

        UpdateFileList()

    End Sub

    ''' <summary>
    ''' Delete removes the selected file from disk after confirmation. In manage mode the remaining
    ''' alternates are then renumbered and the list reloaded; in import mode only the list entry and
    ''' the count change.
    ''' </summary>
    Private Sub listFiles_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles listFiles.KeyDown

        If IsNothing(listFiles.SelectedItem) Then Exit Sub

        If (e.KeyCode = Keys.Delete) Then
            If (MsgBox(GetString("Delete headshot '{0}'?", listFiles.SelectedItem & ".jpg"), MsgBoxStyle.YesNo, GetString("Delete Headshot")) = MsgBoxResult.Yes) Then
                If (opManageHeadshots.Checked = True) Then
                    System.IO.File.Delete(IO.Path.Combine(mDB.HeadshotFolderPath, listFiles.SelectedItem & ".jpg"))
                    ' The entry must leave the list before FillGaps, because FillGaps reads the
                    ' list and would otherwise try to rename the deleted file.
                    listFiles.Items.Remove(listFiles.SelectedItem)
                    FillGaps()
                    UpdateFileList()
                Else
                    System.IO.File.Delete(IO.Path.Combine(mImportFolder, listFiles.SelectedItem & ".jpg"))
                    listFiles.Items.Remove(listFiles.SelectedItem)
                    btReplaceImage.Enabled = False
                    lblImageCount.Text = GetString("{0} Image(s)", listFiles.Items.Count)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Within each person group, two files with the same byte length count as duplicates. For each
    ''' kept file i, later files are scanned from the end backwards and equal-length ones are
    ''' deleted, so the lower-numbered copy (the primary first) survives.
    ''' </summary>
    Private Sub RemoveDuplicatesInHeadshotsFolder()

        Dim lstFileNames As New List(Of String)
        For Each strFileName As String In listFiles.Items
            lstFileNames.Add(strFileName & ".jpg")
        Next
        Dim objDictionary As Dictionary(Of String, PersonHeadshots) = GetPersonDictionary(lstFileNames)

        Dim j As Integer
        Dim intCounterDeleted As Integer = 0
        For Each objPersonHeadshot As KeyValuePair(Of String, PersonHeadshots) In objDictionary
            Dim i As Integer = 0
            ' The bound is re-read on every pass because deletions shrink PicNames.
            Do While (i < objPersonHeadshot.Value.PicNames.Count - 1)
                Dim objFileInfo As New System.IO.FileInfo(IO.Path.Combine(mDB.HeadshotFolderPath, objPersonHeadshot.Value.PicNames(i)))
                Dim intLength1 As Integer = objFileInfo.Length
                ' Going backwards means RemoveAt(j) only shifts entries that have already been
                ' checked.
                For j = objPersonHeadshot.Value.PicNames.Count - 1 To i + 1 Step -1
                    Dim objFileInfo2 As New System.IO.FileInfo(IO.Path.Combine(mDB.HeadshotFolderPath, objPersonHeadshot.Value.PicNames(j)))
                    Dim intLength2 As Integer = objFileInfo2.Length
                    If (intLength1 = intLength2) Then
                        System.IO.File.Delete(IO.Path.Combine(mDB.HeadshotFolderPath, objPersonHeadshot.Value.PicNames(j)))
                        listFiles.Items.Remove(IO.Path.GetFileNameWithoutExtension(objPersonHeadshot.Value.PicNames(j)))
                        objPersonHeadshot.Value.PicNames.RemoveAt(j)
                        intCounterDeleted += 1
                    End If
                Next
                i += 1
            Loop
        Next
        MsgBox(GetString("Deleted {0} duplicate images", intCounterDeleted), MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Deletes each listed import file whose byte length equals that of any existing headshot with
    ''' the same case-insensitive group 1 key. The list is not touched here; the caller reloads it
    ''' afterwards.
    ''' </summary>
    Private Sub RemoveDuplicatesFromImportFolder()

        Dim strFileName As String
        Dim objMatchImport As System.Text.RegularExpressions.Match
        ' Directory.GetFiles returns full paths, so the FileInfo calls below can use the
        ' dictionary entries directly.
        Dim objDictionary As Dictionary(Of String, PersonHeadshots) = GetPersonDictionary(System.IO.Directory.GetFiles(mDB.HeadshotFolderPath, "*.jpg").ToList)
        Dim intCounterDeleted As Integer = 0
        Dim intLengthImport As Integer, intLengthExisting As Integer
        For Each strFileName In listFiles.Items
            objMatchImport = mRegExpFileName.Match(strFileName)
            Dim objFileInfo As New System.IO.FileInfo(IO.Path.Combine(mImportFolder, strFileName & ".jpg"))
            intLengthImport = objFileInfo.Length
            If (objDictionary.ContainsKey(objMatchImport.Groups(1).Value.ToLower)) Then
                Dim objPerson As PersonHeadshots = objDictionary.Item(objMatchImport.Groups(1).Value.ToLower)
                For Each strPic As String In objPerson.PicNames
                    Dim objFileInfoExisting As New System.IO.FileInfo(strPic)
                    intLengthExisting = objFileInfoExisting.Length
                    If (intLengthImport = intLengthExisting) Then
                        System.IO.File.Delete(IO.Path.Combine(mImportFolder, strFileName & ".jpg"))
                        intCounterDeleted += 1
                        Exit For
                    End If
                Next
            End If
        Next
        MsgBox(GetString("Deleted {0} duplicate images", intCounterDeleted), MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Renames each person's files, in ascending alternate order, to Name, Name_1, Name_2 and so
    ''' on. For example, after "Abc_1" is deleted, ["Abc", "Abc_2"] becomes ["Abc", "Abc_1"]. Works
    ''' on the headshot folder using the names currently in listFiles.
    ''' </summary>
    Private Sub FillGaps()

        Dim lstFileNames As New List(Of String)
        For Each strFileName As String In listFiles.Items
            lstFileNames.Add(strFileName & ".jpg")
        Next
        Dim objDictionary As Dictionary(Of String, PersonHeadshots) = GetPersonDictionary(lstFileNames)
        Dim strNewName As String
        For Each objPerson As KeyValuePair(Of String, PersonHeadshots) In objDictionary
            Dim i As Integer = 0
            For Each strPic As String In objPerson.Value.PicNames
                strPic = IO.Path.GetFileNameWithoutExtension(strPic)
                ' PersonName keeps the case of the first file in the group, so renamed files take
                ' that spelling.
                strNewName = objPerson.Value.PersonName
                If (i <> 0) Then strNewName &= "_" & i
                ' The comparison ignores case, so a file that already has the right name is not
                ' moved.
                If (strPic.ToLower <> strNewName.ToLower) Then
                    IO.File.Move(IO.Path.Combine(mDB.HeadshotFolderPath, strPic & ".jpg"), IO.Path.Combine(mDB.HeadshotFolderPath, strNewName & ".jpg"))
                End If
                i += 1
            Next
        Next

    End Sub

    ''' <summary>
    ''' Groups file names by lower-cased regex group 1 and keeps each group's PicNames sorted by
    ''' group 6 (0 when absent). A new name goes before the first entry whose number is greater or
    ''' equal, so input "A_2", "A", "A_1" produces ["A", "A_1", "A_2"]. Only the file name part of
    ''' each entry is matched, so both bare names and full paths work.
    ''' </summary>
    Private Function GetPersonDictionary(ByVal FileNames As List(Of String)) As Dictionary(Of String, PersonHeadshots)

        Dim objDictionary As New Dictionary(Of String, PersonHeadshots)
        Dim objPerson As PersonHeadshots
        Dim objMatch1 As System.Text.RegularExpressions.Match
        For Each strPic As String In FileNames
            objMatch1 = mRegExpFileName.Match(IO.Path.GetFileNameWithoutExtension(strPic))
            Dim lngInsertIndex As Integer
            If Not objDictionary.ContainsKey(objMatch1.Groups(1).Value.ToLower) Then
                objPerson = New PersonHeadshots
                objPerson.PersonName = objMatch1.Groups(1).Value
                objPerson.PicNames.Add(strPic)
                objDictionary.Add(objMatch1.Groups(1).Value.ToLower, objPerson)
            Else
                objPerson = objDictionary.Item(objMatch1.Groups(1).Value.ToLower)
                lngInsertIndex = 0
                Dim lngNewId As Integer = 0
                If Not (objMatch1.Groups(6).Value = "") Then
                    lngNewId = Convert.ToInt32(objMatch1.Groups(6).Value)
                End If
                For Each strOld As String In objPerson.PicNames
                    Dim objMatch2 As System.Text.RegularExpressions.Match = mRegExpFileName.Match(IO.Path.GetFileNameWithoutExtension(strOld))
                    Dim lngOldId As Integer = 0
                    If Not (objMatch2.Groups(6).Value = "") Then
                        lngOldId = Convert.ToInt32(objMatch2.Groups(6).Value)
                    End If
                    If (lngNewId <= lngOldId) Then Exit For
                    lngInsertIndex += 1
                Next
                objPerson.PicNames.Insert(lngInsertIndex, strPic)
            End If
        Next
        GetPersonDictionary = objDictionary

    End Function

    ''' <summary>
    ''' Manage mode deletes duplicates and then closes the gaps in numbering; import mode deletes
    ''' only import files that duplicate existing headshots. Both end with a reload from disk.
    ''' </summary>
    Private Sub btRemoveDuplicates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemoveDuplicates.Click

        Cursor = Cursors.WaitCursor

        If (opManageHeadshots.Checked = True) Then
            RemoveDuplicatesInHeadshotsFolder()
            FillGaps()
        Else
            RemoveDuplicatesFromImportFolder()
        End If
        UpdateFileList()

        Cursor = Cursors.Default

    End Sub

    Private Sub btBrowseImportFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBrowseImportFolder.Click

        If BrowseImportFolder() Then UpdateFileList()

    End Sub

    ''' <summary>
    ''' Returns True only when the user confirms a folder, which is then stored in the settings for
    ''' later sessions.
    ''' </summary>
    Private Function BrowseImportFolder() As Boolean

        Dim objDialog As New FolderBrowserDialog
        objDialog.SelectedPath = mImportFolder
        objDialog.Description = GetString("Select folder of files to be imported")
        If objDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            mImportFolder = objDialog.SelectedPath
            My.Settings.HeadshotImportFolder = mImportFolder
            My.Settings.Save()
            Return True
        End If
        Return False

    End Function

    ''' <summary>
    ''' The comparison frame and the folder button work only in import mode. The left context menu
    ''' (make primary, editor) is offered only in manage mode, where the left box shows a
    ''' headshot-folder file.
    ''' </summary>
    Private Sub SwitchMode(ByVal IsImport As Boolean)

        framePicCompare.Enabled = IsImport
        btBrowseImportFolder.Enabled = IsImport
        If IsImport Then
            picHeadshotLeft.ContextMenuStrip = Nothing
        Else
            picHeadshotLeft.ContextMenuStrip = contextPicHeadshotLeft
        End If
        ShowHeadshot("", picHeadshotRight)

    End Sub

    Private Sub opManageHeadshots_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opManageHeadshots.CheckedChanged

        If (opManageHeadshots.Checked = True) Then
            SwitchMode(False)
            UpdateFileList()
        End If

    End Sub

    Private Sub opImportHeadshots_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opImportHeadshots.CheckedChanged

        ' Unchecking also raises this event, and that case is ignored.
        If (opImportHeadshots.Checked = False) Then Exit Sub

        SwitchMode(True)
        If System.IO.Directory.Exists(mImportFolder) Then
            UpdateFileList()
        Else
            If BrowseImportFolder() Then
                UpdateFileList()
            Else
                ' If the user cancels the folder dialog, the form falls back to manage mode, whose
                ' handler reloads the list.
                opManageHeadshots.Checked = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each left click moves the right box to the next alternate of the same person and goes back
    ''' to the primary when the next "_n" file is missing. For example, at "X.jpg" with index 0 the
    ''' base is "X"; "X_1.jpg" exists, so it is shown with index 1. On the next click "_1.jpg" is
    ''' stripped, and if "X_2.jpg" is missing the index resets and "X.jpg" is shown.
    ''' </summary>
    Private Sub picHeadshotRight_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picHeadshotRight.MouseDown

        If (e.Button <> Windows.Forms.MouseButtons.Left) Then Exit Sub

        If (picHeadshotRight.ImageLocation <> "") Then
            Dim strPicName As String = picHeadshotRight.ImageLocation.Replace(".jpg", "")
            If (m_iAlternateIndex > 0) Then
                strPicName = picHeadshotRight.ImageLocation.Replace("_" & m_iAlternateIndex & ".jpg", "")
            End If
            m_iAlternateIndex += 1
            If (System.IO.File.Exists(strPicName & "_" & m_iAlternateIndex & ".jpg")) Then
                ShowHeadshot(strPicName & "_" & m_iAlternateIndex & ".jpg", picHeadshotRight)
            Else
                m_iAlternateIndex = 0
                ShowHeadshot(strPicName & ".jpg", picHeadshotRight)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Overwrites whichever existing image the right box shows, primary or alternate, with the
    ''' import file on the left, then reloads it so the label shows the new dimensions.
    ''' </summary>
    Private Sub btReplaceImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btReplaceImage.Click

        System.IO.File.Copy(picHeadshotLeft.ImageLocation, picHeadshotRight.ImageLocation, True)
        ShowHeadshot(picHeadshotRight.ImageLocation, picHeadshotRight)

    End Sub

    ''' <summary>
    ''' Copies the import file into the headshot folder under its group 1 name: as the primary when
    ''' the right box is empty, otherwise as the lowest free "_n" alternate (for example "Abc_2" if
    ''' "Abc_1" exists). The right box then shows the copy and m_iAlternateIndex is set to match.
    ''' </summary>
    Private Sub btCopyImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCopyImage.Click

        If (picHeadshotLeft.ImageLocation = "") Then Exit Sub
        Dim objMatch As System.Text.RegularExpressions.Match = mRegExpFileName.Match(IO.Path.GetFileNameWithoutExtension(picHeadshotLeft.ImageLocation))
        If (picHeadshotRight.ImageLocation = "") Then
            System.IO.File.Copy(picHeadshotLeft.ImageLocation, IO.Path.Combine(mDB.HeadshotFolderPath, objMatch.Groups(1).Value & ".jpg"))
            ShowHeadshot(IO.Path.Combine(mDB.HeadshotFolderPath, objMatch.Groups(1).Value & ".jpg"), picHeadshotRight)
            m_iAlternateIndex = 0
        Else
            Dim i As Integer = 1
            Do While (System.IO.File.Exists(IO.Path.Combine(mDB.HeadshotFolderPath, objMatch.Groups(1).Value & "_" & i & ".jpg")))
                i += 1
            Loop
            System.IO.File.Copy(picHeadshotLeft.ImageLocation, IO.Path.Combine(mDB.HeadshotFolderPath, objMatch.Groups(1).Value & "_" & i & ".jpg"))
            ShowHeadshot(IO.Path.Combine(mDB.HeadshotFolderPath, objMatch.Groups(1).Value & "_" & i & ".jpg"), picHeadshotRight)
            m_iAlternateIndex = i
        End If

    End Sub

    ''' <summary>
    ''' Swaps the alternate shown on the right with the primary through a temporary name, because a
    ''' direct Move onto an existing file would fail. The right box then points at the primary path,
    ''' which now holds the former alternate.
    ''' </summary>
    Private Sub cmnuMakePrimary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuMakePrimary.Click

        Dim strFilePathRight1 As String = picHeadshotRight.ImageLocation.Replace("_" & m_iAlternateIndex & ".jpg", ".jpg")
        Dim strFilePathRight2 As String = picHeadshotRight.ImageLocation

        IO.File.Move(strFilePathRight1, strFilePathRight1 & "_temp")
        IO.File.Move(strFilePathRight2, strFilePathRight1)
        IO.File.Move(strFilePathRight1 & "_temp", strFilePathRight2)
        m_iAlternateIndex = 0
        picHeadshotRight.ImageLocation = strFilePathRight1

    End Sub

    Private Sub contextPicHeadshotRight_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                            Handles contextPicHeadshotRight.Opening

        ' With index 0 the right box already shows the primary, and the swap would have no
        ' alternate to exchange.
        If m_iAlternateIndex = 0 Then
            cmnuMakePrimary.Enabled = False
        Else
            cmnuMakePrimary.Enabled = True
        End If

        If picHeadshotRight.ImageLocation = "" Then
            cmnuEditHeadshotRight.Enabled = False
        Else
            cmnuEditHeadshotRight.Enabled = True
        End If
    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Renames each listed file to the name returned by mDB.GetCommonName for groups 2 and 4, after
    ''' stripping invalid filename characters. Any "(digits)" part is kept, but the "_n" suffix is
    ''' not carried over. If the target exists, the lowest free "_n" is used instead, for example
    ''' "Xyz(12)_1". Files whose name already matches, ignoring case, are skipped.
    ''' </summary>
    Private Sub btUseCommonName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUseCommonName.Click

        Dim strPath As String = mDB.HeadshotFolderPath
        If (opImportHeadshots.Checked = True) Then strPath = mImportFolder

        Cursor = Cursors.WaitCursor
        Dim intCounter As Integer = 0
        ' Only files on disk are renamed inside this loop; the list itself changes only in the
        ' UpdateFileList call after it, so the loop can finish safely.
        For Each strImage As String In listFiles.Items
            Dim objMatch As System.Text.RegularExpressions.Match = mRegExpFileName.Match(strImage)
            Dim strCommonName As String = mDB.GetCommonName(objMatch.Groups(2).Value, objMatch.Groups(4).Value)
            strCommonName = ReplaceInvalidFileCharacters(strCommonName, "")
            If Not (strCommonName.ToLower = objMatch.Groups(2).Value.ToLower) Then
                If (objMatch.Groups(3).Value <> "") Then strCommonName &= "(" & objMatch.Groups(4).Value & ")"
                If (Not IO.File.Exists(IO.Path.Combine(strPath, strCommonName & ".jpg"))) Then
                    IO.File.Move(IO.Path.Combine(strPath, strImage & ".jpg"), IO.Path.Combine(strPath, strCommonName & ".jpg"))
                Else
                    Dim i As Integer = 1
                    Do While (System.IO.File.Exists(IO.Path.Combine(strPath, strCommonName & "_" & i & ".jpg")))
                        i += 1
                    Loop
                    IO.File.Move(IO.Path.Combine(strPath, strImage & ".jpg"), IO.Path.Combine(strPath, strCommonName & "_" & i & ".jpg"))
                End If
                intCounter += 1
            End If
        Next
        Cursor = Cursors.Default

        UpdateFileList()
        MsgBox(GetString("Renamed {0} images", intCounter), MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Copies each import file into the headshot folder as the primary of its group 1 name, but
    ''' only where that person has no primary yet. When several import files share a name, the first
    ''' one copied fills the slot and the others are skipped.
    ''' </summary>
    Private Sub btCopyWhereNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCopyWhereNone.Click

        Dim intCounter As Integer = 0
        Cursor = Cursors.WaitCursor
        For Each strImage As String In listFiles.Items
            Dim objMatch As System.Text.RegularExpressions.Match = mRegExpFileName.Match(strImage)
            If Not IO.File.Exists(IO.Path.Combine(mDB.HeadshotFolderPath, objMatch.Groups(1).Value & ".jpg")) Then
                IO.File.Copy(IO.Path.Combine(mImportFolder, strImage & ".jpg"), IO.Path.Combine(mDB.HeadshotFolderPath, objMatch.Groups(1).Value & ".jpg"))
                intCounter += 1
            End If
        Next
        Cursor = Cursors.Default
        MsgBox(GetString("Copied {0} images", intCounter), MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Manage-mode counterpart of cmnuMakePrimary: swaps the left alternate with its primary by way
    ''' of a temporary name. The left box then reloads the same path, which now holds the former
    ''' primary.
    ''' </summary>
    Private Sub cmnuMakePrimaryLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuMakePrimaryLeft.Click

        Dim objMatch As System.Text.RegularExpressions.Match = mRegExpFileName.Match(IO.Path.GetFileNameWithoutExtension(picHeadshotLeft.ImageLocation))
        Dim strFilePathLeft1 As String = IO.Path.Combine(mDB.HeadshotFolderPath, objMatch.Groups(1).Value & ".jpg")
        Dim strFilePathLeft2 As String = picHeadshotLeft.ImageLocation

        IO.File.Move(strFilePathLeft1, strFilePathLeft1 & "_temp")
        IO.File.Move(strFilePathLeft2, strFilePathLeft1)
        IO.File.Move(strFilePathLeft1 & "_temp", strFilePathLeft2)
        ShowHeadshot(strFilePathLeft2, picHeadshotLeft)

    End Sub

    Private Sub contextPicHeadshotLeft_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                    Handles contextPicHeadshotLeft.Opening

        If (picHeadshotLeft.ImageLocation = "") Then
            e.Cancel = True
        Else
            Dim objMatch As System.Text.RegularExpressions.Match = mRegExpFileName.Match(IO.Path.GetFileNameWithoutExtension(picHeadshotLeft.ImageLocation))
            ' Make primary is offered only when the left file has an "_n" suffix (group 5); an
            ' empty left box cancels the menu altogether.
            If (objMatch.Groups(5).Value = "") Then
                cmnuMakePrimaryLeft.Enabled = False
            Else
                cmnuMakePrimaryLeft.Enabled = True
            End If
        End If

    End Sub

    Private Sub BrowseEditorPath()

        Dim objDialog As New OpenFileDialog
        objDialog.Title = GetString("Select application for editing headshots")
        objDialog.Filter = GetString("Executable Files") & "|*.exe|" & GetString("All Files") & "|*.*"
        If (objDialog.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            My.Settings.HeadshotEditorPath = objDialog.FileName
            My.Settings.Save()
        End If

    End Sub

    ''' <summary>
    ''' The path is wrapped in quotes so that paths with spaces reach the editor as one argument.
    ''' Failures such as a missing or invalid editor path are reported in a message box.
    ''' </summary>
    Private Sub EditHeadshot(ByVal FilePath As String)

        If (FilePath = "") Then Exit Sub

        Try
            Process.Start(My.Settings.HeadshotEditorPath, """" & FilePath & """")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub cmnuChangeEditorLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuChangeEditorLeft.Click

        BrowseEditorPath()

    End Sub

    Private Sub cmnuEditHeadshotLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuEditHeadshotLeft.Click

        EditHeadshot(picHeadshotLeft.ImageLocation)

    End Sub

    Private Sub cmnuChangeEditorRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuChangeEditorRight.Click

        BrowseEditorPath()

    End Sub

    Private Sub cmnuEditHeadshotRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuEditHeadshotRight.Click

        EditHeadshot(picHeadshotRight.ImageLocation)

    End Sub

    Private Sub listFiles_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles listFiles.MouseEnter

        ' Moving the mouse over the list gives it focus so key presses such as Delete reach it
        ' without a click, but only while this form is active, so other windows keep their focus.
        If (Me Is Form.ActiveForm) Then listFiles.Focus()

    End Sub

End Class
