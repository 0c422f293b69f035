Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "Funktion zum automatischen Speichern von My.Settings"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LastDatabasePath() As String
            Get
                Return CType(Me("LastDatabasePath"),String)
            End Get
            Set
                Me("LastDatabasePath") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Normal")>  _
        Public Property MainWindowState() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("MainWindowState"),Global.System.Windows.Forms.FormWindowState)
            End Get
            Set
                Me("MainWindowState") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property MainWindowSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("MainWindowSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("MainWindowSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property MustUpgrade() As Boolean
            Get
                Return CType(Me("MustUpgrade"),Boolean)
            End Get
            Set
                Me("MustUpgrade") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://www.data-host.example/dvdprofiler/CastCrew")>  _
        Public Property URLTVData() As String
            Get
                Return CType(Me("URLTVData"),String)
            End Get
            Set
                Me("URLTVData") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://www.data-host.example/dvdprofiler/Data")>  _
        Public Property URLData() As String
            Get
                Return CType(Me("URLData"),String)
            End Get
            Set
                Me("URLData") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property splitMain() As Integer
            Get
                Return CType(Me("splitMain"),Integer)
            End Get
            Set
                Me("splitMain") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property splitAwards() As Integer
            Get
                Return CType(Me("splitAwards"),Integer)
            End Get
            Set
                Me("splitAwards") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property splitCovers() As Integer
            Get
                Return CType(Me("splitCovers"),Integer)
            End Get
            Set
                Me("splitCovers") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property splitCreditsLists() As Integer
            Get
                Return CType(Me("splitCreditsLists"),Integer)
            End Get
            Set
                Me("splitCreditsLists") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property splitCreditsMain() As Integer
            Get
                Return CType(Me("splitCreditsMain"),Integer)
            End Get
            Set
                Me("splitCreditsMain") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property splitProfile() As Integer
            Get
                Return CType(Me("splitProfile"),Integer)
            End Get
            Set
                Me("splitProfile") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property splitGeneralCredits() As Integer
            Get
                Return CType(Me("splitGeneralCredits"),Integer)
            End Get
            Set
                Me("splitGeneralCredits") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property MainWindowLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("MainWindowLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("MainWindowLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property CollectionXML() As String
            Get
                Return CType(Me("CollectionXML"),String)
            End Get
            Set
                Me("CollectionXML") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property splitPersonal() As Integer
            Get
                Return CType(Me("splitPersonal"),Integer)
            End Get
            Set
                Me("splitPersonal") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property splitDiscs() As Integer
            Get
                Return CType(Me("splitDiscs"),Integer)
            End Get
            Set
                Me("splitDiscs") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property splitPersonalWidth() As Integer
            Get
                Return CType(Me("splitPersonalWidth"),Integer)
            End Get
            Set
                Me("splitPersonalWidth") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property splitDiscsWidth() As Integer
            Get
                Return CType(Me("splitDiscsWidth"),Integer)
            End Get
            Set
                Me("splitDiscsWidth") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property HeadshotImportFolder() As String
            Get
                Return CType(Me("HeadshotImportFolder"),String)
            End Get
            Set
                Me("HeadshotImportFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property HeadshotWindowSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("HeadshotWindowSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("HeadshotWindowSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property HeadshotWindowLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("HeadshotWindowLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("HeadshotWindowLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("mspaint.exe")>  _
        Public Property HeadshotEditorPath() As String
            Get
                Return CType(Me("HeadshotEditorPath"),String)
            End Get
            Set
                Me("HeadshotEditorPath") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MyMoviesXML() As String
            Get
                Return CType(Me("MyMoviesXML"),String)
            End Get
            Set
                Me("MyMoviesXML") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LastWatchedStrip() As String
            Get
                Return CType(Me("LastWatchedStrip"),String)
            End Get
            Set
                Me("LastWatchedStrip") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LastBoughtStrip() As String
            Get
                Return CType(Me("LastBoughtStrip"),String)
            End Get
            Set
                Me("LastBoughtStrip") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("978, 519")>  _
        Public Property EditSkinSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("EditSkinSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("EditSkinSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Normal")>  _
        Public Property EditSkinState() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("EditSkinState"),Global.System.Windows.Forms.FormWindowState)
            End Get
            Set
                Me("EditSkinState") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property castNameWidth() As Integer
            Get
                Return CType(Me("castNameWidth"),Integer)
            End Get
            Set
                Me("castNameWidth") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property castRoleWidth() As Integer
            Get
                Return CType(Me("castRoleWidth"),Integer)
            End Get
            Set
                Me("castRoleWidth") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property crewNameWidth() As Integer
            Get
                Return CType(Me("crewNameWidth"),Integer)
            End Get
            Set
                Me("crewNameWidth") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property crewRoleWidth() As Integer
            Get
                Return CType(Me("crewRoleWidth"),Integer)
            End Get
            Set
                Me("crewRoleWidth") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property listepisodesNrWidth() As Integer
            Get
                Return CType(Me("listepisodesNrWidth"),Integer)
            End Get
            Set
                Me("listepisodesNrWidth") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.CCViewer.My.MySettings
            Get
                Return Global.CCViewer.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
