<Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Module SettingsHelper

    <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
    Friend ReadOnly Property AppSettings() As Global.PawCom2.My.MySettings
        Get
            Return Global.PawCom2.My.MySettings.Default
        End Get
    End Property
End Module
