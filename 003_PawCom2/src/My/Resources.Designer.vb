Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The library's resource strings (Resources.resx).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("PawCom2.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>
        ''' The registry key, under the current user, whose subkeys the company picker lists.
        ''' </summary>
        Friend ReadOnly Property USERS() As String
            Get
                Return ResourceManager.GetString("USERS")
            End Get
        End Property

    End Module

End Namespace
