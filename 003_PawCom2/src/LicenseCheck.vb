''' <summary>
''' The licence state that btOpen asks for. It is valid only once the library is registered.
''' </summary>
Friend NotInheritable Class LicenseCheck

    Public Shared Function IsValid() As Boolean
        Return RegisteredState
    End Function

    Public Shared ReadOnly Property IsDemo As Boolean
        Get
            Return DemoState
        End Get
    End Property

End Class
