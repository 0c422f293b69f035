' Holds part of the main form: designer-style fields for menu items and a status label, a field
' for the last selection, and two Windows API declarations with the constants they take.
Option Strict On

Imports System.Data.OleDb
Imports System.Drawing.Imaging
Imports CCViewer.CCViewerDb
Imports CCViewer.CCViewer
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports System.Runtime.InteropServices
Imports System.Security

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain

    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents mnuBackupDatabase As ToolStripMenuItem
    Friend WithEvents mnuExportTVAndroid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportAndroidChangesFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents statusAndroidListener As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuSearchPersonAwards As ToolStripMenuItem

    ''' <summary>
    ''' Typed as Object so it can hold whichever kind of item was selected; readers must check its
    ''' runtime type before use.
    ''' </summary>
    Private mLastSelectedProfileOrEpisode As Object

#Region "Moving backgound image to panelLinks"

    ''' <summary>
    ''' Passing a window handle stops that window from redrawing until a later call passes zero, so
    ''' each lock needs a matching release.
    ''' </summary>
    Public Declare Function LockWindowUpdate Lib "user32" (ByVal hwndLock As Integer) As Integer

#End Region

#Region "Disabling sounds in WebBrowser"

    ''' <summary>
    ''' The attributes bind this empty body to the urlmon export; the Integer result is an HRESULT,
    ''' and no last-error value is recorded.
    ''' </summary>
    <SecurityCritical(), _
     DllImport("urlmon.dll", ExactSpelling:=True, SetLastError:=False), _
     SuppressUnmanagedCodeSecurity()> _
    Public Shared Function CoInternetSetFeatureEnabled(ByVal featureEntry As Integer, _
                                                       ByVal dwFlags As Integer, _
                                                       ByVal fEnable As Boolean) As Integer
    End Function

    Private Const FEATURE_DISABLE_NAVIGATION_SOUNDS As Integer = 21
    ''' <summary>
    ''' Each flag is a separate bit, so several can be combined with Or into dwFlags.
    ''' </summary>
    Private Const SET_FEATURE_ON_THREAD As Integer = &H1
    Private Const SET_FEATURE_ON_PROCESS As Integer = &H2
    Private Const SET_FEATURE_IN_REGISTRY As Integer = &H4
    Private Const SET_FEATURE_ON_THREAD_LOCALMACHINE As Integer = &H8
    Private Const SET_FEATURE_ON_THREAD_INTRANET As Integer = &H10
    Private Const SET_FEATURE_ON_THREAD_TRUSTED As Integer = &H20
    Private Const SET_FEATURE_ON_THREAD_INTERNET As Integer = &H40
    Private Const SET_FEATURE_ON_THREAD_RESTRICTED As Integer = &H80

#End Region


End Class
