' Reads the first line of a status file and turns it into a numeric version and a description,
' returned through the two ByRef parameters of ParseStatusFile. The line is read as a number, and
' the range of that number picks one of three rules for the version. The third rule also splits
' the line into a version and a code, and the code picks the description. ReadSettingValue is
' separate: it fills a 256-character buffer through BtrieveNative and shares no state with the
' parser.
Imports System.IO

Module StatusFileParser

    Public Sub ParseStatusFile(ByVal fileName As String, ByRef description As String, ByRef version As Double)
        Dim code As Integer, _
            line As String = String.Empty, filePath As String, _
            value As Double
        ' The name is upper-cased first, so both the suffix test and the path that is opened use
        ' the upper-case form.
        filePath = fileName.ToUpper
        If filePath.EndsWith(StringResolver.GetString(1733376059)) = False Then filePath = filePath & StringResolver.GetString(1733376013)
        ' Any failure to open or read the file, such as a missing file, goes to the Catch, which
        ' sets fallback outputs and returns without parsing.
        Try
            Dim reader As StreamReader
            reader = New StreamReader(filePath)
            line = reader.ReadLine
            reader.Close()
        Catch
            description = StringResolver.GetString(1733376030) : version = 0
            Exit Sub
        End Try
        ' ReadLine gives Nothing for an empty file, and replacing it with an empty string keeps
        ' StartsWith from throwing.
        If line Is Nothing Then line = String.Empty
        If line.StartsWith(StringResolver.GetString(1733381842)) Then line = line.Substring(1)
        value = Val(line)
        ' An empty file leaves the line empty, so Val gives 0 and version -4; 8.0
        ' gives 4.0.
        If value < 8.6 Then
            version = (value - 4) : description = StringResolver.GetString(1733376110) 'BC
        ElseIf value < 9 Then
            ' A value of 8.6 gives 5.0 here, while a value just under 8.6 gives just under 4.6
            ' from the branch above.
            version = (value - 3.6) : description = StringResolver.GetString(1733376110)
        Else
            ' For the line "24.203", the first two characters give 21, which becomes the year
            ' 2014, and the text after the third character gives the code 203.
            version = Val(line.Substring(0, 2)) - 3
            If version >= 10 Then version = version + 1993   'try doing in a manner that works from 2003 to 3003
            code = CInt(Val(line.Substring(3)))
            If version < 15 And (code = 11 Or code = 12) Then code = code - 10
            ' For 2014 and later, a code over 200 adds 0.2 to the version and loses 200, and a
            ' code from 101 to 200 loses 100, so 2014 with code 203 becomes 2014.2 with code 3.
            If version >= 2014 And code > 200 Then
                version = version + 0.2
                code = code - 200
            ElseIf version >= 2014 And code > 100 Then
                code = code - 100
            End If
            ' Codes 54 and 55 also set the version to 11.5, and an unlisted code is appended as
            ' digits to the description.
            Select Case code
                Case 0 : description = StringResolver.GetString(1733376065)
                Case 1, 61 : description = StringResolver.GetString(1733376110)
                Case 2, 62 : description = StringResolver.GetString(1733376086)
                Case 3
                    description = StringResolver.GetString(1733376423)
                Case 4
                    description = StringResolver.GetString(1733376437)
                Case 5
                    description = StringResolver.GetString(1733376393)
                Case 6
                    description = StringResolver.GetString(1733376410)

                Case 10
                    description = StringResolver.GetString(1733376493)
                Case 11
                    description = StringResolver.GetString(1733376510)


                Case 54
                    description = StringResolver.GetString(1733376437) : version = 11.5 'AC equivalent of 1SC
                Case 55
                    description = StringResolver.GetString(1733376393) : version = 11.5 'AC equivalent of 2SC
                Case Else
                    description = StringResolver.GetString(1733376460) & CStr(code)
            End Select
            ' Versions below 1000 have not been turned into years, and they are wrapped between
            ' two resolved strings; year versions are appended with a different prefix.
            If version < 1000 Then
                description = description & StringResolver.GetString(1733376476) & version & StringResolver.GetString(1733394225)
            Else
                description = description & StringResolver.GetString(1733376294) & version 'no deviations in 1,000 or more year treaties
            End If
        End If
    End Sub

    Friend Function ReadSettingValue(ByVal fileName As String) As String
        Dim buffer As System.Text.StringBuilder
        Dim length As Integer
        Dim capacity As Integer

        buffer = New System.Text.StringBuilder(256)
        capacity = buffer.Capacity
        ' The call fills the buffer up to its capacity, and a returned length of 0 makes the
        ' function return an empty string.
        length = BtrieveNative.GetPrivateProfileString(fileName, buffer, capacity)
        If length <> 0 Then
            ReadSettingValue = buffer.ToString
        Else
            ReadSettingValue = String.Empty
        End If

    End Function

End Module
