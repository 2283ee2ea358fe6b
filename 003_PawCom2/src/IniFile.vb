Friend Class IniFile

    Private m_app As String

    ''' <summary>
    ''' Every read and write targets this file path. A name without a folder is looked up by Windows
    ''' in its own directory.
    ''' </summary>
    Public Sub New(ByVal strAppLocation As String)
        m_app = strAppLocation
    End Sub

    Public Function GetFileName() As String
        GetFileName = m_app
    End Function

#Region "Reading Data from the ini file"

    ''' <summary>
    ''' Reads a string from the ini file.
    ''' </summary>
    ''' <param name="Section"></param>
    ''' <param name="Key"></param>
    ''' <param name="DefaultValue">Value will be returned if nothing is stored.</param>
    ''' <returns>The stored string, the DefaultValue, or an empty string</returns>
    ''' <remarks>Returns the value that is stored in the ini file.  If nothing is stored, it will return the default value provided.</remarks>
    Public Function ReadString(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As String) As String
        ' GetPrivateProfileString copies at most 255 characters plus the terminator, so longer
        ' values come back truncated.
        Dim sValue As System.Text.StringBuilder = New System.Text.StringBuilder(256)
        Dim lResult As Integer

        lResult = BtrieveNative.GetPrivateProfileString(Section, Key, DefaultValue, sValue, sValue.Capacity, m_app)

        ' The result is the number of characters copied. 0 gives an empty string, which also
        ' covers a key stored with no value when DefaultValue is empty.
        If lResult > 0 Then
            ReadString = Left(sValue.ToString, lResult)
        Else
            ReadString = String.Empty
        End If

    End Function

    ''' <summary>
    ''' Reads a numerical value from the ini file.
    ''' </summary>
    ''' <param name="Section"></param>
    ''' <param name="Key"></param>
    ''' <param name="DefaultValue">Value will be returned if nothing is stored.</param>
    ''' <returns>Integer or DefaultValue if nothing is stored</returns>
    ''' <remarks>Returns the value that is stored in the ini file.  If nothing is stored, it will return the default value provided.</remarks>
    Public Function ReadInt(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As Integer) As Integer
        ReadInt = BtrieveNative.GetPrivateProfileNum(Section, Key, DefaultValue, m_app)
    End Function

    ''' <summary>
    ''' Reads a boolean value from the ini file.
    ''' </summary>
    ''' <param name="Section"></param>
    ''' <param name="Key"></param>
    ''' <param name="DefaultValue">Value will be returned if nothing is stored.</param>
    ''' <returns>Boolean or DefaultValue if nothing is stored</returns>
    ''' <remarks>Returns the value that is stored in the ini file.  If nothing is stored, it will return the default value provided.</remarks>
    Public Function ReadBool(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As Boolean) As Boolean
        ' Any nonzero number reads as True. CInt(True) is -1, so a True default is passed as -1.
        Return BtrieveNative.GetPrivateProfileNum(Section, Key, CInt(DefaultValue), m_app) <> 0

    End Function

#End Region

#Region "Writing to the ini file"
    Public Sub WriteString(ByVal Section As String, ByVal Key As String, ByVal Value As String)
        BtrieveNative.WritePrivateProfileString(Section, Key, Value, m_app)
        FlushPrivateProfileString()
    End Sub
    Public Sub WriteInt(ByVal Section As String, ByVal Key As String, ByVal Value As Integer)
        WriteString(Section, Key, CStr(Value))
        FlushPrivateProfileString()
    End Sub
    Public Sub WriteBool(ByVal Section As String, ByVal Key As String, ByVal Value As Boolean)
        ' True is written as "-1" and False as "0", which ReadBool reads back correctly.
        WriteString(Section, Key, CStr(CInt(Value)))
        FlushPrivateProfileString()
    End Sub
#End Region

    Private Sub FlushPrivateProfileString()
        ' With section, key and value all null, Windows flushes its cached copy of the file, so
        ' the write reaches disk before this returns.
        Call BtrieveNative.WritePrivateProfileString(0, 0, 0, m_app)
    End Sub

End Class
