Imports System.Runtime.InteropServices

''' <summary>
''' One key segment as the Stat operation reports it.
''' </summary>
Friend Structure KeySpec
    Public Position As Short
    Public Length As Short
    Public Flags As Short
    Public UniqueValues As Integer
    Public ExtendedDataType As Byte
    Public KeyNumber As Byte
End Structure

''' <summary>
''' The state of one record slot: the Btrieve position block, the buffers and the file spec of
''' the file open in it. Btrieve.ThreadIndex is the number of the slot.
''' </summary>
Friend Structure FileState
    Public PositionBlock() As Byte
    Public DataBuffer As IntPtr
    Public DataLength As Integer
    Public KeyBuffer() As Byte
    Public KeyCopy() As Byte
    Public KeyLength As Byte
    Public RecordLength As Integer
    Public PageSize As Short
    Public NumberOfIndexes As Byte
    Public FileVersion As Byte
    Public NumberOfRecords As Integer
    Public FileFlags As Short
    Public UnusedDuplicatePointers As Byte
    Public Keys() As KeySpec
    Public IsOpen As Boolean
    Public PeachtreeVersion As Double
    ' Set when the slot is handed out, cleared when its buffers are cleared at close.
    Public Allocated As Boolean
    ' The Btrieve object the slot was last handed to, kept through its finalization.
    Public Owner As WeakReference

    ''' <summary>
    ''' Zeroes the key buffers and the record buffer and frees the slot for the next allocation.
    ''' The position block stays, so the file can still be closed through it.
    ''' </summary>
    Public Sub ClearBuffers()
        Array.Clear(KeyBuffer, 0, KeyBuffer.Length)
        Array.Clear(KeyCopy, 0, KeyCopy.Length)
        Marshal.Copy(New Byte(DataBufferSize - 1) {}, 0, DataBuffer, DataBufferSize)
        Allocated = False
    End Sub
End Structure

Partial Friend Module Globals

    Friend Const DataBufferSize As Integer = 33000
    Private Const MaximumSlots As Integer = 1024
    Private ReadOnly SlotLock As New Object

    Friend FileStates(-1) As FileState
    Friend LastStatus As Short
    Friend CurrentKeyNumber As Short

    ' Licensing state and the settings handed to the licensing component.
    Friend RegisteredState As Boolean
    Friend DemoState As Boolean
    Friend gsCompanyName As String = String.Empty
    Friend g_sProduct As String = "PawCom2"
    Friend g_sRegFile As String = String.Empty
    Friend g_sHideFile As String = String.Empty
    Friend g_iTrialPeriodDays As Integer
    Friend g_iTrialRuns As Integer
    Friend g_iDLLPeriodDays As Integer
    Friend g_iDLLRuns As Integer
    Friend g_sDLLKey As String = String.Empty
    Friend gsVendorContactText As String = String.Empty

    ''' <summary>
    ''' Hands out a slot that is neither open nor handed out, with its buffers ready. The table
    ''' grows as needed; -1 when every slot is taken.
    ''' </summary>
    Friend Function AllocateThreadIndex(ByVal Owner As Object) As Short
        SyncLock SlotLock
            For i As Integer = 0 To FileStates.Length - 1
                If Not FileStates(i).IsOpen AndAlso Not FileStates(i).Allocated Then
                    FileStates(i).Allocated = True
                    FileStates(i).Owner = New WeakReference(Owner, True)
                    Return CShort(i)
                End If
            Next
            If FileStates.Length >= MaximumSlots Then Return -1
            Dim n As Integer = FileStates.Length
            ReDim Preserve FileStates(n)
            With FileStates(n)
                .PositionBlock = New Byte(127) {}
                .KeyBuffer = New Byte(254) {}
                .KeyCopy = New Byte(254) {}
                .DataBuffer = Marshal.AllocHGlobal(DataBufferSize)
                .Keys = New KeySpec() {}
                .Allocated = True
            End With
            FileStates(n).ClearBuffers()
            FileStates(n).Allocated = True
            FileStates(n).Owner = New WeakReference(Owner, True)
            Return CShort(n)
        End SyncLock
    End Function

    ''' <summary>
    ''' Closes the file of a collected Btrieve object's slot through the engine and frees the slot,
    ''' unless the slot has been handed to another object since.
    ''' </summary>
    Friend Sub ReleaseThreadIndex(ByVal Index As Short, ByVal Owner As Object)
        SyncLock SlotLock
            If Index < 0 OrElse Index >= FileStates.Length Then Return
            With FileStates(Index)
                If .Owner Is Nothing OrElse .Owner.Target IsNot Owner Then Return
                BtrieveNative.BtrCall(1, .PositionBlock, IntPtr.Zero, 0, New Byte(254) {}, 0, 0)
                .ClearBuffers()
                .IsOpen = False
                .Owner = Nothing
            End With
        End SyncLock
    End Sub

    ''' <summary>
    ''' Reports an error of the registration code.
    ''' </summary>
    Friend Sub Display(ByVal Title As String, ByVal Message As String, ByVal Show As Boolean, ByVal TechInfo As String, ByVal Details As String)
        ErrorReporter.ReportError(Title, Message, Show, TechInfo, Details)
    End Sub

    Friend Sub LogError(ByVal Context As String, ByVal Number As Integer, ByVal Description As String)
        Trace.WriteLine(Context & CStr(Number) & " " & Description)
    End Sub

    ''' <summary>
    ''' The full path of a data file name; empty when there is no name.
    ''' </summary>
    Friend Function ResolveFileName(ByVal Name As String) As String
        If Name Is Nothing OrElse Name.Trim.Length = 0 Then Return StringResolver.GetString(1733394370)
        Return System.IO.Path.GetFullPath(Name.Trim.Replace("\"c, System.IO.Path.DirectorySeparatorChar))
    End Function

    ''' <summary>
    ''' The data version of the company that holds the file, from VERSION.TXT in the file's folder
    ''' (a leading F is dropped; 30.1 gives 27.1). 0 when the file cannot be read.
    ''' </summary>
    Friend Function GetPeachtreeVersion(ByVal FileName As String) As Double
        Dim folder As String = FileName.Replace("/", "\")
        folder = Left(folder, folder.LastIndexOf("\"c) + 1)
        Dim text As String
        Try
            text = System.IO.File.ReadAllLines(folder & "VERSION.TXT")(0).Trim
        Catch ex As Exception
            Return 0
        End Try
        If Left(text, 1) = "F" Then text = Mid(text, 2)
        If text = String.Empty Then Return 0
        Dim version As Double = Val(text)
        If version < 8.6 Then
            Return version - 4
        ElseIf version < 9 Then
            Return version - 3.6
        End If
        Return version - 3
    End Function

#Region "Record buffer"

    Friend Function GetRecordByte(ByVal n As Short, ByVal Offset As Integer) As Byte
        If Offset < 0 Then Return 0
        Return Marshal.ReadByte(FileStates(n).DataBuffer, Offset)
    End Function

    Friend Function GetRecordInt16(ByVal n As Short, ByVal Offset As Integer) As Short
        If Offset < 0 Then Return 0
        Return Marshal.ReadInt16(FileStates(n).DataBuffer, Offset)
    End Function

    Friend Function GetRecordUInt16(ByVal n As Short, ByVal Offset As Integer) As UShort
        Return CUShort(GetRecordInt16(n, Offset) And &HFFFF)
    End Function

    Friend Function GetRecordInt32(ByVal n As Short, ByVal Offset As Integer) As Integer
        If Offset < 0 Then Return 0
        Return Marshal.ReadInt32(FileStates(n).DataBuffer, Offset)
    End Function

    Friend Sub SetRecordInt32(ByVal n As Short, ByVal Offset As Integer, ByVal Value As Integer)
        If Offset < 0 Then Return
        Marshal.WriteInt32(FileStates(n).DataBuffer, Offset, Value)
    End Sub

    Friend Sub SetRecordByte(ByVal n As Short, ByVal Offset As Integer, ByVal Value As Byte)
        If Offset < 0 Then Return
        Marshal.WriteByte(FileStates(n).DataBuffer, Offset, Value)
    End Sub

    Friend Sub SetRecordInt16(ByVal n As Short, ByVal Offset As Integer, ByVal Value As Short)
        If Offset < 0 Then Return
        Marshal.WriteInt16(FileStates(n).DataBuffer, Offset, Value)
    End Sub

    Friend Function GetRecordInt64(ByVal n As Short, ByVal Offset As Integer) As Long
        If Offset < 0 Then Return 0
        Return Marshal.ReadInt64(FileStates(n).DataBuffer, Offset)
    End Function

    Friend Sub SetRecordInt64(ByVal n As Short, ByVal Offset As Integer, ByVal Value As Long)
        If Offset < 0 Then Return
        Marshal.WriteInt64(FileStates(n).DataBuffer, Offset, Value)
    End Sub

    Friend Function GetRecordBoolean(ByVal n As Short, ByVal Offset As Integer) As Boolean
        Return GetRecordByte(n, Offset) <> 0
    End Function

    Friend Sub SetRecordBoolean(ByVal n As Short, ByVal Offset As Integer, ByVal Value As Boolean)
        SetRecordByte(n, Offset, CByte(IIf(Value, 1, 0)))
    End Sub

    ''' <summary>
    ''' Bytes an amount takes at the slot's data version: 8 below 13, 12 from 13 to 18, 20 from 19.
    ''' </summary>
    Friend Function AmountWidth(ByVal n As Short) As Short
        Dim version As Double = FileStates(n).PeachtreeVersion
        If version < 13 Then Return 8
        If version < 19 Then Return 12
        Return 20
    End Function

    ''' <summary>
    ''' An amount: the Double in its first 8 bytes, the rest of the version's width zero.
    ''' </summary>
    Friend Function GetRecordDouble(ByVal n As Short, ByVal Offset As Integer) As Double
        If Offset < 0 Then Return 0
        Return BitConverter.Int64BitsToDouble(Marshal.ReadInt64(FileStates(n).DataBuffer, Offset))
    End Function

    Friend Sub SetRecordDouble(ByVal n As Short, ByVal Offset As Integer, ByVal Value As Double)
        If Offset < 0 Then Return
        Dim bytes(AmountWidth(n) - 1) As Byte
        Array.Copy(BitConverter.GetBytes(Value), bytes, 8)
        Marshal.Copy(bytes, 0, FileStates(n).DataBuffer + Offset, bytes.Length)
    End Sub

    ''' <summary>
    ''' A 4-byte Btrieve date; all zeros, or no valid date, reads as the empty date.
    ''' </summary>
    Friend Function GetRecordDate(ByVal n As Short, ByVal Offset As Integer) As Date
        If Offset < 0 Then Return Date.MinValue
        Dim year As Short = GetRecordInt16(n, Offset + 2)
        Try
            Return New Date(year, GetRecordByte(n, Offset + 1), GetRecordByte(n, Offset))
        Catch ex As ArgumentOutOfRangeException
            Return Date.MinValue
        End Try
    End Function

    Friend Sub SetRecordDate(ByVal n As Short, ByVal Offset As Integer, ByVal Value As Date)
        If Offset < 0 Then Return
        Marshal.Copy(DateBytes(Value), 0, FileStates(n).DataBuffer + Offset, 4)
    End Sub

    ''' <summary>
    ''' A fixed-width text of Length bytes, read up to the first zero and trimmed.
    ''' </summary>
    Friend Function GetRecordString(ByVal n As Short, ByVal Offset As Integer, ByVal Length As Integer) As String
        If Offset < 0 OrElse Length <= 0 Then Return String.Empty
        Dim bytes(Length - 1) As Byte
        Marshal.Copy(FileStates(n).DataBuffer + Offset, bytes, 0, Length)
        Dim text As New System.Text.StringBuilder(Length)
        For Each b As Byte In bytes
            If b = 0 Then Exit For
            text.Append(ChrW(b))
        Next
        Return text.ToString.Trim
    End Function

    Friend Sub SetRecordString(ByVal n As Short, ByVal Offset As Integer, ByVal Value As String, ByVal Length As Integer)
        If Offset < 0 OrElse Length <= 0 Then Return
        Marshal.Copy(TextBytes(Value, Length), 0, FileStates(n).DataBuffer + Offset, Length)
    End Sub

    ''' <summary>
    ''' A 16-byte GUID as the braced text Btrieve.NewGUID gives; empty when all zeros.
    ''' </summary>
    Friend Function GetRecordGuid(ByVal n As Short, ByVal Offset As Integer) As String
        If Offset < 0 Then Return String.Empty
        Dim bytes(15) As Byte
        Marshal.Copy(FileStates(n).DataBuffer + Offset, bytes, 0, 16)
        Dim value As New Guid(bytes)
        If value = Guid.Empty Then Return String.Empty
        Return "{" & value.ToString & "}"
    End Function

    Friend Sub SetRecordGuid(ByVal n As Short, ByVal Offset As Integer, ByVal Value As String)
        If Offset < 0 Then Return
        Marshal.Copy(GuidBytes(Value), 0, FileStates(n).DataBuffer + Offset, 16)
    End Sub

    ''' <summary>
    ''' The offset of a period's entry (1 to 41) in a list of Width-byte entries; -1, a field the
    ''' record lacks, for any other period.
    ''' </summary>
    Friend Function PeriodOffset(ByVal ListOffset As Integer, ByVal Period As Short, ByVal Width As Integer) As Integer
        If Period < 1 OrElse Period > 41 Then Return -1
        Return ListOffset + (Period - 1) * Width
    End Function

    ''' <summary>
    ''' Zeroes the slot's record buffer for a new record.
    ''' </summary>
    Friend Sub ClearRecordBuffer(ByVal n As Short)
        Marshal.Copy(New Byte(DataBufferSize - 1) {}, 0, FileStates(n).DataBuffer, DataBufferSize)
    End Sub

#End Region

#Region "Key buffer"

    Friend Sub PutKeyByte(ByVal n As Short, ByVal Offset As Integer, ByVal Value As Byte)
        FileStates(n).KeyBuffer(Offset) = Value
    End Sub

    Friend Sub PutKeyInt16(ByVal n As Short, ByVal Offset As Integer, ByVal Value As Short)
        Array.Copy(BitConverter.GetBytes(Value), 0, FileStates(n).KeyBuffer, Offset, 2)
    End Sub

    Friend Sub PutKeyInt32(ByVal n As Short, ByVal Offset As Integer, ByVal Value As Integer)
        Array.Copy(BitConverter.GetBytes(Value), 0, FileStates(n).KeyBuffer, Offset, 4)
    End Sub

    ''' <summary>
    ''' Writes the text cut or padded with zeros to Length bytes.
    ''' </summary>
    Friend Sub PutKeyString(ByVal n As Short, ByVal Offset As Integer, ByVal Text As String, ByVal Length As Short)
        Array.Copy(TextBytes(Text, Length), 0, FileStates(n).KeyBuffer, Offset, Length)
    End Sub

    Friend Sub PutKeyGuid(ByVal n As Short, ByVal Offset As Integer, ByVal GuidText As String)
        Array.Copy(GuidBytes(GuidText), 0, FileStates(n).KeyBuffer, Offset, 16)
    End Sub

    Friend Sub PutKeyDate(ByVal n As Short, ByVal Offset As Integer, ByVal Value As Date)
        Array.Copy(DateBytes(Value), 0, FileStates(n).KeyBuffer, Offset, 4)
    End Sub

