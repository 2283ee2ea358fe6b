' Exposes two read-only, application-scoped configuration values through one shared,
' thread-synchronized settings instance. Each property looks up its value under a name that
' StringResolver produces at run time from a numeric key, and casts the result to the property's
' type.
Option Explicit On
Option Strict On      'Enforces strict typing

Namespace My
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0"), _
 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
Partial Friend NotInheritable Class MySettings
    Inherits Global.System.Configuration.ApplicationSettingsBase

    ''' <summary>
    ''' SettingsBase.Synchronized wraps the new instance so that concurrent callers are serialized
    ''' on it. The cast back to MySettings is needed under Option Strict.
    ''' </summary>
    Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.SettingsBase.Synchronized(New MySettings), MySettings)

    Public Shared ReadOnly Property [Default]() As MySettings
        Get
            Return defaultInstance
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("PawCom2 Trial")> Public ReadOnly Property sProductName() As String
        Get
            Return CType(Me(StringResolver.GetString(1733378213)), String)
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> Public ReadOnly Property bDisplayMessages() As Boolean
        Get
            Return CType(Me(StringResolver.GetString(1733378230)), Boolean)
        End Get
    End Property
End Class
End Namespace
