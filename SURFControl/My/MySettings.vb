' Provides one shared, thread-synchronized settings object for the application, reached through
' My.Settings, and exposes the application-scoped FixedParameterCode value with a built-in default
' that the configuration file can replace. In Windows Forms builds, the first read of Default
' attaches a handler to the application's Shutdown event, so settings are saved at exit when
' SaveMySettingsOnExit is on. ApplicationSettingsBase stores the values and looks them up by
' setting name.
Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "9.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        ''' <summary>
        ''' Created once when the class is first used; the Synchronized wrapper lets several threads
        ''' read and write properties on the one shared instance.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    ''' <summary>
    ''' Becomes True after the Shutdown handler is attached, so the handler is added at most once
    ''' however often Default is read.
    ''' </summary>
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        ' Settings are written only when the project's save-on-exit option is enabled; otherwise
        ' changes made at run time are lost at exit.
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               ' The outer test skips the lock on every later read, and the second test inside the
               ' lock stops two threads that both saw False from each adding the handler.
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

        ''' <summary>
        ''' ParameterLogin's fixed code, which opens the highest parameter level. A site may set
        ''' its own in the application's configuration file.
        ''' </summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("494")> _
        Public ReadOnly Property FixedParameterCode() As String
            Get
                ' The string key must match the setting's name exactly, because the base class
                ' indexer finds the value by that name.
                Return CType(Me("FixedParameterCode"), String)
            End Get
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.SURFControl.My.MySettings
            Get
                ' Every use of My.Settings goes through Default, so the first such use also sets
                ' up the save-on-exit handler.
                Return Global.SURFControl.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