#End Region

#Region "Conversions"

    ''' <summary>
    ''' The text as single bytes, cut or padded with zeros to Length.
    ''' </summary>
    Friend Function TextBytes(ByVal Text As String, ByVal Length As Integer) As Byte()
        Dim bytes(Length - 1) As Byte
        If Text IsNot Nothing Then
            For i As Integer = 0 To Math.Min(Text.Length, Length) - 1
                bytes(i) = CByte(AscW(Text(i)) And &HFF)
            Next
        End If
        Return bytes
    End Function

    ''' <summary>
    ''' 16 bytes of a GUID given as text (braced or not); zeros for empty or unreadable text.
    ''' </summary>
    Friend Function GuidBytes(ByVal GuidText As String) As Byte()
        Dim value As Guid
        If GuidText IsNot Nothing AndAlso Guid.TryParse(GuidText, value) Then Return value.ToByteArray
        Return New Byte(15) {}
    End Function

    ''' <summary>
    ''' A Btrieve date: day and month as bytes, the year as Int16. An empty date is all zeros.
    ''' </summary>
    Friend Function DateBytes(ByVal Value As Date) As Byte()
        Dim bytes(3) As Byte
        If Value <> Date.MinValue Then
            bytes(0) = CByte(Value.Day)
            bytes(1) = CByte(Value.Month)
            Array.Copy(BitConverter.GetBytes(CShort(Value.Year)), 0, bytes, 2, 2)
        End If
        Return bytes
    End Function

#End Region

End Module
