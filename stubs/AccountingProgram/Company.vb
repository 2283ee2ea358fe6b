' A stand-in for the accounting program, which makes and registers companies. This is NOT the real
' program: it makes an empty company folder the way the program would (every data file that PawCom2
' and the AvaTax program open, made through the Btrieve engine stand-in's Create, and VERSION.TXT),
' and on request lists the folder where the company pickers look. It writes no records: records go
' in through PawCom2's own record classes.
Imports Microsoft.Win32

''' <summary>Makes a company folder, and registers it for the company pickers.</summary>
Public NotInheritable Class Company

    ''' <summary>
    ''' The version the files are laid out for: "30.1" reads as data version 27.1, where amounts take
    ''' 20 bytes.
    ''' </summary>
    Public Const VersionText As String = "30.1"

    ''' <summary>
    ''' The registry key (under HKEY_CURRENT_USER, PawCom2's My.Resources.USERS) whose "Network"
    ''' subkey PawCom2's company list needs before it reads the network branch or UserData.ini.
    ''' </summary>
    Public Const UsersKey As String = "Software\Pegasus\Common\Users"

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Makes the folder (if needed) with empty data files and VERSION.TXT. A data file that is
    ''' already there is not overwritten: the call fails with an IOException naming it.
    ''' </summary>
    Public Shared Sub Create(ByVal folder As String)
        Directory.CreateDirectory(folder)

        ' Each key is "offset:length:type" per segment, segments joined by ";", with the offset
        ' counted from 0 and the type i (integer), d (date) or z (zero-terminated string). Record
        ' lengths are those of the record classes at data version 27.1. Keys that no caller seeks
        ' index other fields of the record, so that the keys callers use keep their numbers.
        MakeFile(folder, "COMPANY.DAT", 458, "0:40:z")
        ' Customers: the index on key 1 (the job list) and key 4 (the AvaTax program).
        MakeFile(folder, "CUSTOMER.DAT", 1788, "0:21:z", "21:4:i", "25:40:z", "65:21:z", "21:4:i")
        MakeFile(folder, "VENDOR.DAT", 66, "0:21:z")
        MakeFile(folder, "LINEITEM.DAT", 61, "0:21:z", "25:31:z", "21:4:i")
        MakeFile(folder, "CHART.DAT", 2519, "0:21:z", "25:31:z", "56:2:i", "21:4:i")
        ' Headers: NRecord on key 1, Reference on key 4, and journal, period and reference on key 7.
        MakeFile(folder, "JRNLHDR.DAT", 589, "37:4:d", "0:4:i", "33:4:i", "51:21:z", "8:21:z", "93:21:z", "72:21:z",
                 "4:2:i;6:2:i;8:21:z")
        ' Rows: NRecord on key 0, NRecord and line number on key 1.
        MakeFile(folder, "JRNLROW.DAT", 319, "0:4:i", "0:4:i;4:2:i")
        ' The general file holds records of several kinds, told apart by the Int16 at 0; it is long
        ' enough for the longest that PawCom2 knows (DefaultVendorData, 8116 bytes).
        MakeFile(folder, "GENERAL.DAT", 8192, "0:2:i")
        MakeFile(folder, "TAXCODE.DAT", 107, "0:9:z")
        MakeFile(folder, "TAXAUTH.DAT", 13, "0:9:z")
        MakeFile(folder, "JOBS.DAT", 62, "0:21:z")
        MakeFile(folder, "PHASE.DAT", 99, "0:21:z")
        MakeFile(folder, "COSTCODE.DAT", 57, "0:21:z")
        ' Addresses: vendor and address type on key 1, customer and address type on key 2.
        MakeFile(folder, "ADDRESS.DAT", 261, "0:4:i", "8:4:i;12:4:i", "4:4:i;12:4:i")
        MakeFile(folder, "AFLOCAT.DAT", 35, "0:4:i;4:31:z")
        ' Employees: ID, name, last and first name, and the index on key 4.
        MakeFile(folder, "EMPLOYEE.DAT", 2400, "0:21:z", "41:46:z", "1416:21:z", "1437:16:z", "21:4:i")
        ' No class reads unit conversions; the company search only looks for the file.
        MakeFile(folder, "UNITCONV.DAT", 64, "0:21:z")

        File.WriteAllText(Path.Combine(folder, "VERSION.TXT"), VersionText & vbCrLf)
    End Sub

    ''' <summary>
    ''' Lists the folder where the pickers look: an Open History entry with a file of the folder
    ''' (the AvaTax program's picker), a value of the network branch, and the next free CompanyID
    ''' line of [SystemSetup] in UserData.ini in the HOMEDRIVE folder, skipped when that variable is
    ''' not set (PawCom2's company list). Name names the entry and the value.
    ''' </summary>
    Public Shared Sub Register(ByVal folder As String, ByVal name As String)
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Peachtree\Version\" & VersionText & "\Open History\" & name)
            key.SetValue("File", folder & "\COMPANY.DAT")
        End Using
        Registry.CurrentUser.CreateSubKey(UsersKey & "\Network").Close()
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Pegasus\Common\SystemSetup\Companies\Network\Local")
            key.SetValue(name, folder)
        End Using

        Dim drive As String = Environment.GetEnvironmentVariable("HOMEDRIVE")
        If String.IsNullOrEmpty(drive) Then Return
        Dim ini As String = Path.Combine(drive, "UserData.ini")
        Dim lines As New List(Of String)
        If File.Exists(ini) Then lines.AddRange(File.ReadAllLines(ini))
        If lines.Exists(Function(l) l.EndsWith("=" & folder)) Then Return
        Dim section As Integer = lines.FindIndex(Function(l) l.Trim.Equals("[SystemSetup]", StringComparison.OrdinalIgnoreCase))
        If section < 0 Then
            lines.Add("[SystemSetup]")
            section = lines.Count - 1
        End If
        Dim n As Integer = 0
        While lines.Exists(Function(l) l.StartsWith("CompanyID" & n & "=", StringComparison.OrdinalIgnoreCase))
            n += 1
        End While
        lines.Insert(section + 1, "CompanyID" & n & "=" & folder)
        File.WriteAllLines(ini, lines)
    End Sub

    ''' <summary>
    ''' Creates one data file through the engine's Create (operation 14), refusing to replace a
    ''' file that exists. Every key allows duplicates and may change on update.
    ''' </summary>
    Private Shared Sub MakeFile(ByVal folder As String, ByVal name As String, ByVal recordLength As Integer, ByVal ParamArray keys() As String)
        Dim segments As New List(Of String())
        Dim keyNumbers As New List(Of Integer)
        For k As Integer = 0 To keys.Length - 1
            For Each segment As String In keys(k).Split(";"c)
                segments.Add(segment.Split(":"c))
                keyNumbers.Add(k)
            Next
        Next

        ' The smallest page that holds a record with its 6 bytes of page overhead.
        Dim pageSize As Integer = 512
        While pageSize < recordLength + 6
            pageSize *= 2
        End While

        Dim spec(16 + 16 * segments.Count - 1) As Byte
        Array.Copy(BitConverter.GetBytes(CUShort(recordLength)), 0, spec, 0, 2)
        Array.Copy(BitConverter.GetBytes(CShort(pageSize)), 0, spec, 2, 2)
        spec(4) = CByte(keys.Length)
        For s As Integer = 0 To segments.Count - 1
            Dim at As Integer = 16 + 16 * s
            ' Duplicates, modifiable and extended type; segmented when the next segment is the same key's.
            Dim flags As Integer = &H103
            If s < segments.Count - 1 AndAlso keyNumbers(s + 1) = keyNumbers(s) Then flags = flags Or &H10
            Array.Copy(BitConverter.GetBytes(CShort(CInt(segments(s)(0)) + 1)), 0, spec, at, 2)
            Array.Copy(BitConverter.GetBytes(CShort(segments(s)(1))), 0, spec, at + 2, 2)
            Array.Copy(BitConverter.GetBytes(CShort(flags)), 0, spec, at + 4, 2)
            spec(at + 10) = CByte(If(segments(s)(2) = "i", 1, If(segments(s)(2) = "d", 3, 11)))
            spec(at + 14) = CByte(keyNumbers(s))
        Next

        Dim fileName As String = Path.Combine(folder, name)
        Dim keyBuffer(fileName.Length) As Byte
        For i As Integer = 0 To fileName.Length - 1
            keyBuffer(i) = CByte(AscW(fileName(i)) And &HFF)
        Next

        Dim data As IntPtr = Marshal.AllocHGlobal(spec.Length)
        Try
            Marshal.Copy(spec, 0, data, spec.Length)
            Dim length As Integer = spec.Length
            Dim status As Short = BtrieveEngine.Engine.BtrCall(14, New Byte(127) {}, data, length, keyBuffer, 255, -1)
            If status <> 0 Then Throw New IOException("Could not create " & fileName & ". Status = " & status)
        Finally
            Marshal.FreeHGlobal(data)
        End Try
    End Sub

End Class
