Namespace My

    ''' <summary>
    ''' The program's user settings, kept per user by the settings provider and written by
    ''' My.Settings.Save.
    ''' </summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Synchronized wraps the one shared instance so that reads and writes from different
        ''' threads lock the same settings object.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>
        ''' User scope gives each Windows user their own stored value. A user who has never saved
        ''' one reads the default, here False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property AlwaysValidateAddress() As Boolean
            Get
                ' The indexer looks the value up by this exact name and returns Object, which is
                ' then converted back to Boolean.
                Return CType(Me("AlwaysValidateAddress"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                ' This changes only the in-memory value until My.Settings.Save writes it.
                Me("AlwaysValidateAddress") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("This Month")> _
        Public Property DefaultTransactionDateRange() As String
            Get
                ' The configuration form puts this text as it is into the default date range combo
                ' box.
                Return CType(Me("DefaultTransactionDateRange"), String)
            End Get
            Set(ByVal value As String)
                Me("DefaultTransactionDateRange") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property ReturnResultsInUpperCase() As Boolean
            Get
                ' On load, the configuration form copies this into both the uppercase checkbox and
                ' gblReturnAddressInUppercase.
                Return CType(Me("ReturnResultsInUpperCase"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ReturnResultsInUpperCase") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' HideModuleName lets callers write My.Settings instead of naming the module.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.AvaTax_for_Sage_50.My.MySettings
            Get
                ' This is the same object as MySettings.Default.
                Return Global.AvaTax_for_Sage_50.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
