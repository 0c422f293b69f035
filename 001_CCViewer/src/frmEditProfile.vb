' Declares the form's cover picture box, cover-image lock checkbox, paste and browse buttons and
' notes group with its text box, and keeps references to a database, profile and episode object
' from the aliased CCViewerDb namespace. Dispose releases the designer's component container
' before the base form cleans up.
Imports CCVDB = CCViewerDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditProfile
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container can be Nothing when no components were added, and it is released only
            ' on an explicit dispose.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents picBackCover As System.Windows.Forms.PictureBox
    Friend WithEvents chkLockCoverImages As System.Windows.Forms.CheckBox
    Friend WithEvents btPasteBackCover As System.Windows.Forms.Button
    Friend WithEvents btPasteFrontCover As System.Windows.Forms.Button
    Friend WithEvents btBrowseBackCover As System.Windows.Forms.Button
    Friend WithEvents btBrowseFrontCover As System.Windows.Forms.Button
    Friend WithEvents frameNotes As System.Windows.Forms.GroupBox
    Friend WithEvents textNotes As System.Windows.Forms.TextBox

    Private mCCVDB As CCVDB.clsCCVDB
    Private mCCVProfile As CCVDB.clsCCVProfile
    Private mCCVEpisode As CCVDB.clsCCVEpisode
End Class
