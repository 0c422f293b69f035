' Hosts a VBScript editor and runner for the database object `mDB`, which scripts reach under the
' name CCVDB. Scripts are stored as .ccv-s files in DocFolder\Scripts and listed in `comboScripts`
' after a fixed "<New Script>" entry at index 0. Choosing a list entry loads that file into
' `textScript` and sets `mScriptPath`. Save writes to that path. Save As asks for a name and then
' updates both the path and the list. Running a script first clears the chart table and the
' filtered profile IDs.
Imports FastColoredTextBoxNS

Imports System.ComponentModel

Imports System.IO
Imports System.Text.RegularExpressions

Public Class frmScripting

    ''' <summary>
    ''' COM script engine that runs the editor text, set up once in the Load handler.
    ''' </summary>
    Private mScriptControl As New MSScriptControl.ScriptControlClass()
    ''' <summary>
    ''' An empty value means the text has no file yet, so Save falls back to Save As.
    ''' </summary>
    Private mScriptPath As String = ""

    Private Sub frmScripting_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        mDB.TranslateForm(Me, False)

        mScriptControl.Language = "VBScript"
        ' Passing True also exposes the members of `mDB` at script level, so scripts can call them
        ' without the CCVDB prefix.
        mScriptControl.AddObject("CCVDB", mDB, True)
        ' -1 turns off the script time limit, so long scripts are never aborted.
        mScriptControl.Timeout = -1

        'Init script list

        comboScripts.Items.Add(GetString("<New Script>"))

        Dim vScripts As String() = Directory.GetFiles(DocFolder & "Scripts", "*.ccv-s")
        Dim vScriptList As New List(Of String)

        For Each vScriptPath As String In vScripts
            comboScripts.Items.Add(Path.GetFileNameWithoutExtension(vScriptPath))
        Next
        ' Selecting index 0 raises SelectedIndexChanged, which loads the starter template into the
        ' editor.
        comboScripts.SelectedIndex = 0

    End Sub

    Private Sub btRunScript_Click(sender As System.Object, e As System.EventArgs) Handles btRunScript.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            ' Empties the shared results so output from an earlier run does not mix with this one.
            mDB.ChartTable.Clear()
            mDB.FilteredProfileIDs.Clear()
            ' Script errors surface as exceptions and are shown in the message box below.
            mScriptControl.ExecuteStatement(textScript.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message, GetString("Scripting Error"))
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btClose_Click(sender As System.Object, e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    Private Sub btSaveScriptAs_Click(sender As System.Object, e As System.EventArgs) Handles btSaveScriptAs.Click
        SaveScriptAs()
    End Sub

    Private Sub SaveScriptAs()
        Dim vScripts As String() = Directory.GetFiles(DocFolder & "Scripts", "*.ccv-s")
        Dim vScriptList As New List(Of String)
        Dim vScriptName As String
        Dim vFile As String

        For Each vScriptPath As String In vScripts
            vScriptList.Add(Path.GetFileNameWithoutExtension(vScriptPath))
        Next

        vScriptName = mTools.InputCombo(GetString("Select script name:"), ComboBoxStyle.DropDown, vScriptList, GetString("Save script"), Me, "")

        ' Nothing means the name dialog was dismissed, so nothing is written.
        If vScriptName Is Nothing Then Exit Sub

        vScriptName = ReplaceInvalidFileCharacters(vScriptName, "")

        vFile = Path.Combine(DocFolder, "Scripts", vScriptName & ".ccv-s")


        ' Both No and Cancel abort the save. A new name is added to the list, while an overwritten
        ' one is already there.
        If File.Exists(vFile) Then
            Dim vQuestion As MsgBoxResult
            vQuestion = MsgBox(GetString("Overwrite existing file?"), MsgBoxStyle.YesNoCancel, GetString("Script already exists"))
            If vQuestion <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        Else
            comboScripts.Items.Add(vScriptName)
        End If

        File.WriteAllText(vFile, textScript.Text)
        mScriptPath = vFile
        comboScripts.Text = vScriptName
    End Sub

    Private Sub btSaveScript_Click(sender As System.Object, e As System.EventArgs) Handles btSaveScript.Click
        If mScriptPath = "" Then
            SaveScriptAs()
        Else
            File.WriteAllText(mScriptPath, textScript.Text)
        End If
    End Sub

    Private Sub frmScripting_HelpRequested(sender As Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        OpenHelp()
    End Sub

    Private Sub frmScripting_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' Cancelling stops the default help-cursor mode, so help opens directly.
        e.Cancel = True
        OpenHelp()
    End Sub

    Private Sub OpenHelp()
        Dim vHelpFile As String

        vHelpFile = AppFolder & "help\api\index.html"

        ' Opens the HTML file with the application the shell associates with it.
        Process.Start(vHelpFile)
    End Sub

    Private Sub comboScripts_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles comboScripts.SelectedIndexChanged
        If comboScripts.SelectedIndex = 0 Then
            mScriptPath = ""
            textScript.Text = "' ""CCVDB"" is an instance of class clsCCVDB passed through by the GUI" & vbCrLf _
            & "' It is the entry point of the scripting window for accessing the database" & vbCrLf & vbCrLf _
            & "set Profiles = CCVDB.GetProfiles()"
        Else
            ' The file path is rebuilt from the displayed name plus the .ccv-s extension.
            mScriptPath = Path.Combine(DocFolder, "Scripts", comboScripts.SelectedItem & ".ccv-s")
            textScript.Text = IO.File.ReadAllText(mScriptPath)
        End If

    End Sub

    Dim _BlueStyle As TextStyle = New TextStyle(Brushes.Blue, Brushes.Transparent, FontStyle.Regular)

    Private Sub textScript_TextChanged(sender As Object, e As FastColoredTextBoxNS.TextChangedEventArgs) Handles textScript.TextChanged
        ' Only the changed range is restyled. With \b and IgnoreCase, "CCVDB" and "ccvdb" are
        ' highlighted but "myccvdb" is not.
        e.ChangedRange.SetStyle(_BlueStyle, "\bccvdb\b", RegexOptions.IgnoreCase)
    End Sub
End Class
