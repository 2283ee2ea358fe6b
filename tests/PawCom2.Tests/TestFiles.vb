Imports System.Runtime.InteropServices

' The tests share the library's slot table and licence state, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Data files for the tests, made through the engine stand-in's create operation (14).
''' </summary>
Friend Module TestFiles

    ''' <summary>
    ''' A new empty folder holding a VERSION.TXT (30.1 is data version 27.1).
    ''' </summary>
    Function NewFolder(Optional ByVal VersionText As String = "30.1") As String
        Dim folder As String = Path.Combine(Path.GetTempPath, "pawcom2-tests", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "VERSION.TXT"), VersionText & vbCrLf)
        Return folder
    End Function

    ''' <summary>
    ''' Creates a data file. Each segment is {key number, 0-based position, length, flags, extended type};
    ''' segments of one key follow each other, all but the last flagged &amp;H10.
    ''' </summary>
    Function CreateFile(ByVal FileName As String, ByVal RecordLength As Short, ByVal ParamArray Segments As Short()()) As Short
        Dim spec(16 + 16 * Segments.Length - 1) As Byte
        Dim keys As New HashSet(Of Short)
        BitConverter.GetBytes(RecordLength).CopyTo(spec, 0)
        ' The smallest page that holds the record.
        BitConverter.GetBytes(CShort({512, 1024, 2048, 4096, 8192, 16384}.First(Function(p) p >= RecordLength + 6))).CopyTo(spec, 2)
        For i As Integer = 0 To Segments.Length - 1
            Dim s As Short() = Segments(i)
            keys.Add(s(0))
            BitConverter.GetBytes(CShort(s(1) + 1)).CopyTo(spec, 16 + 16 * i)
            BitConverter.GetBytes(s(2)).CopyTo(spec, 18 + 16 * i)
            BitConverter.GetBytes(CShort(s(3) Or &H100)).CopyTo(spec, 20 + 16 * i)
            spec(26 + 16 * i) = CByte(s(4))
            spec(30 + 16 * i) = CByte(s(0))
        Next
        spec(4) = CByte(keys.Count)
        Dim data As IntPtr = Marshal.AllocHGlobal(spec.Length)
        Try
            Marshal.Copy(spec, 0, data, spec.Length)
            Dim name(254) As Byte
            System.Text.Encoding.ASCII.GetBytes(FileName).CopyTo(name, 0)
            Return BtrieveEngine.Engine.BtrCall(14, New Byte(127) {}, data, spec.Length, name, 255, 0)
        Finally
            Marshal.FreeHGlobal(data)
        End Try
    End Function

    ''' <summary>
    ''' Runs a test body with the library registered, as only a test may do.
    ''' </summary>
    Sub Licensed(ByVal Body As Action)
        PawCom2.Globals.RegisteredState = True
        Try
            Body()
        Finally
            PawCom2.Globals.RegisteredState = False
        End Try
    End Sub

End Module
