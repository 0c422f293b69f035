' Holds the main form's private state (skin handling, a script control, an image dictionary,
' loading flags, headshot data) and its construction and disposal, where only managed components
' are released on an explicit dispose.
Option Explicit On
Imports System.ComponentModel

Imports CCViewer.clsConstants


Imports CCViewerDb.basCCViewerDB
Imports System.Xml.Serialization
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports Microsoft.VisualBasic
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Fields"

    Private mSkinHandler As New clsSkinHandler
    Private mScriptControl As New MSScriptControl.ScriptControl
    Private mLastSkin As String = ""
    Private mDicImagesFromDisc As New Dictionary(Of String, Image)

    Private mFormInitializing As Boolean = True
    Private _LoadingDatabase As Boolean = False
    Private iLastKeyPress As Date = Now

    ''' <summary>
    ''' The bound of 2 gives three elements, indexes 0 through 2.
    ''' </summary>
    Private mCurrentHeadShotCredit(2) As String
    Private mUpdateSkins As Boolean = True


#End Region

    Private iHeadshotCounter As Integer = 0
    Private iGalleryWidth As Integer = 200

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False, as on a finalizer call, the components are skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class 'End of Class frmMain
