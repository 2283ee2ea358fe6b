' Part of the stand-in for the Btrieve engine (BTRCALL); this is not the real engine.
' This file holds one data file in memory: its key segments, its key indexes, its records and
' the stand-in's own on-disk format.
'
' On-disk format (little-endian):
'   header, 32 bytes: magic "BTRVSTB1", record length UInt16, page size Int16, file flags Int16,
'   key count Int16, segment count Int16, next record address Int32, record count Int32, 6 zero bytes;
'   then one 16-byte segment spec per key segment in the Stat layout (key number at byte 14);
'   then each record: physical address Int32, length Int32, the record bytes.

''' <summary>One key segment, as Create takes it and Stat gives it back.</summary>
Friend Class SegmentSpec
    Public Position As Integer ' 1-based, as Btrieve stores it
    Public Length As Integer
    Public Flags As Integer
    Public DataType As Integer
    Public NullValue As Byte
    Public Acs As Byte

    ''' <summary>
    ''' The type the segment is compared by: the extended type when flag &amp;H100 is set, otherwise
    ''' unsigned binary for the binary flag &amp;H4, otherwise string.
    ''' </summary>
    Public ReadOnly Property CompareType As Integer
        Get
            If (Flags And &H100) <> 0 Then Return DataType
            If (Flags And &H4) <> 0 Then Return 14
            Return 0
        End Get
    End Property

    Public Shared Function Read(bytes As Byte(), offset As Integer) As SegmentSpec
        Dim seg As New SegmentSpec()
        seg.Position = BitConverter.ToInt16(bytes, offset)
        seg.Length = BitConverter.ToInt16(bytes, offset + 2)
        seg.Flags = BitConverter.ToInt16(bytes, offset + 4)
        seg.DataType = bytes(offset + 10)
        seg.NullValue = bytes(offset + 11)
        seg.Acs = bytes(offset + 15)
        Return seg
    End Function

    Public Sub WriteTo(bytes As Byte(), offset As Integer, keyNumber As Integer, uniqueValues As Integer)
        Array.Copy(BitConverter.GetBytes(CShort(Position)), 0, bytes, offset, 2)
        Array.Copy(BitConverter.GetBytes(CShort(Length)), 0, bytes, offset + 2, 2)
        Array.Copy(BitConverter.GetBytes(CShort(Flags)), 0, bytes, offset + 4, 2)
        Array.Copy(BitConverter.GetBytes(uniqueValues), 0, bytes, offset + 6, 4)
        bytes(offset + 10) = CByte(DataType)
        bytes(offset + 11) = NullValue
        bytes(offset + 12) = 0
        bytes(offset + 13) = 0
        bytes(offset + 14) = CByte(keyNumber)
        bytes(offset + 15) = Acs
    End Sub
End Class

''' <summary>One entry of a key index: the key value of a record and its physical address.</summary>
Friend Class IndexEntry
    Public ReadOnly Key As Byte()
    Public ReadOnly Address As Integer

    Public Sub New(key As Byte(), address As Integer)
        Me.Key = key
        Me.Address = address
    End Sub
End Class

