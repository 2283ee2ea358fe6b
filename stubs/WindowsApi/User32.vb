Imports System.Drawing
Imports System.Windows.Forms

' A stand-in for user32 GetWindowRect. This is NOT Windows: it finds the window among this
' process's Windows Forms controls, so handles of other programs are not known to it.

''' <summary>The user32 function PawCom2 calls, under its Windows name.</summary>
Public NotInheritable Class User32

    ''' <summary>
    ''' The window's rectangle in screen coordinates; False when the handle is not a control of
    ''' this process.
    ''' </summary>
    Public Shared Function GetWindowRect(ByVal hWnd As IntPtr, ByRef Bounds As Rectangle) As Boolean
        Dim window As Control = Control.FromHandle(hWnd)
        If window Is Nothing Then Return False
        Bounds = If(window.Parent Is Nothing, window.Bounds, window.Parent.RectangleToScreen(window.Bounds))
        Return True
    End Function

End Class
