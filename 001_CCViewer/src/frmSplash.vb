''' <summary>
''' Splash form that fills its labels from the assembly information when it loads and forces a
''' repaint once it is shown. A right-click on the icon opens a small editor for a text value stored
''' in the database, which is run through the key-based XOR routine before it is displayed and again
''' before it is saved. The two link labels hand addresses to the shell, which opens the mail client
''' and the browser.
''' </summary>
Public NotInheritable Class frmSplash

    Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Set up the dialog text at runtime according to the application's assembly information (application properties).

        'Application title
        If My.Application.Info.Title <> "" Then
            ' An empty title falls back to the assembly name without its extension.
            ApplicationTitle.Text = My.Application.Info.Title
        Else
            'If the application title is missing, use the application name, without the extension
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        'Format the version information using the text set into the Version control at design time as the
        '  formatting string.  This allows for effective localization if desired.
        Version.Text = System.String.Format(Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Revision, My.Application.Info.Version.Build)

        'Copyright info
        Copyright.Text = My.Application.Info.Copyright

    End Sub

    Private Sub frmSplash_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Painting at once means the splash appears fully drawn rather than waiting for the next
        ' pass of the message loop.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' XORs each character with the key character at the same position, repeating the key from its
    ''' start, so 'H' (72) with key 'k' (107) gives 35 ('#').
    ''' </summary>
    Private Function encrypt(ByVal Source As String, ByVal Key As String) As String
        ' An empty key leaves the text unchanged, and this also keeps Mid from reading an empty
        ' key.
        If Key = "" Then Return Source
        Dim Result As String = ""
        Dim sourceCode As String
        Dim keyCode As String
        Dim resultCode As Integer
        Dim sourcePos As Long
        Dim keyPos As Long
        keyPos = 1
        For sourcePos = 1 To Len(Source)
            sourceCode = Asc(Mid(Source, sourcePos, 1))
            keyCode = Asc(Mid(Key, keyPos, 1))
            resultCode = sourceCode
            ' A character that equals its key character is kept as it is, and so is one whose XOR
            ' would come out as 26.
            If sourceCode <> keyCode Then
                resultCode = sourceCode Xor keyCode
                If resultCode = 26 Then
                    resultCode = sourceCode
                End If
            End If
            Result = Result & Chr(resultCode)
            keyPos = keyPos + 1
            ' Key positions are 1-based like Mid, so they wrap back to 1 after the last key
            ' character.
            If keyPos > Len(Key) Then keyPos = 1
        Next

        Return Result
    End Function

    Private Sub picIcon_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picIcon.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim xEncryptionKey As String
            Dim xText As String = Globals.mDB.ReadDbInfo("EncryptedText", "")
            ' Only a non-empty stored value needs a key to decode it, so an empty one goes
            ' straight to the editor.
            If xText <> "" Then
                xEncryptionKey = Globals.mTools.InputText(Globals.GetString("Enter encryption key:"), Globals.GetString("Encryption Key"), "", Me)
                ' Nothing means the prompt was cancelled, so the editor is never shown.
                If xEncryptionKey Is Nothing Then Return
                xText = encrypt(xText, xEncryptionKey)
            End If
            Dim mMessageText As New TextBox
            Dim mMessageForm As New Form
            mMessageForm.Controls.Add(mMessageText)
            mMessageText.Dock = DockStyle.Fill
            mMessageText.Multiline = True
            mMessageText.ScrollBars = ScrollBars.Vertical
            mMessageForm.Size = New Size(800, 400)
            mMessageForm.ShowIcon = False
            mMessageForm.ShowInTaskbar = False
            mMessageText.Text = xText
            mMessageForm.ShowDialog()
            ' The key for saving is asked for again, so it can differ from the one used to read,
            ' and cancelling here discards the edits.
            xEncryptionKey = Globals.mTools.InputText(Globals.GetString("Enter encryption key:"), Globals.GetString("Encryption Key"), "", Me)
            If xEncryptionKey Is Nothing Then Return
            Globals.mDB.WriteDbInfo("EncryptedText", encrypt(mMessageText.Text, xEncryptionKey), "")
        End If
    End Sub

    Private Sub linkEmail_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkEmail.LinkClicked
        Try
            System.Diagnostics.Process.Start("mailto:author@viewer-author.example?subject=CCViewer")
        Catch ex As Exception
            ' A failure to start the mail client is reported to the user instead of propagating.
            MessageBox.Show(ex.Message, "Error opening email", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub linkWebsite_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkWebsite.LinkClicked
        System.Diagnostics.Process.Start("http://www.viewer-author.example")
    End Sub

End Class
