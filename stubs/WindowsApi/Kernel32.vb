' A stand-in for the kernel32 private-profile (INI file) functions and GetShortPathName. This is
' NOT Windows: a small managed reader and writer of INI files, for machines without kernel32.
' Section and key names match without regard to case, and every write goes straight to the file,
' so there is no cache to flush.

''' <summary>The kernel32 functions PawCom2 calls, under their Windows names.</summary>
Public NotInheritable Class Kernel32

    ''' <summary>
    ''' Copies the key's value, or the default when the file, section or key is missing, into the
    ''' buffer, cut to Size - 1 characters. Returns the number of characters copied.
    ''' </summary>
    Public Shared Function GetPrivateProfileString(ByVal Section As String, ByVal Key As String, ByVal [Default] As String, ByVal Buffer As StringBuilder, ByVal Size As Integer, ByVal FileName As String) As Integer
        Dim value As String = ReadValue(Section, Key, FileName)
        If value Is Nothing Then value = If([Default], String.Empty)
        If value.Length > Size - 1 Then value = value.Substring(0, Math.Max(Size - 1, 0))
        Buffer.Length = 0
        Buffer.Append(value)
        Return value.Length
    End Function

    ''' <summary>
    ''' The number the key's value starts with, or the default when the key is missing.
    ''' </summary>
    Public Shared Function GetPrivateProfileInt(ByVal Section As String, ByVal Key As String, ByVal [Default] As Integer, ByVal FileName As String) As Integer
        Dim value As String = ReadValue(Section, Key, FileName)
        If value Is Nothing Then Return [Default]
        Return CInt(Val(value))
    End Function

    ''' <summary>
    ''' Writes Key=Value into the section, making the file and the section as needed. A Nothing
    ''' value removes the key; a Nothing key removes the whole section.
    ''' </summary>
    Public Shared Function WritePrivateProfileString(ByVal Section As String, ByVal Key As String, ByVal Value As String, ByVal FileName As String) As Boolean
        Dim lines As New List(Of String)
        If File.Exists(FileName) Then lines.AddRange(File.ReadAllLines(FileName))
        Dim start As Integer = FindSection(lines, Section)
        If start < 0 Then
            If Key Is Nothing OrElse Value Is Nothing Then Return True
            lines.Add("[" & Section & "]")
            start = lines.Count
        End If
        Dim finish As Integer = start
        Do While finish < lines.Count AndAlso Not lines(finish).TrimStart.StartsWith("[")
            finish += 1
        Loop
        If Key Is Nothing Then
            lines.RemoveRange(start - 1, finish - start + 1)
        Else
            Dim i As Integer = FindKey(lines, start, finish, Key)
            If i >= 0 Then lines.RemoveAt(i) Else i = finish
            If Value IsNot Nothing Then lines.Insert(i, Key & "=" & Value)
        End If
        File.WriteAllLines(FileName, lines)
        Return True
    End Function

    ''' <summary>
    ''' Copies the path into the buffer when the file or folder exists (there are no short names
    ''' here). Returns its length, the size needed when the buffer is too small, or 0.
    ''' </summary>
    Public Shared Function GetShortPathName(ByVal LongPath As String, ByVal Buffer As StringBuilder, ByVal Size As Integer) As Integer
        If Not (File.Exists(LongPath) OrElse Directory.Exists(LongPath)) Then Return 0
        If LongPath.Length >= Size Then Return LongPath.Length + 1
        Buffer.Length = 0
        Buffer.Append(LongPath)
        Return LongPath.Length
    End Function

    Private Shared Function ReadValue(ByVal Section As String, ByVal Key As String, ByVal FileName As String) As String
        If Not File.Exists(FileName) Then Return Nothing
        Dim lines As New List(Of String)(File.ReadAllLines(FileName))
        Dim start As Integer = FindSection(lines, Section)
        If start < 0 Then Return Nothing
        Dim i As Integer = FindKey(lines, start, lines.Count, Key)
        If i < 0 Then Return Nothing
        Dim value As String = lines(i).Substring(lines(i).IndexOf("="c) + 1).Trim
        ' One pair of quotes around the value is dropped, as Windows does.
        If value.Length >= 2 AndAlso value.StartsWith("""") AndAlso value.EndsWith("""") Then value = value.Substring(1, value.Length - 2)
        Return value
    End Function

    ''' <summary>The line after the section's header, or -1.</summary>
    Private Shared Function FindSection(ByVal Lines As List(Of String), ByVal Section As String) As Integer
        For i As Integer = 0 To Lines.Count - 1
            If String.Equals(Lines(i).Trim, "[" & Section & "]", StringComparison.OrdinalIgnoreCase) Then Return i + 1
        Next
        Return -1
    End Function

    ''' <summary>The line of the key within the section that starts at Start, or -1.</summary>
    Private Shared Function FindKey(ByVal Lines As List(Of String), ByVal Start As Integer, ByVal Finish As Integer, ByVal Key As String) As Integer
        For i As Integer = Start To Finish - 1
            Dim line As String = Lines(i).Trim
            If line.StartsWith("[") Then Exit For
            Dim equals As Integer = line.IndexOf("="c)
            If equals > 0 AndAlso String.Equals(line.Substring(0, equals).Trim, Key, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

End Class