''' <summary>
''' One key (index) of a file: its segments and its entries, sorted by key value and, among equal
''' values (duplicates), by physical address, which is insertion order.
''' </summary>
Friend Class KeySpec
    Public ReadOnly Segments As New List(Of SegmentSpec)
    Public Entries As New List(Of IndexEntry)

    ' Duplicates, modifiable and null attributes are those of the first segment.
    Public ReadOnly Property Flags As Integer
        Get
            Return Segments(0).Flags
        End Get
    End Property

    Public ReadOnly Property AllowsDuplicates As Boolean
        Get
            Return (Flags And &H1) <> 0
        End Get
    End Property

    Public ReadOnly Property Modifiable As Boolean
        Get
            Return (Flags And &H2) <> 0
        End Get
    End Property

    Public ReadOnly Property Length As Integer
        Get
            Dim total As Integer = 0
            For Each seg In Segments
                total += seg.Length
            Next
            Return total
        End Get
    End Property

    ''' <summary>The key value of a record: its segments put one after the other.</summary>
    Public Function Extract(record As Byte()) As Byte()
        Dim key(Length - 1) As Byte
        Dim offset As Integer = 0
        For Each seg In Segments
            Dim start As Integer = seg.Position - 1
            Dim count As Integer = Math.Min(seg.Length, record.Length - start)
            If count > 0 Then Array.Copy(record, start, key, offset, count)
            offset += seg.Length
        Next
        Return key
    End Function

    ''' <summary>A seek value from the caller's key buffer; only the key's length counts.</summary>
    Public Function FromBuffer(buffer As Byte()) As Byte()
        Dim key(Length - 1) As Byte
        If buffer IsNot Nothing Then Array.Copy(buffer, key, Math.Min(buffer.Length, key.Length))
        Return key
    End Function

    ''' <summary>
    ''' False when a null key leaves the value out of the index: with flag &amp;H200 when any segment
    ''' holds only its null byte, with flag &amp;H8 when all of them do.
    ''' </summary>
    Public Function IsIndexed(key As Byte()) As Boolean
        If (Flags And (&H8 Or &H200)) = 0 Then Return True
        Dim anyNull As Boolean = False
        Dim allNull As Boolean = True
        Dim offset As Integer = 0
        For Each seg In Segments
            Dim isNull As Boolean = True
            For i As Integer = 0 To seg.Length - 1
                If key(offset + i) <> seg.NullValue Then
                    isNull = False
                    Exit For
                End If
            Next
            If isNull Then anyNull = True Else allNull = False
            offset += seg.Length
        Next
        If (Flags And &H200) <> 0 Then Return Not anyNull
        Return Not allNull
    End Function

    Public Function Compare(a As Byte(), b As Byte()) As Integer
        Dim offset As Integer = 0
        For Each seg In Segments
            Dim result As Integer = CompareSegment(seg, a, b, offset)
            If result <> 0 Then
                If (seg.Flags And &H40) <> 0 Then result = -result
                Return result
            End If
            offset += seg.Length
        Next
        Return 0
    End Function

    ''' <summary>First entry whose key is at least key (or greater than key when strict).</summary>
    Public Function LowerBound(key As Byte(), strict As Boolean) As Integer
        Dim lo As Integer = 0
        Dim hi As Integer = Entries.Count
        While lo < hi
            Dim mid As Integer = (lo + hi) \ 2
            Dim c As Integer = Compare(Entries(mid).Key, key)
            If c < 0 OrElse (strict AndAlso c = 0) Then lo = mid + 1 Else hi = mid
        End While
        Return lo
    End Function

    ''' <summary>First entry that does not sort before (key, address); with after, first that sorts after it.</summary>
    Public Function Locate(key As Byte(), address As Integer, after As Boolean) As Integer
        Dim lo As Integer = 0
        Dim hi As Integer = Entries.Count
        While lo < hi
            Dim mid As Integer = (lo + hi) \ 2
            Dim c As Integer = Compare(Entries(mid).Key, key)
            If c = 0 Then c = Entries(mid).Address.CompareTo(address)
            If c < 0 OrElse (after AndAlso c = 0) Then lo = mid + 1 Else hi = mid
        End While
        Return lo
    End Function

    Public Sub Add(record As Byte(), address As Integer)
        Dim key As Byte() = Extract(record)
        If Not IsIndexed(key) Then Return
        Entries.Insert(Locate(key, address, False), New IndexEntry(key, address))
    End Sub

    Public Sub Remove(record As Byte(), address As Integer)
        Dim key As Byte() = Extract(record)
        Dim i As Integer = Locate(key, address, False)
        If i < Entries.Count AndAlso Entries(i).Address = address Then Entries.RemoveAt(i)
    End Sub

    Public Sub Rebuild(records As Dictionary(Of Integer, Byte()))
        Entries = New List(Of IndexEntry)(records.Count)
        For Each pair In records
            Dim key As Byte() = Extract(pair.Value)
            If IsIndexed(key) Then Entries.Add(New IndexEntry(key, pair.Key))
        Next
        Entries.Sort(Function(x, y)
                         Dim c As Integer = Compare(x.Key, y.Key)
                         If c = 0 Then c = x.Address.CompareTo(y.Address)
                         Return c
                     End Function)
    End Sub

    ''' <summary>True when another record than exceptAddress already has this key value.</summary>
    Public Function HasOther(record As Byte(), exceptAddress As Integer) As Boolean
        Dim key As Byte() = Extract(record)
        If Not IsIndexed(key) Then Return False
        Dim i As Integer = LowerBound(key, False)
        While i < Entries.Count AndAlso Compare(Entries(i).Key, key) = 0
            If Entries(i).Address <> exceptAddress Then Return True
            i += 1
        End While
        Return False
    End Function

    Public Function UniqueValues() As Integer
        Dim count As Integer = 0
        For i As Integer = 0 To Entries.Count - 1
            If i = 0 OrElse Compare(Entries(i - 1).Key, Entries(i).Key) <> 0 Then count += 1
        Next
        Return count
    End Function

    ' ---- comparison of one segment by its data type ----

    Private Shared Function CompareSegment(seg As SegmentSpec, a As Byte(), b As Byte(), offset As Integer) As Integer
        Dim length As Integer = seg.Length
        Dim noCase As Boolean = (seg.Flags And &H400) <> 0
        Select Case seg.CompareType
            Case 1, 3, 15 ' integer, date (day, month, year Int16), autoincrement: signed little-endian
                Return CompareLittleEndian(a, b, offset, length, True)
            Case 4, 7, 14, 20 ' time, logical, unsigned binary, timestamp: unsigned little-endian
                Return CompareLittleEndian(a, b, offset, length, False)
            Case 2 ' float
                If length = 4 Then Return BitConverter.ToSingle(a, offset).CompareTo(BitConverter.ToSingle(b, offset))
                If length = 8 Then Return BitConverter.ToDouble(a, offset).CompareTo(BitConverter.ToDouble(b, offset))
                Return CompareText(a, offset, length, b, offset, length, False)
            Case 5, 6 ' decimal, money: packed decimal with the sign in the last nibble
                Return CompareDecimal(a, b, offset, length)
            Case 10 ' lstring: length byte first
                Dim la As Integer = Math.Min(CInt(a(offset)), length - 1)
                Dim lb As Integer = Math.Min(CInt(b(offset)), length - 1)
                Return CompareText(a, offset + 1, la, b, offset + 1, lb, noCase)
            Case 11 ' zstring: up to the first zero
                Return CompareText(a, offset, ZLength(a, offset, length), b, offset, ZLength(b, offset, length), noCase)
            Case 0
                Return CompareText(a, offset, length, b, offset, length, noCase)
            Case Else
                Return CompareText(a, offset, length, b, offset, length, False)
        End Select
    End Function

    Private Shared Function CompareLittleEndian(a As Byte(), b As Byte(), offset As Integer, length As Integer, signed As Boolean) As Integer
        For i As Integer = length - 1 To 0 Step -1
            Dim x As Integer = a(offset + i)
            Dim y As Integer = b(offset + i)
            If signed AndAlso i = length - 1 Then
                If x >= 128 Then x -= 256
                If y >= 128 Then y -= 256
            End If
            If x <> y Then Return If(x < y, -1, 1)
        Next
        Return 0
    End Function

    Private Shared Function CompareDecimal(a As Byte(), b As Byte(), offset As Integer, length As Integer) As Integer
        Dim negA As Boolean = IsNegativeDecimal(a(offset + length - 1))
        Dim negB As Boolean = IsNegativeDecimal(b(offset + length - 1))
        If negA <> negB Then Return If(negA, -1, 1)
        Dim result As Integer = 0
        For i As Integer = 0 To length - 1
            Dim x As Integer = a(offset + i)
            Dim y As Integer = b(offset + i)
            If i = length - 1 Then
                x = x And &HF0
                y = y And &HF0
            End If
            If x <> y Then
                result = If(x < y, -1, 1)
                Exit For
            End If
        Next
        Return If(negA, -result, result)
    End Function

    Private Shared Function IsNegativeDecimal(last As Byte) As Boolean
        Dim sign As Integer = last And &HF
        Return sign = &HD OrElse sign = &HB
    End Function

    Private Shared Function ZLength(bytes As Byte(), offset As Integer, length As Integer) As Integer
        For i As Integer = 0 To length - 1
            If bytes(offset + i) = 0 Then Return i
        Next
        Return length
    End Function

    Private Shared Function CompareText(a As Byte(), aOffset As Integer, aLength As Integer, b As Byte(), bOffset As Integer, bLength As Integer, noCase As Boolean) As Integer
        For i As Integer = 0 To Math.Min(aLength, bLength) - 1
            Dim x As Integer = a(aOffset + i)
            Dim y As Integer = b(bOffset + i)
            If noCase Then
                If x >= 97 AndAlso x <= 122 Then x -= 32
                If y >= 97 AndAlso y <= 122 Then y -= 32
            End If
            If x <> y Then Return If(x < y, -1, 1)
        Next
        Return aLength.CompareTo(bLength)
    End Function
End Class

''' <summary>
''' A data file held in memory while open. Records are never changed in place: an update puts a
''' new array, so a transaction snapshot can keep the old arrays.
''' </summary>
Friend Class DataFile
    Private Const Magic As String = "BTRVSTB1"
    Private Const HeaderSize As Integer = 32

    Public ReadOnly Path As String
    Public RecordLength As Integer
    Public PageSize As Integer
    Public Flags As Integer
    Public Keys As New List(Of KeySpec)
    Public NextAddress As Integer = 1
    Public Records As New Dictionary(Of Integer, Byte())
    Public Physical As New List(Of Integer) ' addresses in ascending order
    Public OpenCount As Integer

    Private diskLength As Long = -1
    Private diskTime As DateTime
    Private savedRecords As Dictionary(Of Integer, Byte())
    Private savedNextAddress As Integer

    Public Sub New(path As String)
        Me.Path = path
    End Sub

    Public ReadOnly Property SegmentCount As Integer
        Get
            Dim count As Integer = 0
            For Each key In Keys
                count += key.Segments.Count
            Next
            Return count
        End Get
    End Property

    ''' <summary>Groups segments into keys: a segment with flag &amp;H10 continues into the next one.</summary>
    Public Shared Function BuildKeys(segments As List(Of SegmentSpec)) As List(Of KeySpec)
        Dim keys As New List(Of KeySpec)
        Dim current As KeySpec = Nothing
        For Each seg In segments
            If current Is Nothing Then
                current = New KeySpec()
                keys.Add(current)
            End If
            current.Segments.Add(seg)
            If (seg.Flags And &H10) = 0 Then current = Nothing
        Next
        Return keys
    End Function

    ''' <summary>Reads the whole file: 0, 12 when it is missing, 30 when not in this format, 2 on a read error.</summary>
    Public Function Load() As Short
        Dim bytes As Byte()
        Dim length As Long
        Dim time As DateTime
        Try
            Dim info As New FileInfo(Path)
            If Not info.Exists Then Return 12
            length = info.Length
            time = info.LastWriteTimeUtc
            bytes = File.ReadAllBytes(Path)
        Catch ex As IOException
            Return 2
        Catch ex As UnauthorizedAccessException
            Return 2
        End Try
        If bytes.Length < HeaderSize OrElse Encoding.ASCII.GetString(bytes, 0, 8) <> Magic Then Return 30

        Dim segments As New List(Of SegmentSpec)
        Dim records As New Dictionary(Of Integer, Byte())
        Dim recordLength, pageSize, flags, segmentCount, nextAddress, recordCount As Integer
        Try
            recordLength = BitConverter.ToUInt16(bytes, 8)
            pageSize = BitConverter.ToInt16(bytes, 10)
            flags = BitConverter.ToInt16(bytes, 12)
            segmentCount = BitConverter.ToInt16(bytes, 16)
            nextAddress = BitConverter.ToInt32(bytes, 18)
            recordCount = BitConverter.ToInt32(bytes, 22)
            Dim offset As Integer = HeaderSize
            For i As Integer = 1 To segmentCount
                segments.Add(SegmentSpec.Read(bytes, offset))
                offset += 16
            Next
            For i As Integer = 1 To recordCount
                Dim address As Integer = BitConverter.ToInt32(bytes, offset)
                Dim size As Integer = BitConverter.ToInt32(bytes, offset + 4)
                Dim record(size - 1) As Byte
                Array.Copy(bytes, offset + 8, record, 0, size)
                records(address) = record
                offset += 8 + size
            Next
        Catch ex As ArgumentException
            Return 2 ' cut short, e.g. while another process writes it
        Catch ex As OverflowException
            Return 2
        Catch ex As IndexOutOfRangeException
            Return 2
        End Try

        Me.RecordLength = recordLength
        Me.PageSize = pageSize
        Me.Flags = flags
        Me.NextAddress = nextAddress
        Me.Keys = BuildKeys(segments)
        Me.Records = records
        RebuildIndexes()
        diskLength = length
        diskTime = time
        Return 0
    End Function

    ''' <summary>Writes the whole file.</summary>
    Public Sub Save()
        Using stream As New MemoryStream(), writer As New BinaryWriter(stream)
            writer.Write(Encoding.ASCII.GetBytes(Magic))
            writer.Write(CUShort(RecordLength))
            writer.Write(CShort(PageSize))
            writer.Write(CShort(Flags))
            writer.Write(CShort(Keys.Count))
            writer.Write(CShort(SegmentCount))
            writer.Write(NextAddress)
            writer.Write(Records.Count)
            writer.Write(New Byte(5) {})
            For k As Integer = 0 To Keys.Count - 1
                For Each seg In Keys(k).Segments
                    Dim spec(15) As Byte
                    seg.WriteTo(spec, 0, k, 0)
                    writer.Write(spec)
                Next
            Next
            For Each address In Physical
                Dim record As Byte() = Records(address)
                writer.Write(address)
                writer.Write(record.Length)
                writer.Write(record)
            Next
            writer.Flush()
            File.WriteAllBytes(Path, stream.ToArray())
        End Using
        Dim info As New FileInfo(Path)
        diskLength = info.Length
        diskTime = info.LastWriteTimeUtc
    End Sub

    ''' <summary>True when the file on disk differs (size or last write time) from what was loaded or saved.</summary>
    Public Function ChangedOnDisk() As Boolean
        Dim info As New FileInfo(Path)
        If Not info.Exists Then Return False
        Return info.Length <> diskLength OrElse info.LastWriteTimeUtc <> diskTime
    End Function

    Public Sub RebuildIndexes()
        Physical = New List(Of Integer)(Records.Keys)
        Physical.Sort()
        For Each key In Keys
            key.Rebuild(Records)
        Next
    End Sub

    Public Sub AddRecord(address As Integer, record As Byte())
        Records(address) = record
        Dim i As Integer = Physical.BinarySearch(address)
        If i < 0 Then Physical.Insert(Not i, address)
        For Each key In Keys
            key.Add(record, address)
        Next
    End Sub

    Public Sub RemoveRecord(address As Integer)
        Dim record As Byte() = Records(address)
        For Each key In Keys
            key.Remove(record, address)
        Next
        Records.Remove(address)
        Dim i As Integer = Physical.BinarySearch(address)
        If i >= 0 Then Physical.RemoveAt(i)
    End Sub

    Public Sub ReplaceRecord(address As Integer, record As Byte())
        Dim old As Byte() = Records(address)
        For Each key In Keys
            key.Remove(old, address)
        Next
        Records(address) = record
        For Each key In Keys
            key.Add(record, address)
        Next
    End Sub

    ' ---- transactions ----

    Public Sub TakeSnapshot()
        savedRecords = New Dictionary(Of Integer, Byte())(Records)
        savedNextAddress = NextAddress
    End Sub

    Public Sub RestoreSnapshot()
        If savedRecords Is Nothing Then Return
        Records = savedRecords
        NextAddress = savedNextAddress
        savedRecords = Nothing
        RebuildIndexes()
    End Sub

    Public Sub DropSnapshot()
        savedRecords = Nothing
    End Sub
End Class
