''' <summary>
''' The kernel32 INI functions and user32 GetWindowRect, each handed to the managed stand-in of
''' the Windows function.
''' </summary>
Partial Friend NotInheritable Class BtrieveNative

    ''' <summary>
    ''' A window's rectangle in screen coordinates (RECT).
    ''' </summary>
    Public Structure WindowOrigin
        Public left As Integer
        Public top As Integer
        Public right As Integer
        Public bottom As Integer
    End Structure

    Public Shared Function GetPrivateProfileString(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As String, ByVal ReturnedString As System.Text.StringBuilder, ByVal Size As Integer, ByVal FileName As String) As Integer
        Return WindowsApi.Kernel32.GetPrivateProfileString(Section, Key, DefaultValue, ReturnedString, Size, FileName)
    End Function

    ''' <summary>
    ''' The three-argument call has the shape of GetShortPathName (path, buffer, buffer size).
    ''' </summary>
    Public Shared Function GetPrivateProfileString(ByVal LongPath As String, ByVal ShortPath As System.Text.StringBuilder, ByVal Size As Integer) As Integer
        Return WindowsApi.Kernel32.GetShortPathName(LongPath, ShortPath, Size)
    End Function

    ''' <summary>
    ''' GetPrivateProfileInt.
    ''' </summary>
    Public Shared Function GetPrivateProfileNum(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As Integer, ByVal FileName As String) As Integer
        Return WindowsApi.Kernel32.GetPrivateProfileInt(Section, Key, DefaultValue, FileName)
    End Function

    Public Shared Function WritePrivateProfileString(ByVal Section As String, ByVal Key As String, ByVal Value As String, ByVal FileName As String) As Boolean
        Return WindowsApi.Kernel32.WritePrivateProfileString(Section, Key, Value, FileName)
    End Function

    ''' <summary>
    ''' The call with null section, key and value, which flushes the cached file. The stand-in
    ''' writes every change at once, so there is nothing to flush; Windows answers False here.
    ''' </summary>
    Public Shared Function WritePrivateProfileString(ByVal Section As Integer, ByVal Key As Integer, ByVal Value As Integer, ByVal FileName As String) As Boolean
        Return False
    End Function

    Public Shared Function GetWindowRectAPI(ByVal hWnd As IntPtr, ByRef Rect As WindowOrigin) As Boolean
        Dim bounds As Rectangle
        If Not WindowsApi.User32.GetWindowRect(hWnd, bounds) Then Return False
        Rect.left = bounds.Left
        Rect.top = bounds.Top
        Rect.right = bounds.Right
        Rect.bottom = bounds.Bottom
        Return True
    End Function

End Class
