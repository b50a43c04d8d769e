Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.10.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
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
        Public Property MyDefaultFolder() As String
            Get
                Return CType(Me("MyDefaultFolder"),String)
            End Get
            Set
                Me("MyDefaultFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("szGHFLTtexEN2hqLgWqafw==")>  _
        Public Property MasterUserName() As String
            Get
                Return CType(Me("MasterUserName"),String)
            End Get
            Set
                Me("MasterUserName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("TAW0c6jV8VhTADGt8gca3V==")>  _
        Public Property MasterPassword() As String
            Get
                Return CType(Me("MasterPassword"),String)
            End Get
            Set
                Me("MasterPassword") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property RememberUserAndPassword() As Boolean
            Get
                Return CType(Me("RememberUserAndPassword"),Boolean)
            End Get
            Set
                Me("RememberUserAndPassword") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MyUserName() As String
            Get
                Return CType(Me("MyUserName"),String)
            End Get
            Set
                Me("MyUserName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MyPassword() As String
            Get
                Return CType(Me("MyPassword"),String)
            End Get
            Set
                Me("MyPassword") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MyConfigJson() As String
            Get
                Return CType(Me("MyConfigJson"),String)
            End Get
            Set
                Me("MyConfigJson") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MySetupFolder() As String
            Get
                Return CType(Me("MySetupFolder"),String)
            End Get
            Set
                Me("MySetupFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MyReplayFolder() As String
            Get
                Return CType(Me("MyReplayFolder"),String)
            End Get
            Set
                Me("MyReplayFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MyTelemetryFolder() As String
            Get
                Return CType(Me("MyTelemetryFolder"),String)
            End Get
            Set
                Me("MyTelemetryFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MyStintAnalyzerFolder() As String
            Get
                Return CType(Me("MyStintAnalyzerFolder"),String)
            End Get
            Set
                Me("MyStintAnalyzerFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MyTelleVoFolder() As String
            Get
                Return CType(Me("MyTelleVoFolder"),String)
            End Get
            Set
                Me("MyTelleVoFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property UpdateSettings() As String
            Get
                Return CType(Me("UpdateSettings"),String)
            End Get
            Set
                Me("UpdateSettings") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0, 0, 0")>  _
        Public Property FrmAddNewCarPosition() As Global.System.Drawing.Rectangle
            Get
                Return CType(Me("FrmAddNewCarPosition"),Global.System.Drawing.Rectangle)
            End Get
            Set
                Me("FrmAddNewCarPosition") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property FrmAddNewCarSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("FrmAddNewCarSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("FrmAddNewCarSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Normal")>  _
        Public Property FrmAddNewCarState() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("FrmAddNewCarState"),Global.System.Windows.Forms.FormWindowState)
            End Get
            Set
                Me("FrmAddNewCarState") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0, 0, 0")>  _
        Public Property FrmLoginPosition() As Global.System.Drawing.Rectangle
            Get
                Return CType(Me("FrmLoginPosition"),Global.System.Drawing.Rectangle)
            End Get
            Set
                Me("FrmLoginPosition") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property FrmLoginSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("FrmLoginSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("FrmLoginSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Normal")>  _
        Public Property FrmLoginState() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("FrmLoginState"),Global.System.Windows.Forms.FormWindowState)
            End Get
            Set
                Me("FrmLoginState") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property FrmMainSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("FrmMainSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("FrmMainSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0, 0, 0")>  _
        Public Property FrmMainPosition() As Global.System.Drawing.Rectangle
            Get
                Return CType(Me("FrmMainPosition"),Global.System.Drawing.Rectangle)
            End Get
            Set
                Me("FrmMainPosition") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Normal")>  _
        Public Property FrmMainState() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("FrmMainState"),Global.System.Windows.Forms.FormWindowState)
            End Get
            Set
                Me("FrmMainState") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property FrmMasterConfigSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("FrmMasterConfigSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("FrmMasterConfigSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0, 0, 0")>  _
        Public Property FrmMasterConfigPosition() As Global.System.Drawing.Rectangle
            Get
                Return CType(Me("FrmMasterConfigPosition"),Global.System.Drawing.Rectangle)
            End Get
            Set
                Me("FrmMasterConfigPosition") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Normal")>  _
        Public Property FrmMasterConfigState() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("FrmMasterConfigState"),Global.System.Windows.Forms.FormWindowState)
            End Get
            Set
                Me("FrmMasterConfigState") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property FrmUserConfigurationSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("FrmUserConfigurationSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("FrmUserConfigurationSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0, 0, 0")>  _
        Public Property FrmUserConfigurationPosition() As Global.System.Drawing.Rectangle
            Get
                Return CType(Me("FrmUserConfigurationPosition"),Global.System.Drawing.Rectangle)
            End Get
            Set
                Me("FrmUserConfigurationPosition") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Normal")>  _
        Public Property FrmUserConfigurationState() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("FrmUserConfigurationState"),Global.System.Windows.Forms.FormWindowState)
            End Get
            Set
                Me("FrmUserConfigurationState") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property UserDebug() As Boolean
            Get
                Return CType(Me("UserDebug"),Boolean)
            End Get
            Set
                Me("UserDebug") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0, 0, 0")>  _
        Public Property FrmDownloadNewConfigPosition() As Global.System.Drawing.Rectangle
            Get
                Return CType(Me("FrmDownloadNewConfigPosition"),Global.System.Drawing.Rectangle)
            End Get
            Set
                Me("FrmDownloadNewConfigPosition") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property FrmDownloadNewConfigSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("FrmDownloadNewConfigSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("FrmDownloadNewConfigSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Normal")>  _
        Public Property FrmDownloadNewConfigState() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("FrmDownloadNewConfigState"),Global.System.Windows.Forms.FormWindowState)
            End Get
            Set
                Me("FrmDownloadNewConfigState") = value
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
        Friend ReadOnly Property Settings() As Global.TelleVo.My.MySettings
            Get
                Return Global.TelleVo.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
