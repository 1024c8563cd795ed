' Holds four per-user integer settings in one shared, synchronized ApplicationSettingsBase
' instance, which the module at the end exposes as My.Settings. Each property reads and writes the
' base class's string-keyed indexer and casts the result to Integer. When nothing is stored for a
' user, the value comes from the DefaultSettingValue attribute. When _MyType is WindowsForms, the
' first read of Default also hooks application shutdown, so settings are saved on exit if
' SaveMySettingsOnExit is set. Without that symbol, this class adds no automatic save.
Imports System.Configuration

Namespace My

<Global.System.Runtime.CompilerServices.CompilerGenerated(), _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.10.0.0"), _
 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
Partial Friend NotInheritable Class MySettings
    Inherits Global.System.Configuration.ApplicationSettingsBase

    ''' <summary>
    ''' Synchronized wraps the instance so that indexer access is thread-safe, and every caller
    ''' shares this one object through Default.
    ''' </summary>
    Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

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
            ' This is a double-checked lock. The outer test skips locking once the handler is
            ' attached. The inner test stops two threads that both passed the outer test from each
            ' adding a Shutdown handler, which would save twice.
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

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("1")> _
    Public Property cnt() As Integer
        Get
            ' The key string must match the setting's name exactly. A user with no stored value
            ' gets 1, from the attribute above.
            Return CType(Me("cnt"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("cnt") = value
        End Set
    End Property
    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0")> _
    Public Property LastImageNumber() As Integer
        Get
            Return CType(Me("LastImageNumber"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("LastImageNumber") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0")> _
    Public Property ShowGrupExpired() As Integer
        Get
            Return CType(Me("ShowGrupExpired"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("ShowGrupExpired") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0")> _
    Public Property Language() As Integer
        Get
            Return CType(Me("Language"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("Language") = value
        End Set
    End Property
End Class

<Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module MySettingsProperty
    <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
    Friend ReadOnly Property Settings() As Global.ToolItem.My.MySettings
        Get
            ' Returns the same shared instance, so My.Settings.X and MySettings.Default.X always
            ' read and write the same value.
            Return Global.ToolItem.My.MySettings.Default
        End Get
    End Property
End Module
End Namespace
