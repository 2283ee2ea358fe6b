Namespace My

    ' The program starts with MainForm.
    Partial Friend Class MyApplication

        ''' <summary>
        ''' The application framework calls this at startup to learn which form to show first.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.MaintainCompanyInformation.MainForm
        End Sub

    End Class

    ' My.Settings, which MySettings.Designer.vb uses.
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As MySettings
            Get
                ' Every My.Settings read returns this one shared instance.
                Return MySettings.Default
            End Get
        End Property

    End Module

End Namespace
