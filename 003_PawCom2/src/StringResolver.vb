''' <summary>
''' Hidden strings of the library. This build carries no table of them, so every number gives
''' an empty string.
''' </summary>
Friend NotInheritable Class StringResolver

    Public Shared Function GetString(ByVal id As Integer) As String
        Return String.Empty
    End Function

End Class
