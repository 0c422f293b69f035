Imports System.Text.RegularExpressions
Imports System.IO
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports CCViewerDb

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The full image path is stored in the PictureBox Tag when the gallery is built; the file is
    ''' opened only to read its pixel size and is disposed as soon as ShowPicAsForm returns.
    ''' </summary>
    Private Sub GalleryPic_Click(sender As Object, e As EventArgs)
        Using objImage As Image = Drawing.Image.FromFile(sender.Tag)
            ShowPicAsForm(sender.Tag, objImage.Size)
        End Using

    End Sub

    ''' <summary>
    ''' Runs on the background worker. It builds a FlowLayoutPanel of thumbnails for the argument
    ''' passed to RunWorkerAsync, which must expose GetGalleryFolder and GetGalleryImages. The panel
    ''' goes back through e.Result, and RunWorkerCompleted places it on the form.
    ''' </summary>
    Private Sub ThreadGallery_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles ThreadGallery.DoWork
        Dim objParam As Object
        Dim strFolder As String
        Dim dirInfo As IO.DirectoryInfo
        Dim colFiles As Collection
        Dim flowGallery As FlowLayoutPanel

        ' Cancelling here makes RunWorkerCompleted restart the worker with the latest selection.
        If Me.ThreadGallery.CancellationPending Then
            e.Cancel = True
            Exit Sub

        End If

        objParam = e.Argument
        flowGallery = New FlowLayoutPanel
        ' The result is set before the folder check, so a missing folder still returns an empty
        ' panel rather than Nothing.
        e.Result = flowGallery
        strFolder = objParam.GetGalleryFolder()

        If Not Directory.Exists(strFolder) Then Exit Sub

        dirInfo = New DirectoryInfo(strFolder)
        colFiles = objParam.GetGalleryImages()
        Dim i As Integer = 0

        ' i counts every file, including ones that fail to load, so progress still reaches 100.
        For Each strFile As String In colFiles
            i += 1

            If Me.ThreadGallery.CancellationPending Then
                e.Cancel = True
                Exit Sub

            End If

            Try
                Dim pic As PictureBox

                pic = New PictureBox
                pic.SizeMode = PictureBoxSizeMode.AutoSize
                Using img As Image = Bitmap.FromFile(Path.Combine(strFolder, strFile))
                    ' The thumbnail width is fixed and the height keeps the aspect ratio: an
                    ' 800x600 image at width 200 gives (600/800)*200 = 150. The thumbnail is a
                    ' separate image, so disposing the source in the Using block releases the file
                    ' while the PictureBox keeps the thumbnail.
                    Dim nImg As System.Drawing.Image = img.GetThumbnailImage(Me.iGalleryWidth, (img.Height / img.Width) * Me.iGalleryWidth, Nothing, Nothing)
                    pic.Image = nImg
                End Using
                ' GalleryPic_Click reads this full path back from Tag.
                pic.Tag = Path.Combine(strFolder, strFile)
                AddHandler pic.Click, AddressOf GalleryPic_Click

                flowGallery.Controls.Add(pic)
            Catch
            End Try
            ' This is the percentage of files handled so far, for example 3 of 12 gives 25.
            ThreadGallery.ReportProgress(CInt(i / colFiles.Count * 100))

        Next

        AddHandler flowGallery.MouseEnter, AddressOf flowGallery_MouseEnter

    End Sub
    Private Sub ThreadGallery_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles ThreadGallery.ProgressChanged

        Me.progressGallery.Value = e.ProgressPercentage

    End Sub

    ''' <summary>
    ''' Resets the progress bar and then either restarts a cancelled run or shows the finished
    ''' panel.
    ''' </summary>
    Private Sub ThreadGallery_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles ThreadGallery.RunWorkerCompleted
        Dim flowGallery As FlowLayoutPanel

        Me.progressGallery.Value = 0

        If e.Cancelled Then
            ' A cancelled run is restarted with the most recently selected profile or episode, so
            ' the gallery follows the current selection.
            If Me.mLastSelectedProfileOrEpisode IsNot Nothing Then
                Me.ThreadGallery.RunWorkerAsync(Me.mLastSelectedProfileOrEpisode)

            End If

        Else
            If e.Result Is Nothing Then Exit Sub

            flowGallery = e.Result
            ' Setting Parent adds the panel to panelGallery's controls. Docking and AutoScroll let
            ' the thumbnails fill the area and scroll.
            flowGallery.Parent = Me.panelGallery
            flowGallery.Dock = DockStyle.Fill
            flowGallery.AutoScroll = True
            ' The tab caption shows the number of thumbnails, for example "Gallery (12)".
            Me.tabGallery.Text = GetString("Gallery") & " (" & flowGallery.Controls.Count & ")"

        End If

    End Sub

    ''' <summary>
    ''' The fixed tabs keep the order General Credits, Overview, Gallery, Skins. The insert index
    ''' counts how many earlier tabs are currently shown (a non-null Parent). With credits hidden
    ''' and overview shown, the gallery goes to index 1.
    ''' </summary>
    Private Sub mnuViewGallery_CheckedChanged(sender As Object, e As EventArgs) Handles mnuViewGallery.CheckedChanged
        Dim i As Integer = 0

        If Me.mnuViewGallery.Checked Then
            If Me.tabGeneralCredits.Parent IsNot Nothing Then i += 1
            If Me.tabOverview.Parent IsNot Nothing Then i += 1

            Me.tabProfile.TabPages.Insert(i, Me.tabGallery)

        Else
            Me.tabProfile.TabPages.Remove(Me.tabGallery)

        End If

    End Sub

    ''' <summary>
    ''' Skins comes after credits, overview and gallery, so all three shown gives index 3.
    ''' </summary>
    Private Sub mnuViewSkins_CheckedChanged(sender As Object, e As EventArgs) Handles mnuViewSkins.CheckedChanged
        Dim i As Integer = 0

        If Me.mnuViewSkins.Checked Then
            If Me.tabGeneralCredits.Parent IsNot Nothing Then i += 1
            If Me.tabOverview.Parent IsNot Nothing Then i += 1
            If Me.tabGallery.Parent IsNot Nothing Then i += 1

            Me.tabProfile.TabPages.Insert(i, Me.tabSkins)

        Else
            Me.tabProfile.TabPages.Remove(Me.tabSkins)

        End If

    End Sub

    ''' <summary>
    ''' Shared handler for the per-skin menu items; sender is the item that was toggled. Checking it
    ''' adds a tab with a WebBrowser and renders that skin for the last selected item. Unchecking
    ''' removes that tab.
    ''' </summary>
    Private Sub mnuViewSkin_CheckedChanged(sender As Object, e As EventArgs)
        Dim mnu As ToolStripMenuItem
        Dim tab As TabPage

        mnu = sender

        If mnu.Checked Then
            tab = New TabPage
            tab.Text = mnu.Text
            Me.tabProfile.TabPages.Add(tab)

            Dim brw As New WebBrowser
            brw.Dock = DockStyle.Fill
            tab.Controls.Add(brw)

            mSkinHandler.DisplaySkin(brw, mnu.Text, Me.mLastSelectedProfileOrEpisode, "", "")
            Me.tabProfile.SelectedTab = tab

        Else
            ' Tabs created here never get a Name, so an empty Name plus the menu text identifies
            ' the tab to remove. Exit Sub right after Remove stops the loop from continuing over
            ' the changed collection.
            For Each it As TabPage In Me.tabProfile.TabPages
                If it.Name = "" And it.Text = mnu.Text Then
                    Me.tabProfile.TabPages.Remove(it)
                    Exit Sub

                End If

            Next

        End If


    End Sub

    ''' <summary>
    ''' Overview only has to follow General Credits, so the index is 0 or 1.
    ''' </summary>
    Private Sub mnuViewOverview_CheckedChanged(sender As Object, e As EventArgs) Handles mnuViewOverview.CheckedChanged
        Dim i As Integer = 0

        If Me.mnuViewOverview.Checked Then
            If Me.tabGeneralCredits.Parent IsNot Nothing Then i += 1

            Me.tabProfile.TabPages.Insert(i, Me.tabOverview)

        Else
            Me.tabProfile.TabPages.Remove(Me.tabOverview)

        End If

    End Sub

    Private Sub mnuBackupDatabase_Click(sender As Object, e As EventArgs) Handles mnuBackupDatabase.Click
        Dim frmSave As SaveFileDialog
        Dim frmProgress As CCViewerUI.frmProgress

        frmSave = New SaveFileDialog
        frmSave.Title = Globals.GetString("Backup database")
        ' The suggested file name is the database file name with the .ccv-b extension, for example
        ' "movies.db" gives "movies.ccv-b".
        frmSave.FileName = Path.GetFileNameWithoutExtension(mDB.DatabasePath) & ".ccv-b"
        frmSave.DefaultExt = ".ccv-b"

        If frmSave.ShowDialog() = Windows.Forms.DialogResult.OK Then

            frmProgress = New CCViewerUI.frmProgress
            ' The handlers are attached before the backup starts so the progress form receives
            ' every event. The Finally block detaches them even if the backup throws, so later
            ' database events do not reach this form.
            AddHandler mDB.EVT_SET_PROGRESS, AddressOf frmProgress.ProgressPercentage
            AddHandler mDB.EVT_SUBINFO, AddressOf frmProgress.AddSubInfo
            AddHandler mDB.EVT_INFO, AddressOf frmProgress.AddInfo

            Try
            frmProgress.Text = Globals.GetString("Backup Viewer database...")
            frmProgress.Show(Me)
            ' Refresh paints the progress form before BackupDatabase runs on this thread.
            frmProgress.Refresh()

            Globals.mDB.BackupDatabase(frmSave.FileName)

            Finally
            RemoveHandler mDB.EVT_SET_PROGRESS, AddressOf frmProgress.ProgressPercentage
            RemoveHandler mDB.EVT_SUBINFO, AddressOf frmProgress.AddSubInfo
            RemoveHandler mDB.EVT_INFO, AddressOf frmProgress.AddInfo
            End Try

        End If

    End Sub

    Private Sub listEpisodes_Resize(sender As Object, e As EventArgs) Handles listEpisodes.Resize

        ' The title column takes the width left after the number column and is only changed when
        ' that width is positive.
        If Me.listEpisodes.ClientSize.Width - Me.clnEpisodeNumber.Width > 0 Then
            Me.clnEpisodeTitle.Width = Me.listEpisodes.ClientSize.Width - Me.clnEpisodeNumber.Width

        End If

    End Sub

    Private Sub mnuExportTVAndroid_Click(sender As Object, e As EventArgs) Handles mnuExportTVAndroid.Click

        Me.ExportTVCollection(True)

    End Sub

    ''' <summary>
    ''' Imports a text file of "{key} value" lines. An "id" line selects the episode, and the
    ''' following lines apply to it: "ratingfilm" sets the film rating, while "watcheddate" and
    ''' "watcheddate2" add Watched events for the first and second chosen users.
    ''' </summary>
    Private Sub mnuImportAndroidChangesFile_Click(sender As Object, e As EventArgs) Handles mnuImportAndroidChangesFile.Click
        Dim frmOpen As OpenFileDialog
        Dim strLine As String
        Dim strParts As String()
        Dim ep As clsCCVEpisode
        Dim user1 As String = ""
        Dim user2 As String = ""
        Dim re As Match
        Dim frmCombo As CCViewerUI.frmInputCombo

        frmOpen = New OpenFileDialog
        frmOpen.Title = Globals.GetString("Select changes file generated by the Android app")
        frmOpen.FileName = "CCV_SavedChanges.txt"

        If frmOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The same dialog is shown twice, once per user. Cancelling either one ends the import
            ' before the file is read.
            frmCombo = New CCViewerUI.frmInputCombo(ComboBoxStyle.DropDownList)
            frmCombo.LabelText = Globals.GetString("Enter user for which to enter the watched dates")

            For Each u As KeyValuePair(Of String, clsCCVUser) In Globals.mDB.Users
                frmCombo.AddItem(u.Key)

            Next

            If Globals.mDB.Users.Count > 0 Then
                frmCombo.SelectedIndex = 0

                If Not frmCombo.ShowDialog = Windows.Forms.DialogResult.OK Then Exit Sub

                user1 = frmCombo.InputText

                frmCombo.LabelText = Globals.GetString("Enter second user for which to enter the watched dates (+ 1)")

                If Not frmCombo.ShowDialog = Windows.Forms.DialogResult.OK Then Exit Sub

                user2 = frmCombo.InputText

            Else
                ' With no users, both user names stay empty, so watched dates are skipped but
                ' ratings are still imported.
                MessageBox.Show(Globals.GetString("No users found in database. No watched dates will be imported!"))

            End If

            With New StreamReader(frmOpen.FileName)
                Try

                ep = Nothing

                While Not .EndOfStream
                    strLine = .ReadLine

                    ' For "{id} 42" group 1 is "id" and group 2 is "42". A line that does not
                    ' match gives an empty key, matches no case and is ignored.
                    re = Regex.Match(strLine, "{(\w+)} (.*)")

                    Select Case re.Groups(1).Value
                        Case "id"
                            ' The selected episode applies until the next id line. If this returns
                            ' Nothing, the lines up to the next id are ignored.
                            ep = Globals.mDB.GetTVShows.GetEpisodeByID(re.Groups(2).Value.Trim)

                        Case "ratingfilm"
                            If Not ep Is Nothing Then
                                ' A non-numeric rating makes Integer.Parse throw. That ends the
                                ' import, but the Finally block still closes the reader. Each
                                ' change is saved right away, so earlier lines stay applied.
                                ep.Review.Film = Integer.Parse(re.Groups(2).Value.Trim)
                                ep.Save()

                            End If

                        Case "watcheddate"
                            If Not ep Is Nothing And Not user1 = "" Then
                                Dim evt As clsCCVEvent

                                evt = New clsCCVEvent

                                ' Date.Parse reads the timestamp with the current culture's date
                                ' format.
                                evt.Timestamp = Date.Parse(re.Groups(2).Value.Trim)
                                evt.EventType = "Watched"
                                evt.User = Globals.mDB.Users(user1)

                                ep.Events.AddEvent(evt)
                                ep.Save()
                            End If

                        Case "watcheddate2"
                            If Not ep Is Nothing And Not user2 = "" Then
                                Dim evt As clsCCVEvent

                                evt = New clsCCVEvent

                                evt.Timestamp = Date.Parse(re.Groups(2).Value.Trim)
                                evt.EventType = "Watched"
                                evt.User = Globals.mDB.Users(user2)

                                ep.Events.AddEvent(evt)
                                ep.Save()
                            End If

                    End Select

                End While

                Finally
                .Close()
                End Try

            End With

            MessageBox.Show(Globals.GetString("Finished"))

        End If

    End Sub

    Private Sub mnuSearchPersonAwards_Click(sender As Object, e As EventArgs) Handles mnuSearchPersonAwards.Click
        Dim frmInput As CCViewerUI.clsCCVTools
        Dim strPerson As String
        Dim awards As CCViewerDb.clsCCVAWards

        frmInput = Globals.mTools
        strPerson = frmInput.InputText(Globals.GetString("Search awards for person..."), Globals.GetString("Find Awards"), "", Me)

        ' A Nothing result from the input prompt ends the search.
        If strPerson Is Nothing Then Exit Sub

        awards = Globals.mDB.FindAwardsForPerson(strPerson, 0)
        Globals.mTools.DisplayAwards(awards, CCViewerUI.clsCCVTools.AwardMode.Person, Me.treeAwards)
        ' WinForms labels treat a single & as a mnemonic prefix, so it is doubled here: "A & B"
        ' becomes "A && B" and displays as "A & B".
        Me.labelAwards.Text = Globals.GetString("Awards for '{0}'", strPerson.Replace("&", "&&"))

    End Sub

End Class
