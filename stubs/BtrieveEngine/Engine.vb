' A stand-in for the Btrieve engine (BTRCALL). This is NOT the real Btrieve / Pervasive engine:
' it is a small managed imitation, for machines that have no engine, that keeps data files in
' its own simple format (see DataFile.vb) and answers with the documented Btrieve status codes.
'
' Position blocks: a successful Open writes a handle id (Int32 at byte 0) and a signature
' (Int32 at byte 4) into the caller's 128-byte position block; the cursor of that handle lives
' in a table here. Close zeroes those 8 bytes. Any other block gives status 3 on file operations.

''' <summary>The one entry point, called the way BTRCALL is called.</summary>
Public NotInheritable Class Engine

    ''' <summary>One open handle: the file and the current position on it.</summary>
    Private Class Cursor
        Public Id As Integer
        Public File As DataFile
        Public ReadOnlyMode As Boolean
        ' Key path of the last positioning; -1 is physical order (steps).
        Public KeyPath As Integer = -1
        ' Physical address of the current record; 0 is no position. After a delete, or when
        ' another handle deletes the record, address and key stay as the place to go on from.
        Public Address As Integer
        ' Key value of the current record on KeyPath.
        Public Key As Byte()
    End Class

    Private Const Signature As Integer = &H45425453 ' "STBE"

    Private Shared ReadOnly Gate As New Object()
    Private Shared ReadOnly Files As New Dictionary(Of String, DataFile)
    Private Shared ReadOnly Cursors As New Dictionary(Of Integer, Cursor)
    Private Shared ReadOnly TransactionFiles As New List(Of DataFile)
    Private Shared ReadOnly ValidPageSizes As Integer() = {512, 1024, 1536, 2048, 2560, 3072, 3584, 4096, 8192, 16384}
    Private Shared nextCursorId As Integer = 1
    Private Shared inTransaction As Boolean

    Private Sub New()
    End Sub

    Public Shared Function BtrCall(op As Short, posBlock() As Byte, dataBuffer As IntPtr, ByRef dataLength As Integer, keyBuffer() As Byte, keyLength As Byte, keyNumber As Short) As Short
        SyncLock Gate
            Try
                Return Dispatch(op, posBlock, dataBuffer, dataLength, keyBuffer, keyNumber)
            Catch ex As IOException
                Return 2
            Catch ex As UnauthorizedAccessException
                Return 2
            End Try
        End SyncLock
    End Function

    Private Shared Function Dispatch(op As Short, posBlock() As Byte, dataBuffer As IntPtr, ByRef dataLength As Integer, keyBuffer() As Byte, keyNumber As Short) As Short
        If op < 0 Then Return 1
        ' Lock biases (+100 to +400) and the concurrent-transaction 1000 are dropped.
        Dim baseOp As Integer = (op Mod 1000) Mod 100

        Select Case baseOp
            Case 0 : Return OpenFile(posBlock, keyBuffer, keyNumber)
            Case 14 : Return CreateFile(dataBuffer, dataLength, keyBuffer, keyNumber)
            Case 19 : Return BeginTransaction()
            Case 20 : Return EndTransaction()
            Case 21 : Return AbortTransaction()
            Case 25 : Return StopAll()
            Case 26 : Return Version(dataBuffer, dataLength)
            ' Reset here only aborts a running transaction and leaves every handle of this process
            ' open, whereas the real engine's Reset also closes the client's files and releases
            ' its locks.
            Case 28
                If inTransaction Then AbortTransaction()
                Return 0
            Case 1 To 13, 15, 22, 23, 24, 27, 33, 34, 35, 44, 45
                ' operations on an open file, below
            Case Else
                ' Operations that are not listed, such as Set Owner, Create Index and the extended
                ' get, step and insert operations, answer status 1 here, where the real engine
                ' carries them out.
                Return 1
        End Select

        Dim cur As Cursor = FindCursor(posBlock)
        If cur Is Nothing Then Return 3
        Refresh(cur.File)

        Select Case baseOp
            Case 1
                CloseCursor(cur)
                Array.Clear(posBlock, 0, 8)
                Return 0
            Case 2 : Return Insert(cur, dataBuffer, dataLength, keyBuffer, keyNumber)
            Case 3 : Return Update(cur, dataBuffer, dataLength, keyBuffer, keyNumber)
            Case 4 : Return Delete(cur)
            Case 5 To 13 : Return GetByKey(cur, baseOp, dataBuffer, dataLength, keyBuffer, keyNumber)
            Case 15 : Return Stat(cur, dataBuffer, dataLength)
            Case 22 : Return GetPosition(cur, dataBuffer, dataLength)
            Case 23 : Return GetDirect(cur, dataBuffer, dataLength, keyBuffer, keyNumber)
            Case 24, 33, 34, 35 : Return StepTo(cur, baseOp, dataBuffer, dataLength)
            Case 27 : Return 0 ' no locks are held, so there is nothing to unlock
            Case 44 : Return GetByPercentage(cur, dataBuffer, dataLength, keyBuffer, keyNumber)
            Case 45 : Return FindPercentage(cur, dataBuffer, dataLength, keyNumber)
        End Select
        Return 1
    End Function

    ' ---- files and handles ----

    Private Shared Function OpenFile(posBlock() As Byte, keyBuffer() As Byte, mode As Short) As Short
        If posBlock Is Nothing OrElse posBlock.Length < 8 Then Return 3
        ' A block that still holds a handle is being reused: that handle can no longer be reached.
        Dim old As Cursor = FindCursor(posBlock)
        If old IsNot Nothing Then CloseCursor(old)

        Dim name As String = ReadName(keyBuffer)
        If name.Length = 0 Then Return 12
        Dim fullPath As String = ResolvePath(name)
        If Not File.Exists(fullPath) Then Return 12

        Dim df As DataFile = Nothing
        If Files.TryGetValue(fullPath, df) Then
            Refresh(df)
        Else
            df = New DataFile(fullPath)
            Dim status As Short = df.Load()
            If status <> 0 Then Return status
            Files(fullPath) = df
        End If

        Dim cur As New Cursor()
        cur.Id = nextCursorId
        nextCursorId += 1
        cur.File = df
        ' Only open mode -2 has an effect in this stub; exclusive mode (-4) and the other modes
        ' are accepted without being enforced. Owner names are never read, so a file gives no
        ' owner status, unlike in the real engine.
        cur.ReadOnlyMode = (mode = -2)
        Cursors(cur.Id) = cur
        df.OpenCount += 1
        Array.Copy(BitConverter.GetBytes(cur.Id), 0, posBlock, 0, 4)
        Array.Copy(BitConverter.GetBytes(Signature), 0, posBlock, 4, 4)
        Return 0
    End Function

    Private Shared Function FindCursor(posBlock() As Byte) As Cursor
        If posBlock Is Nothing OrElse posBlock.Length < 8 Then Return Nothing
        If BitConverter.ToInt32(posBlock, 4) <> Signature Then Return Nothing
        Dim cur As Cursor = Nothing
        Cursors.TryGetValue(BitConverter.ToInt32(posBlock, 0), cur)
        Return cur
    End Function

    Private Shared Sub CloseCursor(cur As Cursor)
        Cursors.Remove(cur.Id)
        cur.File.OpenCount -= 1
        ' A file changed in the running transaction stays until the transaction ends.
        If cur.File.OpenCount <= 0 AndAlso Not TransactionFiles.Contains(cur.File) Then ForgetFile(cur.File)
    End Sub

    Private Shared Sub ForgetFile(df As DataFile)
        Dim known As DataFile = Nothing
        If Files.TryGetValue(df.Path, known) AndAlso known Is df Then Files.Remove(df.Path)
    End Sub

    ''' <summary>Reloads a file that another process changed, unless this process has pending transaction changes in it.</summary>
    Private Shared Sub Refresh(df As DataFile)
        If TransactionFiles.Contains(df) Then Return
        If df.ChangedOnDisk() Then df.Load() ' on failure the loaded copy stays and it is tried again next time
    End Sub

    Private Shared Function StopAll() As Short
        If inTransaction Then AbortTransaction()
        For Each cur In New List(Of Cursor)(Cursors.Values)
            CloseCursor(cur)
        Next
        Files.Clear()
        Return 0
    End Function

    ''' <summary>The zero-terminated file name in the key buffer.</summary>
    Private Shared Function ReadName(keyBuffer() As Byte) As String
        If keyBuffer Is Nothing Then Return String.Empty
        Dim text As New StringBuilder()
        For Each b In keyBuffer
            If b = 0 Then Exit For
            text.Append(ChrW(b))
        Next
        Return text.ToString().Trim()
    End Function

    ''' <summary>
    ''' Makes a Windows-style name usable here: backslashes become the local separator, and when the
    ''' exact path does not exist each part is matched without regard to case.
    ''' </summary>
    Private Shared Function ResolvePath(name As String) As String
        If Path.DirectorySeparatorChar <> "\"c Then name = name.Replace("\"c, Path.DirectorySeparatorChar)
        Dim full As String = Path.GetFullPath(name)
        If File.Exists(full) OrElse Directory.Exists(full) Then Return full

        Dim root As String = Path.GetPathRoot(full)
        Dim current As String = root
        For Each part In full.Substring(root.Length).Split(New Char() {Path.DirectorySeparatorChar}, StringSplitOptions.RemoveEmptyEntries)
            Dim exact As String = Path.Combine(current, part)
            If Not File.Exists(exact) AndAlso Not Directory.Exists(exact) AndAlso Directory.Exists(current) Then
                For Each entry In Directory.GetFileSystemEntries(current)
                    If String.Equals(Path.GetFileName(entry), part, StringComparison.OrdinalIgnoreCase) Then
                        exact = entry
                        Exit For
                    End If
                Next
            End If
            current = exact
        Next
        Return current
    End Function

    ' ---- create and stat ----

    Private Shared Function CreateFile(dataBuffer As IntPtr, dataLength As Integer, keyBuffer() As Byte, keyNumber As Short) As Short
        If dataBuffer = IntPtr.Zero OrElse dataLength < 16 Then Return 22
        Dim spec As Byte() = ReadData(dataBuffer, dataLength)
        Dim recordLength As Integer = BitConverter.ToUInt16(spec, 0)
        Dim pageSize As Integer = BitConverter.ToInt16(spec, 2)
        Dim keyCount As Integer = spec(4)
        Dim flags As Integer = BitConverter.ToInt16(spec, 10)

        If Array.IndexOf(ValidPageSizes, pageSize) < 0 Then Return 24
        If keyCount > 119 Then Return 26
        ' Fixed records must fit a page unless the file has variable-length (&H1) or compressed (&H8) records.
        If recordLength < 4 OrElse ((flags And (&H1 Or &H8)) = 0 AndAlso recordLength > pageSize - 6) Then Return 28

        Dim segments As New List(Of SegmentSpec)
        Dim offset As Integer = 16
        For k As Integer = 0 To keyCount - 1
            Dim keyLength As Integer = 0
            Do
                If offset + 16 > spec.Length Then Return 22
                Dim seg As SegmentSpec = SegmentSpec.Read(spec, offset)
                offset += 16
                Dim status As Short = CheckSegment(seg, recordLength)
                If status <> 0 Then Return status
                keyLength += seg.Length
                If keyLength > 255 Then Return 29
                segments.Add(seg)
            Loop While (segments(segments.Count - 1).Flags And &H10) <> 0
        Next

        Dim name As String = ReadName(keyBuffer)
        If name.Length = 0 Then Return 25
        Dim fullPath As String = ResolvePath(name)
        If keyNumber = -1 AndAlso File.Exists(fullPath) Then Return 59

        Dim df As New DataFile(fullPath)
        df.RecordLength = recordLength
        df.PageSize = pageSize
        df.Flags = flags
        df.Keys = DataFile.BuildKeys(segments)
        Try
            df.Save()
        Catch ex As IOException
            Return 25
        Catch ex As UnauthorizedAccessException
            Return 25
        End Try
        ' Handles already open on that file now see the new, empty file.
        Dim known As DataFile = Nothing
        If Files.TryGetValue(fullPath, known) Then known.Load()
        Return 0
    End Function

    Private Shared Function CheckSegment(seg As SegmentSpec, recordLength As Integer) As Short
        If seg.Length < 1 Then Return 29
        If seg.Position < 1 OrElse seg.Position + seg.Length - 1 > recordLength Then Return 27
        If (seg.Flags And &H100) = 0 Then Return 0
        Dim allowed As Integer() = Nothing
        Select Case seg.DataType
            Case 1 : allowed = {1, 2, 4, 8}       ' integer
            Case 2 : allowed = {4, 8}             ' float
            Case 3, 4 : allowed = {4}             ' date, time
            Case 7 : allowed = {1, 2}             ' logical
            Case 15 : allowed = {2, 4, 8}         ' autoincrement
        End Select
        If allowed IsNot Nothing AndAlso Array.IndexOf(allowed, seg.Length) < 0 Then Return 29
        Return 0
    End Function

    Private Shared Function Stat(cur As Cursor, dataBuffer As IntPtr, ByRef dataLength As Integer) As Short
        Dim df As DataFile = cur.File
        Dim size As Integer = 16 + 16 * df.SegmentCount
        If dataBuffer = IntPtr.Zero OrElse dataLength < size Then Return 22
        Dim buffer(size - 1) As Byte
        Array.Copy(BitConverter.GetBytes(CUShort(df.RecordLength)), 0, buffer, 0, 2)
        Array.Copy(BitConverter.GetBytes(CShort(df.PageSize)), 0, buffer, 2, 2)
        buffer(4) = CByte(df.Keys.Count)
        buffer(5) = &H60
        Array.Copy(BitConverter.GetBytes(df.Records.Count), 0, buffer, 6, 4)
        Array.Copy(BitConverter.GetBytes(CShort(df.Flags)), 0, buffer, 10, 2)
        Dim offset As Integer = 16
        For k As Integer = 0 To df.Keys.Count - 1
            Dim unique As Integer = df.Keys(k).UniqueValues()
            For Each seg In df.Keys(k).Segments
                seg.WriteTo(buffer, offset, k, unique)
                offset += 16
            Next
        Next
        Marshal.Copy(buffer, 0, dataBuffer, size)
        dataLength = size
        Return 0
    End Function

    Private Shared Function Version(dataBuffer As IntPtr, ByRef dataLength As Integer) As Short
        If dataBuffer = IntPtr.Zero OrElse dataLength < 15 Then Return 22
        ' This stub writes fixed bytes into the version buffer and no other engine entries, where
        ' the real engine reports the versions of the components that are actually installed.
        Dim buffer(14) As Byte
        Array.Copy(BitConverter.GetBytes(CShort(6)), 0, buffer, 0, 2)
        Array.Copy(BitConverter.GetBytes(CShort(15)), 0, buffer, 2, 2)
        buffer(4) = AscW("N"c)
        buffer(9) = AscW(" "c)
        buffer(14) = AscW(" "c)
        Marshal.Copy(buffer, 0, dataBuffer, 15)
        dataLength = 15
        Return 0
    End Function

    ' ---- changes ----

    Private Shared Function Insert(cur As Cursor, dataBuffer As IntPtr, ByRef dataLength As Integer, keyBuffer() As Byte, keyNumber As Short) As Short
        Dim df As DataFile = cur.File
        If cur.ReadOnlyMode Then Return 46
        If df.Keys.Count > 0 AndAlso (keyNumber < -1 OrElse keyNumber >= df.Keys.Count) Then Return 6
        If dataBuffer = IntPtr.Zero OrElse dataLength < df.RecordLength Then Return 22
        Dim record As Byte() = ReadData(dataBuffer, dataLength)

        If FillAutoIncrement(df, record) Then Marshal.Copy(record, 0, dataBuffer, record.Length)
        For Each key In df.Keys
            If Not key.AllowsDuplicates AndAlso key.HasOther(record, 0) Then Return 5
        Next

        Touch(df)
        Dim address As Integer = df.NextAddress
        df.NextAddress += 1
        df.AddRecord(address, record)
        Dim status As Short = Persist(df)

        ' Key number -1 inserts without changing the position.
        If keyNumber >= 0 AndAlso keyNumber < df.Keys.Count Then
            SetCurrent(cur, address, keyNumber, record, keyBuffer)
        ElseIf df.Keys.Count = 0 Then
            SetCurrent(cur, address, -1, record, Nothing)
        End If
        Return status
    End Function

    Private Shared Function Update(cur As Cursor, dataBuffer As IntPtr, ByRef dataLength As Integer, keyBuffer() As Byte, keyNumber As Short) As Short
        Dim df As DataFile = cur.File
        If cur.ReadOnlyMode Then Return 46
        Dim old As Byte() = Nothing
        If cur.Address = 0 OrElse Not df.Records.TryGetValue(cur.Address, old) Then Return 8
        If df.Keys.Count > 0 AndAlso (keyNumber < -1 OrElse keyNumber >= df.Keys.Count) Then Return 6
        If dataBuffer = IntPtr.Zero OrElse dataLength < df.RecordLength Then Return 22
        Dim record As Byte() = ReadData(dataBuffer, dataLength)

        For Each key In df.Keys
            If Not key.Modifiable AndAlso key.Compare(key.Extract(old), key.Extract(record)) <> 0 Then Return 10
            If Not key.AllowsDuplicates AndAlso key.HasOther(record, cur.Address) Then Return 5
        Next

        Touch(df)
        df.ReplaceRecord(cur.Address, record)
        Dim status As Short = Persist(df)
        If cur.KeyPath >= 0 Then cur.Key = df.Keys(cur.KeyPath).Extract(record)
        If keyNumber >= 0 AndAlso keyNumber < df.Keys.Count Then CopyKey(df.Keys(keyNumber).Extract(record), keyBuffer)
        Return status
    End Function

    Private Shared Function Delete(cur As Cursor) As Short
        Dim df As DataFile = cur.File
        If cur.ReadOnlyMode Then Return 46
        If cur.Address = 0 OrElse Not df.Records.ContainsKey(cur.Address) Then Return 8
        Touch(df)
        df.RemoveRecord(cur.Address)
        ' The cursor keeps the deleted record's address and key, so Next and Previous go on from there.
        Return Persist(df)
    End Function

    ''' <summary>Gives every zero autoincrement segment the highest value in the file plus one.</summary>
    Private Shared Function FillAutoIncrement(df As DataFile, record As Byte()) As Boolean
        Dim changed As Boolean = False
        For Each key In df.Keys
            For Each seg In key.Segments
                If seg.CompareType <> 15 Then Continue For
                Dim start As Integer = seg.Position - 1
                If ReadSigned(record, start, seg.Length) <> 0 Then Continue For
                Dim highest As Long = 0
                For Each other In df.Records.Values
                    highest = Math.Max(highest, ReadSigned(other, start, seg.Length))
                Next
                Dim value As Byte() = BitConverter.GetBytes(highest + 1)
                Array.Copy(value, 0, record, start, seg.Length)
                changed = True
            Next
        Next
        Return changed
    End Function

    Private Shared Function ReadSigned(record As Byte(), start As Integer, length As Integer) As Long
        If start + length > record.Length Then Return 0
        Select Case length
            Case 2 : Return BitConverter.ToInt16(record, start)
            Case 4 : Return BitConverter.ToInt32(record, start)
            Case 8 : Return BitConverter.ToInt64(record, start)
        End Select
        Return 0
    End Function

    ''' <summary>Within a transaction, keeps the file's state at begin before its first change.</summary>
    Private Shared Sub Touch(df As DataFile)
        If inTransaction AndAlso Not TransactionFiles.Contains(df) Then
            df.TakeSnapshot()
            TransactionFiles.Add(df)
        End If
    End Sub

    ''' <summary>Writes the file through to disk, or leaves it to End Transaction.</summary>
    Private Shared Function Persist(df As DataFile) As Short
        If inTransaction Then Return 0
        Try
            df.Save()
        Catch ex As IOException
            Return 2
        Catch ex As UnauthorizedAccessException
            Return 2
        End Try
        Return 0
    End Function

    ' ---- transactions (one per process) ----

    Private Shared Function BeginTransaction() As Short
        If inTransaction Then Return 37
        inTransaction = True
        TransactionFiles.Clear()
        Return 0
    End Function

    Private Shared Function EndTransaction() As Short
        If Not inTransaction Then Return 39
        Dim status As Short = 0
        For Each df In TransactionFiles
            df.DropSnapshot()
            Try
                df.Save()
            Catch ex As IOException
                status = 2
            Catch ex As UnauthorizedAccessException
                status = 2
            End Try
        Next
        FinishTransaction()
        Return status
    End Function

    Private Shared Function AbortTransaction() As Short
        If Not inTransaction Then Return 39
        For Each df In TransactionFiles
            df.RestoreSnapshot()
        Next
        FinishTransaction()
        Return 0
    End Function

    Private Shared Sub FinishTransaction()
        inTransaction = False
        Dim changed As New List(Of DataFile)(TransactionFiles)
        TransactionFiles.Clear()
        For Each df In changed
            If df.OpenCount <= 0 Then ForgetFile(df)
        Next
    End Sub

    ' ---- retrieval ----

    Private Shared Function GetByKey(cur As Cursor, baseOp As Integer, dataBuffer As IntPtr, ByRef dataLength As Integer, keyBuffer() As Byte, keyNumber As Short) As Short
        Dim df As DataFile = cur.File
        If keyNumber < 0 OrElse keyNumber >= df.Keys.Count Then Return 6
        Dim key As KeySpec = df.Keys(keyNumber)
        Dim entries As List(Of IndexEntry) = key.Entries
        Dim i As Integer

        Select Case baseOp
            Case 12 ' first
                i = 0
            Case 13 ' last
                i = entries.Count - 1
            Case 6, 7 ' next, previous
                If cur.Address = 0 Then Return 8
                If cur.KeyPath <> keyNumber Then
                    If cur.KeyPath >= 0 Then Return 7
                    ' After a step or a direct get, go on from the current record on this key.
                    Dim record As Byte() = Nothing
                    If Not df.Records.TryGetValue(cur.Address, record) Then Return 8
                    cur.Key = key.Extract(record)
                    cur.KeyPath = keyNumber
                End If
                If baseOp = 6 Then
                    i = key.Locate(cur.Key, cur.Address, True)
                Else
                    i = key.Locate(cur.Key, cur.Address, False) - 1
                End If
            Case Else ' 5 equal, 8 greater, 9 greater or equal, 10 less, 11 less or equal
                Dim seek As Byte() = key.FromBuffer(keyBuffer)
                Select Case baseOp
                    Case 5
                        i = key.LowerBound(seek, False)
                        If i >= entries.Count OrElse key.Compare(entries(i).Key, seek) <> 0 Then Return 4
                    Case 8 : i = key.LowerBound(seek, True)
                    Case 9 : i = key.LowerBound(seek, False)
                    Case 10 : i = key.LowerBound(seek, False) - 1
                    Case 11 : i = key.LowerBound(seek, True) - 1
                End Select
        End Select

        If i < 0 OrElse i >= entries.Count Then Return 9
        Return Deliver(cur, entries(i).Address, keyNumber, dataBuffer, dataLength, keyBuffer)
    End Function

    Private Shared Function StepTo(cur As Cursor, baseOp As Integer, dataBuffer As IntPtr, ByRef dataLength As Integer) As Short
        Dim physical As List(Of Integer) = cur.File.Physical
        Dim i As Integer
        Select Case baseOp
            Case 33 : i = 0
            Case 34 : i = physical.Count - 1
            Case Else
                If cur.Address = 0 Then Return 8
                Dim j As Integer = physical.BinarySearch(cur.Address)
                If baseOp = 24 Then
                    i = If(j >= 0, j + 1, Not j)
                Else
                    i = If(j >= 0, j - 1, (Not j) - 1)
                End If
        End Select
        If i < 0 OrElse i >= physical.Count Then Return 9
        Return Deliver(cur, physical(i), -1, dataBuffer, dataLength, Nothing)
    End Function

    Private Shared Function GetPosition(cur As Cursor, dataBuffer As IntPtr, ByRef dataLength As Integer) As Short
        If cur.Address = 0 OrElse Not cur.File.Records.ContainsKey(cur.Address) Then Return 8
        If dataBuffer = IntPtr.Zero OrElse dataLength < 4 Then Return 22
        Marshal.WriteInt32(dataBuffer, 0, cur.Address)
        dataLength = 4
        Return 0
    End Function

    Private Shared Function GetDirect(cur As Cursor, dataBuffer As IntPtr, ByRef dataLength As Integer, keyBuffer() As Byte, keyNumber As Short) As Short
        If dataBuffer = IntPtr.Zero OrElse dataLength < 4 Then Return 22
        If keyNumber < -1 OrElse keyNumber >= cur.File.Keys.Count Then Return 6
        Dim address As Integer = Marshal.ReadInt32(dataBuffer, 0)
        If Not cur.File.Records.ContainsKey(address) Then Return 43
        Return Deliver(cur, address, keyNumber, dataBuffer, dataLength, keyBuffer)
    End Function

    ''' <summary>Int16 at 0 of the data buffer is hundredths of a percent; key -1 is physical order.</summary>
    Private Shared Function GetByPercentage(cur As Cursor, dataBuffer As IntPtr, ByRef dataLength As Integer, keyBuffer() As Byte, keyNumber As Short) As Short
        Dim df As DataFile = cur.File
        If dataBuffer = IntPtr.Zero OrElse dataLength < 2 Then Return 22
        If keyNumber < -1 OrElse keyNumber >= df.Keys.Count Then Return 6
        Dim percent As Integer = Marshal.ReadInt16(dataBuffer, 0)
        If percent < 0 OrElse percent > 10000 Then Return 1
        Dim total As Integer = If(keyNumber = -1, df.Physical.Count, df.Keys(keyNumber).Entries.Count)
        If total = 0 Then Return 9
        Dim i As Integer = CInt((CLng(percent) * total + 5000) \ 10000)
        If i >= total Then i = total - 1
        Dim address As Integer = If(keyNumber = -1, df.Physical(i), df.Keys(keyNumber).Entries(i).Address)
        Return Deliver(cur, address, keyNumber, dataBuffer, dataLength, keyBuffer)
    End Function

    ''' <summary>Writes the current record's place as Int16 hundredths of a percent at 0 of the data buffer.</summary>
    Private Shared Function FindPercentage(cur As Cursor, dataBuffer As IntPtr, ByRef dataLength As Integer, keyNumber As Short) As Short
        Dim df As DataFile = cur.File
        Dim record As Byte() = Nothing
        If cur.Address = 0 OrElse Not df.Records.TryGetValue(cur.Address, record) Then Return 8
        If dataBuffer = IntPtr.Zero OrElse dataLength < 2 Then Return 22
        If keyNumber < -1 OrElse keyNumber >= df.Keys.Count Then Return 6
        Dim i, total As Integer
        If keyNumber = -1 Then
            i = df.Physical.BinarySearch(cur.Address)
            total = df.Physical.Count
        Else
            Dim key As KeySpec = df.Keys(keyNumber)
            i = key.Locate(key.Extract(record), cur.Address, False)
            total = key.Entries.Count
        End If
        If total = 0 Then Return 9
        i = Math.Max(0, Math.Min(i, total - 1))
        Marshal.WriteInt16(dataBuffer, 0, CShort(CLng(i) * 10000 \ total))
        dataLength = 2
        Return 0
    End Function

    ''' <summary>Makes a record current on a key path (-1 physical) and hands it and its key to the caller.</summary>
    Private Shared Function Deliver(cur As Cursor, address As Integer, keyPath As Integer, dataBuffer As IntPtr, ByRef dataLength As Integer, keyBuffer() As Byte) As Short
        Dim record As Byte() = cur.File.Records(address)
        SetCurrent(cur, address, keyPath, record, keyBuffer)
        If dataBuffer = IntPtr.Zero Then Return 22
        ' A buffer too small gets what fits, and status 22.
        Dim count As Integer = record.Length
        Dim status As Short = 0
        If count > dataLength Then
            count = Math.Max(0, dataLength)
            status = 22
        End If
        If count > 0 Then Marshal.Copy(record, 0, dataBuffer, count)
        dataLength = count
        Return status
    End Function

    Private Shared Sub SetCurrent(cur As Cursor, address As Integer, keyPath As Integer, record As Byte(), keyBuffer() As Byte)
        cur.Address = address
        cur.KeyPath = keyPath
        If keyPath >= 0 Then
            cur.Key = cur.File.Keys(keyPath).Extract(record)
            CopyKey(cur.Key, keyBuffer)
        Else
            cur.Key = Nothing
        End If
    End Sub

    Private Shared Sub CopyKey(key As Byte(), keyBuffer() As Byte)
        If keyBuffer Is Nothing Then Return
        Array.Copy(key, keyBuffer, Math.Min(key.Length, keyBuffer.Length))
    End Sub

    Private Shared Function ReadData(dataBuffer As IntPtr, dataLength As Integer) As Byte()
        Dim bytes(dataLength - 1) As Byte
        If dataLength > 0 Then Marshal.Copy(dataBuffer, bytes, 0, dataLength)
        Return bytes
    End Function

End Class
