' Wraps the Btrieve record manager in a COM-visible class. Each public bt* method picks an
' operation code, sometimes adds a caller-supplied lock or concurrency bias, and passes it with
' per-file buffers to BtrieveNative.BtrCall. Per-file state (position block, data and key buffers,
' lengths and key metadata) lives in Globals.FileStates under the index pbIndex. The constructor
' and btOpen get that index from Globals.AllocateThreadIndex, and the finalizer hands it back.
' btOpen must run before the record methods: it opens the file, loads file and key statistics into
' the slot, and sets the RecordLength that btInsert and btUpdate send. Callers fill the key buffer
' through the SetKey* methods and the data buffer through RecordByte or Position, then read
' results back from the same slot.
Imports System.Runtime.InteropServices

''' <summary>
''' The three GUIDs fix the class, interface and event identities that COM clients bind to, so
''' changing any of them breaks existing registrations and clients built against them.
''' </summary>
<ComClass("A9843A10-F95C-445F-90BA-B2A5BFD13789", "3BDE43DE-554C-436D-832E-4419EDA8F0C2", "8225B020-E6CA-48EF-99F1-468F9A1BF8D7")> _
Public Class Btrieve

    'Data Members
    Protected pbIndex As Int16 = 0 ' Used by other methods for associations
    Protected btrversion As BTR_VERSION
    ''' <summary>
    ''' nullPB is a zeroed 128-byte block and nullKey a zeroed 255-byte buffer. They are passed
    ''' where an operation needs no file position or key, as in the transaction, reset and stop
    ''' calls.
    ''' </summary>
    Protected nullPB As Byte(), nullKey As Byte()

    ' Constructors
    Public Sub New()
        nullPB = New Byte(127) {}
        nullKey = New Byte(254) {}
        ' The index can come back negative; btOpen checks for that and allocates again before it
        ' touches FileStates.
        pbIndex = Globals.AllocateThreadIndex(Me)
    End Sub

    ''' <summary>
    ''' An instance dropped without btClose closes its file through the engine when it is
    ''' collected, and its slot comes free for the next allocation.
    ''' </summary>
    Protected Overrides Sub Finalize()
        ' This runs on the finalizer thread. The GC.Collect and WaitForPendingFinalizers pairs in
        ' btOpen and btClose force it for dropped instances, so their slots are released before
        ' those methods go on.
        Globals.ReleaseThreadIndex(pbIndex, Me)
        MyBase.Finalize()
    End Sub

    'Btrieve Functions
    Public Function btAbortTransaction() As Int16
        Dim intStatus As Int16 = 0
        Dim Oper As Int16
        Try
            Oper = 21

            ' Operation 21 uses the zeroed position block, and its status is returned directly
            ' without touching Globals.LastStatus.
            intStatus = BtrieveNative.BtrCall(Oper, nullPB, System.IntPtr.Zero, 0, nullKey, 0, 0)
        Catch ex As Exception
            Globals.LogError("Error in Function: btAbortTransaction - ", Err.Number, Err.Description)
            intStatus = -1
        End Try
        Return intStatus
    End Function

        ''' <summary>
        ''' The code starts from 19, adds ConcurrencyControlBias, then adds 1000 when Exclusive is
        ''' False. With no bias, Exclusive True sends 19 and False sends 1019. Oper is reused to
        ''' hold the returned status.
        ''' </summary>
        Public Function btBeginTransaction(Exclusive As Boolean, Optional ConcurrencyControlBias As Int16 = 0) As Int16
            Dim intStatus As Int16 = 19
            Dim Oper As Int16

            intStatus += ConcurrencyControlBias
            If Exclusive = False Then
                intStatus += 1000
            End If

            Try
                Oper = intStatus

                ' Unlike the abort and end calls, this passes the instance's own position block.
                ' The status is returned as the function result and is not stored in
                ' Globals.LastStatus.
                Oper = BtrieveNative.BtrCall(Oper, Globals.FileStates(pbIndex).PositionBlock, System.IntPtr.Zero, 0, nullKey, 0, 0)
                btBeginTransaction = Oper
            Catch ex As Exception
                Globals.LogError("Error in Function: btBeginTransaction - ", Err.Number, Err.Description)
                btBeginTransaction = -1
            End Try
        End Function

        ''' <summary>
        ''' ClearBuffers runs first, then operation 1 goes out with the slot's position block. The
        ''' slot is marked closed once the call returns, even on a nonzero status; only an exception
        ''' leaves IsOpen as it was.
        ''' </summary>
        Public Function btClose() As Int16
            Dim intStatus As Int16 = 0
            Try
                With Globals.FileStates(pbIndex)
                    .ClearBuffers()

                    Dim Oper As Int16 = 1

                    intStatus = BtrieveNative.BtrCall(Oper, .PositionBlock, System.IntPtr.Zero, 0, nullKey, 0, 0)

                    'Apparently the thread needs to be free'd for Btrieve to free it's 
                    'memory. The following two calls cause the thread's Btrieve resources
                    'to be disposed. 
                    System.GC.Collect()
                    System.GC.WaitForPendingFinalizers()
                End With

                'Mark this index as closed
                Globals.FileStates(pbIndex).IsOpen = False

            Catch ex As Exception
                intStatus = -1
                Dim fileName As String = String.Empty
                ErrorReporter.ReportError("Error in Function: btClose", ex.Message, SettingsHelper.AppSettings.bDisplayMessages, fileName, ex.ToString)
            End Try

            ' A second collection runs whatever happened above, so the finalizers of dropped
            ' instances still release their slots after a failed close.
            Try
                System.GC.Collect()
                System.GC.WaitForPendingFinalizers()
            Catch ex As Exception
                Dim myFilename As String = "Btrieve, PawCom.dll"
                ErrorReporter.ReportError("Error in Function: btClose", ex.Message, SettingsHelper.AppSettings.bDisplayMessages, myFilename, ex.ToString)
            End Try

            Return intStatus
        End Function


        ''' <summary>
        ''' Operation 4 removes the record the last read positioned on. The data buffer is passed
        ''' with length 0, because no record data is sent.
        ''' </summary>
        Public Function btDelete() As Int16
            Dim intStatus As Int16 = 0
            Dim Oper As Int16
            Try
                With Globals.FileStates(pbIndex)
                    Oper = 4

                    intStatus = BtrieveNative.BtrCall(Oper, .PositionBlock, .DataBuffer, 0, nullKey, 0, 0)

                    If intStatus = 0 Then
                        Globals.FileStates(pbIndex).IsOpen = True
                    End If
                End With
            Catch ex As Exception

                Globals.LogError("Error in Function: btDelete - ", Err.Number, Err.Description)
                intStatus = -1
            End Try
            Return intStatus
        End Function

        ''' <summary>
        ''' Operation 20 commits with the zeroed position block. The status is returned directly and
        ''' Globals.LastStatus is left unchanged.
        ''' </summary>
        Public Function btEndTransaction() As Int16
            Dim intStatus As Int16 = 0
            Dim Oper As Int16
            Try
                With Globals.FileStates
                    Oper = 20

                    intStatus = BtrieveNative.BtrCall(Oper, nullPB, System.IntPtr.Zero, 0, nullKey, 0, 0)
                End With
                'ends the transaction just created
            Catch ex As Exception
                Globals.LogError("Error in Function: btEndTransaction - ", Err.Number, Err.Description)
                intStatus = -1
            End Try
            Return intStatus
        End Function

        ''' <summary>
        ''' After operation 45 the code reads an Int16 at offset 0 of the data buffer and divides it
        ''' by 100, so 5025 becomes 50.25. Any nonzero status sets Percentage to 0, and the status
        ''' is also left in Globals.LastStatus.
        ''' </summary>
        Public Function btFindPercentage(KeyNumber As Int16, ByRef Percentage As Double) As Int16
            Dim Oper As Int16
            Dim length As Int32

            Try
                length = 33000
                With Globals.FileStates(pbIndex)
                    Oper = 45
                    Globals.LastStatus = BtrieveNative.BtrCall(Oper, .PositionBlock, .DataBuffer, length, .KeyBuffer, 255, KeyNumber)
                    If Globals.LastStatus = 0 Then
                        Percentage = Marshal.ReadInt16(.DataBuffer, 0) / 100
                    Else
                        Percentage = 0
                    End If


                End With
            Catch ex As Exception
                Globals.LogError("Error in Function: btFindPercentage - ", Err.Number, Err.Description)
                Globals.LastStatus = -1
            End Try
            Return Globals.LastStatus
        End Function

        ''' <summary>
        ''' This is the reverse of btFindPercentage: Percentage is scaled by 100 into an Int16 at
        ''' offset 0, so 50.25 is written as 5025. A value above 327.67 overflows the Int16
        ''' conversion, which the Catch turns into -1.
        ''' </summary>
        Public Function btGetByPercentage(KeyNumber As Int16, Percentage As Double, Optional LockBias As Int16 = 0) As Int16
            Dim Oper As Int16 = 44 + LockBias

            Try
                With Globals.FileStates(pbIndex)
                    .DataLength = 33000
                    .KeyLength = 255

                    ' The percentage shares the data buffer with the result, so the record that is
                    ' found replaces this value.
                    Marshal.WriteInt16(.DataBuffer, 0, CType(Percentage * 100, Int16))

                    Globals.LastStatus = BtrieveNative.BtrCall(Oper, .PositionBlock, .DataBuffer, .DataLength, .KeyBuffer, .KeyLength, KeyNumber)
                End With
            Catch ex As Exception
                Globals.LogError("Error in Function: btGetByPercentage - ", Err.Number, Err.Description)
                Globals.LastStatus = -1
            End Try
            Return Globals.LastStatus
        End Function


        ''' <summary>
        ''' Operation 23 plus LockBias reads the record whose 4-byte position sits at offset 0 of
        ''' the data buffer. That position is normally put there by btGetPosition or written through
        ''' the Position property. No key buffer is used.
        ''' </summary>
        Public Function btGetDirect(KeyNumber As Int16, Optional LockBias As Int16 = 0) As Int16
            Dim Oper As Int16 = 23 + LockBias
            Try
                With Globals.FileStates(pbIndex)
                    ' DataLength is reset to 33000 before each read, as the capacity offered to
                    ' the engine. btOpen and RecordLengthRead read DataLength back after a call as
                    ' the length returned.
                    .DataLength = 33000
                    Globals.LastStatus = BtrieveNative.BtrCall(Oper, .PositionBlock, .DataBuffer, .DataLength, nullKey, 0, KeyNumber)
                End With
            Catch ex As Exception
                Globals.LogError("Error in Function: btGetDirect - ", Err.Number, Err.Description)
                Globals.LastStatus = -1
            End Try
            Return Globals.LastStatus
        End Function

        ''' <summary>
        ''' Operation 5 plus LockBias finds a record whose key KeyNumber equals what the caller
        ''' wrote through the SetKey* methods. The literal 255 is sent as the key length, so the
        ''' slot's KeyLength is not changed here.
        ''' </summary>
        Public Function btGetEqual(KeyNumber As Int16, Optional LockBias As Int16 = 0) As Int16
            Dim Oper As Int16 = 5 + LockBias
            Try
                With Globals.FileStates(pbIndex)
                    .DataLength = 33000
                    Globals.LastStatus = BtrieveNative.BtrCall(Oper, .PositionBlock, .DataBuffer, .DataLength, .KeyBuffer, 255, KeyNumber)
                End With

                'gets a record using the seek key you filled
            Catch ex As Exception
                Globals.LogError("Error in Function: btGetEqual - ", Err.Number, Err.Description)
                Globals.LastStatus = -1
            End Try
            Return Globals.LastStatus
        End Function

        ''' <summary>
        ''' Operation 12 reads the first record in KeyNumber order and leaves its key in the key
        ''' buffer, so btGetNext or btGetPrevious can continue from there.
        ''' </summary>
        Public Function btGetFirst(KeyNumber As Int16, Optional LockBias As Int16 = 0) As Int16
            Dim Oper As Int16 = 12 + LockBias
            Try
                With Globals.FileStates(pbIndex)
                    .DataLength = 33000
                    .KeyLength = 255
                    Globals.LastStatus = BtrieveNative.BtrCall(Oper, .PositionBlock, .DataBuffer, .DataLength, .KeyBuffer, .KeyLength, KeyNumber)
                End With
                'gets the first record
            Catch ex As Exception
                Globals.LogError("Error in Function: btGetFirst - ", Err.Number, Err.Description)
                Globals.LastStatus = -1
            End Try
            Return Globals.LastStatus

        End Function

        ''' <summary>
        ''' Operation 8 finds the first record whose key is strictly greater than the key buffer's
        ''' value.
        ''' </summary>
        Public Function btGetGreater(KeyNumber As Int16, Optional LockBias As Int16 = 0) As Int16
            Dim Oper As Int16 = 8 + LockBias
            Try
                With Globals.FileStates(pbIndex)
                    .DataLength = 33000
                    .KeyLength = 255
                    Globals.LastStatus = BtrieveNative.BtrCall(Oper, .PositionBlock, .DataBuffer, .DataLength, .KeyBuffer, .KeyLength, KeyNumber)
                End With
                'gets the first record greater than the seek key
            Catch ex As Exception
                Globals.LogError("Error in Function: btGetGreater - ", Err.Number, Err.Description)
                Globals.LastStatus = -1
            End Try
            Return Globals.LastStatus
        End Function


        ''' <summary>
        ''' Operation 9 is the equal-or-greater form, so an exact match is returned when one exists.
        ''' </summary>
        Public Function btGetGreaterThanOrEqual(KeyNumber As Int16, Optional LockBias As Int16 = 0) As Int16
            Dim Oper As Int16 = 9 + LockBias
            Try
                With Globals.FileStates(pbIndex)
                    .DataLength = 33000
                    .KeyLength = 255
                    Globals.LastStatus = BtrieveNative.BtrCall(Oper, .PositionBlock, .DataBuffer, .DataLength, .KeyBuffer, .KeyLength, KeyNumber)
                End With
            Catch ex As Exception
                Globals.LogError("Error in Function: btGetGreaterThanOrEqual - ", Err.Number, Err.Description)
                Globals.LastStatus = -1
            End Try
            Return Globals.LastStatus
        End Function

        ''' <summary>
        ''' Operation 13 reads the last record in KeyNumber order.
        ''' </summary>
        Public Function btGetLast(KeyNumber As Int16, Optional LockBias As Int16 = 0) As Int16
            Dim Oper As Int16 = 13 + LockBias
            Try
                With Globals.FileStates(pbIndex)
                    .DataLength = 33000
                    .KeyLength = 255
                    Globals.LastStatus = BtrieveNative.BtrCall(Oper, .PositionBlock, .DataBuffer, .DataLength, .KeyBuffer, .KeyLength, KeyNumber)
                End With
                'gets the last record
            Catch ex As Exception
                Globals.LogError("Error in Function: btGetLast - ", Err.Number, Err.Description)
                Globals.LastStatus = -1
            End Try
            Return Globals.LastStatus
        End Function

        ''' <summary>
        ''' Operation 10 finds the nearest record whose key is strictly less than the key buffer's
        ''' value.
        ''' </summary>
        Public Function btGetLess(KeyNumber As Int16, Optional LockBias As Int16 = 0) As Int16
            Dim Oper As Int16 = 10 + LockBias
            Try
                With Globals.FileStates(pbIndex)
                    .DataLength = 33000
                    .KeyLength = 255
                    Globals.LastStatus = BtrieveNative.BtrCall(Oper, .PositionBlock, .DataBuffer, .DataLength, .KeyBuffer, .KeyLength, KeyNumber)
                End With
                'gets the first record less than the seek key
            Catch ex As Exception
                Globals.LogError("Error in Function: btGetLess - ", Err.Number, Err.Description)
                Globals.LastStatus = -1
            End Try
            Return Globals.LastStatus
        End Function

        ''' <summary>
        ''' Operation 11 is the less-or-equal form, which includes an exact match.
        ''' </summary>
        Public Function btGetLessThanOrEqual(KeyNumber As Int16, Optional LockBias As Int16 = 0) As Int16
            Dim Oper As Int16 = 11 + LockBias
            Try
                With Globals.FileStates(pbIndex)
                    .DataLength = 33000
                    .KeyLength = 255
                    Globals.LastStatus = BtrieveNative.BtrCall(Oper, .PositionBlock, .DataBuffer, .DataLength, .KeyBuffer, .KeyLength, KeyNumber)
                End With
            Catch ex As Exception
                Globals.LogError("Error in Function: btGetLessThanOrEqual - ", Err.Number, Err.Description)
                Globals.LastStatus = -1
            End Try
            Return Globals.LastStatus
        End Function

        ''' <summary>
        ''' Operation 6 moves forward along KeyNumber from the current position. KeyNumber has to be
        ''' the key of the read that set that position.
        ''' </summary>
        Public Function btGetNext(KeyNumber As Int16, Optional LockBias As Int16 = 0) As Int16
            Dim Oper As Int16 = 6 + LockBias
            'gets the next record
            Try
                With Globals.FileStates(pbIndex)
                    .DataLength = 33000
                    .KeyLength = 255
                    Globals.LastStatus = BtrieveNative.BtrCall(Oper, .PositionBlock, .DataBuffer, .DataLength, .KeyBuffer, .KeyLength, KeyNumber)
                End With

            Catch ex As Exception
                Globals.LogError("Error in Function: btGetNext - ", Err.Number, Err.Description)
                Globals.LastStatus = -1
            End Try
            Return Globals.LastStatus
        End Function

        ''' <summary>
        ''' Operation 22 writes the current record's 4-byte position to offset 0 of the data buffer,
        ''' where the Position property and btGetDirect read it. The zeroed nullPB is passed as the
        ''' key buffer with length 0.
        ''' </summary>
        Public Function btGetPosition(KeyNumber As Int16) As Int16
            Dim Oper As Int16
            Try
                With Globals.FileStates(pbIndex)

                    .DataLength = 33000
                    Oper = 22
                    Globals.LastStatus = BtrieveNative.BtrCall(Oper, .PositionBlock, .DataBuffer, .DataLength, nullPB, 0, KeyNumber)
                End With

            Catch ex As Exception
                Globals.LogError("Error in Function: btGetPosition - ", Err.Number, Err.Description)
                Globals.LastStatus = -1
            End Try
            Return Globals.LastStatus
        End Function

        ''' <summary>
        ''' Operation 7 moves backward along KeyNumber from the current position.
        ''' </summary>
        Public Function btGetPrevious(KeyNumber As Int16, Optional LockBias As Int16 = 0) As Int16
            Dim Oper As Int16 = 7 + LockBias
            Try
                With Globals.FileStates(pbIndex)

                    .DataLength = 33000
                    .KeyLength = 255
                    Globals.LastStatus = BtrieveNative.BtrCall(Oper, .PositionBlock, .DataBuffer, .DataLength, .KeyBuffer, .KeyLength, KeyNumber)
                End With

            Catch ex As Exception
                Globals.LogError("Error in Function: btGetPrevious - ", Err.Number, Err.Description)
                Globals.LastStatus = -1
            End Try
            Return Globals.LastStatus
        End Function

        ''' <summary>
        ''' The record built in the data buffer is sent with RecordLength bytes, the value btOpen
        ''' set from the statistics or the first record, so btOpen must have run first. Operation 2
        ''' takes no lock bias here.
        ''' </summary>
        Public Function btInsert(KeyNumber As Int16) As Int16
            Dim bl As Int32
            Try
                With Globals.FileStates(pbIndex)
                    bl = .RecordLength
                    .KeyLength = 255
                    Globals.LastStatus = BtrieveNative.BtrCall(2, .PositionBlock, .DataBuffer, bl, .KeyBuffer, .KeyLength, KeyNumber)
                End With
            Catch ex As Exception
                Globals.LogError("Error in Function: btInsert - ", Err.Number, Err.Description)
                Globals.LastStatus = -1
            End Try
            Return Globals.LastStatus
        End Function

    ''' <summary>
    ''' btOpen checks the license, secures a usable slot, writes the resolved path into the data
    ''' buffer and the given name into the key buffer, retries the open call, then loads file and
    ''' key statistics. X records the step reached so that exception reports can name it. A result
    ''' of -1 means an exception; other nonzero results are engine statuses or a negative slot
    ''' index.
    ''' </summary>
    Public Function btOpen(Filename As String, Optional OpenMode As Int16 = 0) As Int16
        Dim cpt01 As Int16 = 0
        Dim filename2 As String
        Dim fullPath As String
        Dim X As Int32
        Dim StepFirsttReturn As Int16 = 0
        Dim passed As Boolean
        Dim intStr As Int32


        ' Forward slashes become backslashes and outer spaces are trimmed, so "data/cust.dat "
        ' becomes "data\cust.dat".
        filename2 = Filename.Replace("/", "\").Trim

        X = 0
        Dim fnStatus As Int16 = 0

        ' A failed license check returns AccessToFileDenied before any slot or engine work is
        ' done.
        If LicenseCheck.IsValid() = False Then
            Dim statusCodes As New PublicDefinitions.BtrieveStatus
            Return statusCodes.AccessToFileDenied
        End If

        Try
            X = 0
            ' Forcing collection here lets the finalizers of dropped instances release their slots
            ' before this instance asks for one.
            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

            X = 1
            If pbIndex < 0 Then
                X = 1001
                pbIndex = Globals.AllocateThreadIndex(Me)
            End If

            X = 1002
            ' An instance whose slot already holds an open file takes a fresh slot instead of
            ' reusing that position block; the old slot stays marked open.
            If Globals.FileStates(pbIndex).IsOpen = True Then
                X = 1003
                pbIndex = Globals.AllocateThreadIndex(Me)
            End If

            ' If the index is still no good...
            X = 2
            ' A negative index from AllocateThreadIndex is returned as the status.
            If pbIndex < 0 Then
                Return pbIndex
            End If

            X = 3
            fullPath = Globals.ResolveFileName(filename2)

            X = 4
            ' The resolved path is compared with a string from StringResolver. A match is treated
            ' as an unusable path, and the thrown exception reaches the outer Catch, which returns
            ' -1.
            If fullPath = StringResolver.GetString(1733394370) Then
                fullPath = String.Empty
                Throw New Exception("Pathname for btopen (" & filename2 & ") is empty or incorrect path.")
            End If

            ' Keep track of the file open mode
            Globals.CurrentKeyNumber = OpenMode

            ' OpenMode is held in Globals.CurrentKeyNumber because the open call passes it in the
            ' key-number argument; btStatus later sets that global to -1.
            X = 5
            passed = False
            ' Writing one byte probes whether the slot's data buffer is usable. On failure the
            ' buffers are cleared, a new slot is taken and collection runs, for up to 10 tries. If
            ' the tenth write fails, passed stays False and an exception is raised.
            For retry As Int16 = 1 To 10

                Try
                    Marshal.WriteByte(Globals.FileStates(pbIndex).DataBuffer, 0, CByte(0))
                    passed = True
                    Exit For
                Catch ex1 As Exception
                    If retry = 10 Then
                        Exit For

                    End If
                    Globals.FileStates(pbIndex).ClearBuffers()

                    pbIndex = Globals.AllocateThreadIndex(Me)
                    System.GC.Collect()
                    System.GC.WaitForPendingFinalizers()
                End Try
            Next retry

            If passed = False Then
                Throw New Exception("Thread at pbIndex (" & CStr(pbIndex) & ") is already in use, or cannot open file: ")
            End If

            With Globals.FileStates(pbIndex)
                ' The path goes byte by byte into the data buffer, with Asc giving each
                ' character's ANSI code, followed by a zero byte. A 12-character path fills
                ' offsets 0 to 11 and gets the terminator at 12; an empty path writes only the
                ' zero at offset 0.
                intStr = Len(fullPath)
                If intStr > 0 Then
                    X = 6
                    For Y As Int32 = 1 To intStr
                        Try
                            Marshal.WriteByte(.DataBuffer, Y - 1, CByte(Asc(Mid(fullPath, Y, 1))))
                        Catch ex1 As Exception
                            Throw New Exception("Poke: " & Y & ": " & Asc(Mid(fullPath, Y, 1)))
                        End Try
                    Next Y

                End If

                Marshal.WriteByte(.DataBuffer, intStr, CByte(0))

                X = 7
                ' These are the data and key lengths sent with the open call.
                .DataLength = 9
                .KeyLength = 255

                ' Set the requested key
                intStr = Len(filename2)
                X = 8
                ' The unresolved name filename2, not fullPath, is copied into both KeyBuffer and
                ' KeyCopy, and every index after it up to 254 is zeroed. For a 20-character name,
                ' indexes 20 to 254 become 0.
                For intStrN As Int32 = 0 To intStr - 1
                    .KeyBuffer(intStrN) = CByte(Asc(Mid(filename2, intStrN + 1, 1)))
                    .KeyCopy(intStrN) = .KeyBuffer(intStrN)
                Next intStrN
                X = 9
                For intStrN As Int32 = intStr To 254
                    .KeyBuffer(intStrN) = 0
                    .KeyCopy(intStrN) = 0
                Next intStrN

                X = 10

                ' Open the file
                For retry As Int32 = 1 To 10
                    ' cpt01 is 0, the open operation. After each nonzero status the loop sleeps
                    ' 100 ms and tries again, up to 10 calls, so a file that never opens costs
                    ' about a second before its last status is returned.
                    fnStatus = BtrieveNative.BtrCall(cpt01, .PositionBlock, .DataBuffer, .DataLength, .KeyBuffer, .KeyLength, Globals.CurrentKeyNumber)

                    If fnStatus = 0 Then
                        Exit For
                    End If
                    System.Threading.Thread.Sleep(100)
                Next retry

                X = 11
                ' Only a zero status marks the slot open and stores the version looked up for
                ' filename2. Any other status is returned as is, skipping the statistics below.
                If fnStatus = 0 Then

                    X = 12
                    'mark the object as open
                    Globals.FileStates(pbIndex).IsOpen = True

                    X = 13

                    ' Store the file version number in the runtime.
                    StorePeachtreeVersion(Globals.GetPeachtreeVersion(filename2))
                Else
                    ' Any code not equal to zero is a Btrieve error.
                    Return fnStatus
                End If

                X = 14
            End With
        Catch ex As Exception
            Dim tech As String = "Error in Function: btOpen - Step " & CStr(X) & " pbIndex: " & CStr(pbIndex)
            ErrorReporter.ReportError("Error in Function: btOpen", ex.Message, SettingsHelper.AppSettings.bDisplayMessages, tech, ex.ToString)
            fnStatus = -1
            Return fnStatus ' -1 indicates an unhandled exception error.
        End Try
        Try
            ' btStatus runs operation 15, which fills the data buffer with the statistics parsed
            ' below.
            fnStatus = btStatus()
            If fnStatus = 0 Then
                With Globals.FileStates(pbIndex)
                    'find out how many indexes, the key length, total number of recs, record length and page size
                    .RecordLength = Globals.GetRecordUInt16(pbIndex, 0)
                    .PageSize = Globals.GetRecordInt16(pbIndex, 2)
                    .NumberOfIndexes = Globals.GetRecordByte(pbIndex, 4) ' number of indexes for this file
                    .FileVersion = Globals.GetRecordByte(pbIndex, 5)
                    .NumberOfRecords = Globals.GetRecordInt32(pbIndex, 6)
                    .FileFlags = Globals.GetRecordInt16(pbIndex, 10) ' the file flags
                    .UnusedDuplicatePointers = Globals.GetRecordByte(pbIndex, 12)

                    ' Populate an object array with key data.
                    ReDim .Keys(0 To .NumberOfIndexes - 1)
                    ' Each key has a 16-byte entry starting at offset 16, so key 2's position is
                    ' read at 16 + 2*16 = 48 and its length at 50. With NumberOfIndexes 0 the
                    ' array is empty and the loop does not run.
                    For intXIndex As Int32 = 0 To .NumberOfIndexes - 1
                        .Keys(intXIndex).Position = Globals.GetRecordInt16(pbIndex, 16 + intXIndex * 16) ' Position of current key in record.
                        .Keys(intXIndex).Length = Globals.GetRecordInt16(pbIndex, 18 + intXIndex * 16) ' Length of key
                        .Keys(intXIndex).Flags = Globals.GetRecordInt16(pbIndex, 20 + intXIndex * 16) ' Key flags
                        .Keys(intXIndex).UniqueValues = Globals.GetRecordInt32(pbIndex, 22 + intXIndex * 16) ' Number of unique values for each key index
                        .Keys(intXIndex).ExtendedDataType = Globals.GetRecordByte(pbIndex, 26 + intXIndex * 16) ' Extended key data type.
                        .Keys(intXIndex).KeyNumber = Globals.GetRecordByte(pbIndex, 30 + intXIndex * 16) ' Key index number
                    Next intXIndex
                End With
            End If
            ' btStepFirst runs whether or not btStatus succeeded. When it succeeds, RecordLength
            ' is replaced by the length the first record left in DataLength, and btInsert and
            ' btUpdate then send that length.
            StepFirsttReturn = btStepFirst(0)
            If StepFirsttReturn = 0 Then
                With Globals.FileStates(pbIndex)
                    .RecordLength = Globals.FileStates(pbIndex).DataLength
                End With
            End If
        Catch ex As Exception
            ' Errors in this phase are reported with X as left by the open phase, normally 14.
            Dim tech As String = "Error in Function: btOpen - Step " & CStr(X) & " pbIndex: " & CStr(pbIndex)
            ErrorReporter.ReportError("Error in Function: btOpen", ex.Message, SettingsHelper.AppSettings.bDisplayMessages, tech, ex.ToString)
            fnStatus = -1
        End Try
        Try
            ' PTVersion reads the slot's stored version, so the same value goes back through the
            ' overridable StorePeachtreeVersion. An error here is reported but leaves fnStatus
            ' unchanged.
            StorePeachtreeVersion(PTVersion)
        Catch ex As Exception
            Dim tech As String = "Error in Function: btOpen - peachNMFile and PTVersion: " & CStr(PTVersion) & " Index: "
            ErrorReporter.ReportError("Error in Function: btOpen", ex.Message, SettingsHelper.AppSettings.bDisplayMessages, tech, ex.ToString)
        End Try
        ' The result is btStatus's status, or -1 after an exception. It is not the open call's
        ' status, which had to be 0 to get this far.
        Return fnStatus
    End Function

        ''' <summary>
        ''' Operation 28 is sent with the zeroed blocks, and its status is not stored in
        ''' Globals.LastStatus.
        ''' </summary>
        Public Function btReset() As Int16
            Dim intStatus As Int16 = 0

            Dim Oper As Int16
            Try
                Oper = 28

                intStatus = BtrieveNative.BtrCall(Oper, nullPB, System.IntPtr.Zero, 0, nullKey, 0, 0)
            Catch ex As Exception
                Globals.LogError("Error in Function: btReset - ", Err.Number, Err.Description)
                intStatus = -1
            End Try
            Return intStatus
        End Function

        ''' <summary>
        ''' The key number is set to -1 and passed with operation 15, which writes the statistics
        ''' btOpen parses into the data buffer. A nonzero status is logged with text chosen here: 3
        ''' and 22 get their own wording and every other code a generic one.
        ''' </summary>
        Public Function btStatus() As Int16
            Dim statustext As String
            Globals.CurrentKeyNumber = -1
            Try
                With Globals.FileStates(pbIndex)
                    .DataLength = 33000
                    .KeyLength = 255
                    Globals.LastStatus = BtrieveNative.BtrCall(15, .PositionBlock, .DataBuffer, .DataLength, .KeyBuffer, .KeyLength, Globals.CurrentKeyNumber)
                    If Globals.LastStatus <> 0 Then
                        If Globals.LastStatus = 3 Then
                            statustext = "Duplicate Key Error: Key already exists - "
                        ElseIf Globals.LastStatus = 22 Then
                            statustext = "Invalid Key Path : "
                        Else
                            statustext = "Not Defined Error At Key Path: "
                        End If

                        Globals.LogError("Error in Function: btStatus - ", Globals.LastStatus, statustext)
                    End If
                End With
            Catch ex As Exception
                Globals.LogError("Error in Function: btStatus - ", Err.Number, Err.Description)
                Globals.LastStatus = -1
            End Try
            Return Globals.LastStatus
        End Function

        ''' <summary>
        ''' Operation 33 plus LockBias reads the first record in physical order without a key;
        ''' btOpen relies on it to learn the record length.
        ''' </summary>
        Public Function btStepFirst(Optional LockBias As Int16 = 0) As Int16
            Dim Oper As Int16 = 33 + LockBias
            Try
                With Globals.FileStates(pbIndex)
                    .DataLength = 33000
                    Globals.LastStatus = BtrieveNative.BtrCall(Oper, .PositionBlock, .DataBuffer, .DataLength, nullKey, 0, 0)
                End With
            Catch ex As Exception
                Globals.LogError("Error in Function: btStepFirst - ", Err.Number, Err.Description)
                Globals.LastStatus = -1
            End Try
            Return Globals.LastStatus
        End Function

        ''' <summary>
        ''' Operation 34 reads the last record in physical order.
        ''' </summary>
        Public Function btStepLast(Optional LockBias As Int16 = 0) As Int16
            Dim Oper As Int16 = 34 + LockBias
            Try
                With Globals.FileStates(pbIndex)
                    .DataLength = 33000
                    Globals.LastStatus = BtrieveNative.BtrCall(Oper, .PositionBlock, .DataBuffer, .DataLength, nullKey, 0, 0)
                End With
    
            Catch ex As Exception
                Globals.LogError("Error in Function: btStepLast - ", Err.Number, Err.Description)
                Globals.LastStatus = -1
            End Try
            Return Globals.LastStatus
        End Function
    
        ''' <summary>
        ''' Operation 24 reads the record physically after the current one.
        ''' </summary>
        Public Function btStepNext(Optional LockBias As Int16 = 0) As Int16
            Dim Oper As Int16 = 24 + LockBias
            Try
                With Globals.FileStates(pbIndex)
                    .DataLength = 33000
                    Globals.LastStatus = BtrieveNative.BtrCall(Oper, .PositionBlock, .DataBuffer, .DataLength, nullKey, 0, 0)
                End With
            Catch ex As Exception
                Globals.LogError("Error in Function: btStepNext - ", Err.Number, Err.Description)
                Globals.LastStatus = -1
            End Try
            Return Globals.LastStatus
        End Function


        ''' <summary>
        ''' Operation 35 reads the record physically before the current one.
        ''' </summary>
        Public Function btStepPrevious(Optional LockBias As Int16 = 0) As Int16
            Dim Oper As Int16 = 35 + LockBias
            Try
                With Globals.FileStates(pbIndex)
                    .DataLength = 33000
                    Globals.LastStatus = BtrieveNative.BtrCall(Oper, .PositionBlock, .DataBuffer, .DataLength, nullKey, 0, 0)
                End With
            Catch ex As Exception
                Globals.LogError("Error in Function: btStepPrevious - ", Err.Number, Err.Description)
                Globals.LastStatus = -1
            End Try

            Return Globals.LastStatus
        End Function

        ''' <summary>
        ''' Operation 25 passes nullPB as both the position block and the key buffer, and returns
        ''' its status directly.
        ''' </summary>
        Public Function btStop() As Int16
            Dim intStatus As Int16 = 0
            Dim Oper As Int16

            Try
                Oper = 25

                intStatus = BtrieveNative.BtrCall(Oper, nullPB, System.IntPtr.Zero, 0, nullPB, 0, 0)
            Catch ex As Exception
                Globals.LogError("Error in Function: btStop - ", Err.Number, Err.Description)
                intStatus = -1
            End Try
            Return intStatus
        End Function

        ''' <summary>
        ''' Operation 27 uses the slot's position block, and KeyNumber goes in the key-number
        ''' argument to say which lock the engine releases.
        ''' </summary>
        Public Function btUnlock(KeyNumber As Int16) As Int16
            Dim Oper As Int16
            Try
                With Globals.FileStates(pbIndex)
                    .DataLength = 33000
                    Oper = 27
                    Globals.LastStatus = BtrieveNative.BtrCall(Oper, .PositionBlock, .DataBuffer, .DataLength, nullKey, 0, KeyNumber)
                End With
            Catch ex As Exception
                Globals.LogError("Error in Function: btUnlock - ", Err.Number, Err.Description)
                Globals.LastStatus = -1
            End Try
            Return Globals.LastStatus
        End Function
    
        ''' <summary>
        ''' Operation 3 plus LockBias sends the full RecordLength bytes from the data buffer, even
        ''' when only a few fields changed.
        ''' </summary>
        Public Function btUpdate(KeyNumber As Int16, Optional LockBias As Int16 = 0) As Int16
            Dim Oper As Int16 = 3 + LockBias
            Dim lenRec As Int32
            Try
                With Globals.FileStates(pbIndex)
                    ' Assumes you moved the record over or populated the buffer yourself!
                    lenRec = .RecordLength
                    .KeyLength = 255
                    Globals.LastStatus = BtrieveNative.BtrCall(Oper, .PositionBlock, .DataBuffer, lenRec, .KeyBuffer, .KeyLength, KeyNumber)
                End With
            Catch ex As Exception
                Globals.LogError("Error in Function: btUpdate - ", Err.Number, Err.Description)
                Globals.LastStatus = -1
            End Try
            Return Globals.LastStatus
        End Function

        ''' <summary>
        ''' Operation 26 fills the caller's BTR_VERSION structure by reference, with the file name
        ''' as the key and the structure's marshalled size as the buffer length. An empty name
        ''' returns -1 before any call.
        ''' </summary>
        Public Function btVersion(Filename As String, ByRef version As BTR_VERSION) As Int16
            Dim p1() As Byte
            Dim X As Int32
            Dim NamelenB As Byte
            Dim iVersionSize As Integer
            Dim fileNameMod As String

            If Filename = String.Empty OrElse Filename.Length = 0 Then
                Return -1
            End If

            iVersionSize = getSizeOfVersion(version)

            fileNameMod = Filename.Replace("/", "\").Trim

            'allocate space for file name
            ReDim p1(fileNameMod.Length)

            ' The name is copied as ANSI bytes plus a trailing zero, so an 8-character name needs
            ' 9 bytes in p1. The length passed is the character count without the zero.
            For X = 0 To fileNameMod.Length - 1
                p1(X) = CByte(Asc(Mid(fileNameMod, X + 1, 1)))
            Next X
            p1(fileNameMod.Length) = 0

            NamelenB = CByte(fileNameMod.Length)

            Try
                Dim dataReturn As IntPtr = IntPtr.Zero
                Globals.LastStatus = BtrieveNative.BtrCallVersion(26, nullPB, version, iVersionSize, p1, NamelenB, 0)
            Catch ex As Exception
                Globals.LogError("Error in Function: btVersion - ", Err.Number, Err.Description)
                Globals.LastStatus = -1
            End Try

            Return Globals.LastStatus
        End Function

        ' Private Helper functions
        Protected Function getSizeOfVersion(Version As BTR_VERSION) As Integer
            ' Marshal.SizeOf gives the structure's unmanaged size as laid out for interop, which
            ' is the space the engine writes into.
            Return Marshal.SizeOf(Version)
        End Function

        ''' <summary>
        ''' Being Overridable lets a derived class intercept every version store; this version
        ''' writes into the slot.
        ''' </summary>
        Protected Overridable Sub StorePeachtreeVersion(ByVal PTVersion As Double)
            Globals.FileStates(pbIndex).PeachtreeVersion = PTVersion
        End Sub

        ' Properties
        Public ReadOnly Property FileFlags As Int16
            Get
                ' This value comes from the statistics btOpen parsed at offset 10 and is not
                ' refreshed by later calls.
                Return Globals.FileStates(pbIndex).FileFlags
            End Get
        End Property

        Public ReadOnly Property FileVersionNumber As Byte
            Get
                Return Globals.FileStates(pbIndex).FileVersion
            End Get
        End Property

    Public ReadOnly Property IsDemo As Boolean
        Get
            Return LicenseCheck.IsDemo
        End Get
    End Property

    ''' <summary>
    ''' Every keyed call in this class sets KeyLength to 255 or passes 255 directly, so a value set
    ''' here is replaced before those calls send it.
    ''' </summary>
    Public Property KeyBufferLength As Byte
        Get
            Return Globals.FileStates(pbIndex).KeyLength
        End Get
        Set(value As Byte)
            Globals.FileStates(pbIndex).KeyLength = value
        End Set
    End Property

    Public ReadOnly Property KeyExtendedDataType(KeyIndex As Int16) As Byte
        Get
            ' Each Key* indexed property returns 0 for an index outside 0 to NumberOfIndexes-1
            ' instead of throwing. With 3 indexes, KeyIndex 3 gives 0.
            If KeyIndex < 0 Or KeyIndex >= Globals.FileStates(pbIndex).NumberOfIndexes Then
                Return 0
            Else
                Return Globals.FileStates(pbIndex).Keys(KeyIndex).ExtendedDataType
            End If
        End Get
    End Property

    Public ReadOnly Property KeyFlags(KeyIndex As Int16) As Int16
        Get
            If KeyIndex < 0 Or KeyIndex >= Globals.FileStates(pbIndex).NumberOfIndexes Then
                Return 0
            Else
                Return Globals.FileStates(pbIndex).Keys(KeyIndex).Flags
            End If
        End Get
    End Property

    Public ReadOnly Property KeyLength(KeyIndex As Int16) As Int16
        Get
            If KeyIndex < 0 Or KeyIndex >= Globals.FileStates(pbIndex).NumberOfIndexes Then
                Return 0
            Else
                Return Globals.FileStates(pbIndex).Keys(KeyIndex).Length
            End If
        End Get
    End Property

    Public ReadOnly Property KeyNumber(KeyIndex As Int16) As Byte
        Get
            If KeyIndex < 0 Or KeyIndex >= Globals.FileStates(pbIndex).NumberOfIndexes Then
                Return 0
            Else
                Return Globals.FileStates(pbIndex).Keys(KeyIndex).KeyNumber
            End If
        End Get
    End Property

    ' KeyPosition
    Public ReadOnly Property KeyPosition(KeyIndex As Int16) As Int16
        Get
            If KeyIndex < 0 Or KeyIndex >= Globals.FileStates(pbIndex).NumberOfIndexes Then
                Return 0
            Else
                Return Globals.FileStates(pbIndex).Keys(KeyIndex).Position
            End If
        End Get
    End Property

    ' KeyUniqueValues
    Public ReadOnly Property KeyUniqueValues(KeyIndex As Int16) As Int32
        Get
            If KeyIndex < 0 Or KeyIndex >= Globals.FileStates(pbIndex).NumberOfIndexes Then
                Return 0
            Else
                Return Globals.FileStates(pbIndex).Keys(KeyIndex).UniqueValues
            End If
        End Get
    End Property


    ' NewGUID
    Public ReadOnly Property NewGUID As String
        Get
            ' Guid.ToString gives the hyphenated 36-character form, so the braced result is 38
            ' characters.
            Return "{" & Guid.NewGuid.ToString & "}"
        End Get
    End Property

    ' NumberOfIndices
    Public ReadOnly Property NumberOfIndices As Byte
        Get
            Return Globals.FileStates(pbIndex).NumberOfIndexes
        End Get
    End Property

    Public ReadOnly Property NumberOfRecords As Int32
        Get
            ' The count is read when the file opens; inserts and deletes made through this object
            ' do not change it.
            Return Globals.FileStates(pbIndex).NumberOfRecords
        End Get
    End Property

    Public ReadOnly Property NumberOfUnusedDuplicatePointers As Byte
        Get
            Return Globals.FileStates(pbIndex).UnusedDuplicatePointers
        End Get
    End Property

    Public ReadOnly Property PageSize As Int16
        Get
            Return Globals.FileStates(pbIndex).PageSize
        End Get
    End Property


    ''' <summary>
    ''' Position reads and writes an Int32 at offset 0 of the data buffer, the same spot
    ''' btGetPosition fills and btGetDirect reads. Setting it overwrites any record bytes there.
    ''' </summary>
    Public Property Position As Int32
        Get
            Return Globals.GetRecordInt32(pbIndex, 0)
        End Get
        Set(value As Int32)
            Globals.SetRecordInt32(pbIndex, 0, value)
        End Set
    End Property

    Public ReadOnly Property ProductVersion As String
        Get
            ' The assembly version has four dotted parts.
            Return Me.GetType.Assembly.GetName.Version.ToString
        End Get
    End Property

    Public ReadOnly Property PTVersion As Double
        Get
            Return Globals.FileStates(pbIndex).PeachtreeVersion
        End Get
    End Property


    ''' <summary>
    ''' Reads or writes one byte of the data buffer at offset, with no check against RecordLength.
    ''' The setter reaches the slot through ThreadIndex, which returns pbIndex.
    ''' </summary>
    Public Property RecordByte(ByVal offset As Int32) As Byte
        Get
            Return Marshal.ReadByte(Globals.FileStates(pbIndex).DataBuffer, offset)
        End Get
        Set(value As Byte)
            Marshal.WriteByte(Globals.FileStates(ThreadIndex).DataBuffer, offset, value)
        End Set
    End Property

    ' RecordLength (get)
    Public ReadOnly Property RecordLength As Int32
        Get
            Return Globals.FileStates(pbIndex).RecordLength
        End Get
    End Property

    ' RecordLengthRead (get)
    Public ReadOnly Property RecordLengthRead As Int32
        Get
            ' This is the length the last call left in DataLength, whereas RecordLength stays at
            ' the value btOpen fixed.
            Return Globals.FileStates(pbIndex).DataLength
        End Get
    End Property

    Public Sub SetKeyByte(ByVal Data As Byte, ByVal Offset As Int16)
        ' The parameters are swapped on the way through: Data comes first here but Offset comes
        ' first for PutKeyByte.
        Globals.PutKeyByte(pbIndex, Offset, Data)
    End Sub


    ' SetKeyGUID
    Public Sub SetKeyGUID(sGUID As String, Offset As Int16)
        Globals.PutKeyGuid(pbIndex, Offset, sGUID)
    End Sub

    ' SetKeyInt16
    Public Sub SetKeyInt16(ByVal value As Int16, ByVal Offset As Int16)

        Globals.PutKeyInt16(pbIndex, Offset, value)
    End Sub

    ' SetKeyInt32
    Public Sub SetKeyInt32(ByVal value As Int32, ByVal Offset As Int16)

        Globals.PutKeyInt32(pbIndex, Offset, value)
    End Sub

    ' SetKeyString
    Public Sub SetKeyString(ByVal Text As String, ByVal Length As Int16, ByVal Offset As Int16)

        ' Length is passed on to PutKeyString along with Text.
        Globals.PutKeyString(pbIndex, Offset, Text, Length)
    End Sub

    ' SetKeyBTDate
    Public Sub SetKeyBTDate(ByVal InputDate As Date, ByVal Offset As Int16)

        Globals.PutKeyDate(pbIndex, Offset, InputDate)

    End Sub

    ' SetKeyTimestamp
    Public Sub SetKeyTimestamp(ByVal Timestamp As Date, Offset As Int16)
        'http://en.wikipedia.org/wiki/Unix_time
        Dim span As Int32 = CType(DateDiff("s", New Date(1970, 1, 1), Timestamp, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1), Int32) + 25200
        ' span is the whole seconds from 1970-01-01 to Timestamp, plus 25200. For example,
        ' 1970-01-01 00:01:00 gives 60 + 25200 = 25260. A result outside the Int32 range fails the
        ' conversion, and the exception is not caught here.
        Globals.PutKeyInt32(pbIndex, Offset, span)
    End Sub


    ' btStatusText
    Public Function btStatusText(ByVal StatusCode As Int32) As String
        ' Statuses missing from this list, including this class's -1, fall through to the
        ' unknown-code text.
        Select Case StatusCode
            Case 0
                Return "from Btrieve Status Codes: No Error"
            Case 1
                Return "from Btrieve Status Codes: File Not Found"
            Case 2
                Return "from Btrieve Status Codes: Item Not Found"
            Case 3
                Return "from Btrieve Status Codes: End Of File."
            Case 4
                Return "from Btrieve Status Codes: Modified Contents Buffer"
            Case 5
                Return "from Btrieve Status Codes: Invalid File Name"
            Case 6
                Return "from Btrieve Status Codes: File Not Open"
            Case 7
                Return "from Btrieve Status Codes: Duplicate Key Value."
            Case 8
                Return "from Btrieve Status Codes: Invalid Key Number for Specified Operation"
            Case 9
                Return "from Btrieve Status Codes: Different Key Number"
            Case 10
                Return "from Btrieve Status Codes: Invalid Positioning / External File Mapping."
            Case 11
                Return "from Btrieve Status Codes: End of File Error"
            Case 12
                Return "from Btrieve Status Codes: Btrieve Operation Cannot Complete Because EOF or BOF Has Been Reached"
            Case 13
                Return "from Btrieve Status Codes: Modifiable Key / Data Buffer Length Error"
            Case 14
                Return "from Btrieve Status Codes: Position Block Length Error"
            Case 15
                Return "from Btrieve Status Codes: Page Size Error"
            Case 16
                Return "from Btrieve Status Codes: Create I/O Error"
            Case 17
                Return "from Btrieve Status Codes: Number of Indexes Error"
            Case 18
                Return "from Btrieve Status Codes: Invalid Key Position"
            Case 19
                Return "from Btrieve Status Codes: Invalid Record Length"
            Case 20
                Return "from Btrieve Status Codes: Invalid Key Length Error"
            Case 21
                Return "from Btrieve Status Codes: Not A Btrieve File"
            Case 22
                Return "from Btrieve Status Codes: Invalid Key Path"
            Case 23
                Return "from Btrieve Status Codes: Access to File Denied"
            Case 24
                Return "from Btrieve Status Codes: Maximum Open Files Error"
            Case 25
                Return "from Btrieve Status Codes: Invalid Alternating Collating Sequence Definition"
            Case 26
                Return "from Btrieve Status Codes: Pre-Image Open Error"
            Case 27
                Return "from Btrieve Status Codes: Pre-Image I/O Error"
            Case 41
                Return "from Btrieve Status Codes: Cache Memory Error"
            Case 46
                Return "from Btrieve Status Codes: Permission Error"
            Case 58
                Return "from Btrieve Status Codes: Recovery Error"
            Case 80
                Return "from Btrieve Status Codes: Data Directory Not Found"
            Case 84
                Return "from Btrieve Status Codes: FCR Not Available"
            Case 85
                Return "from Btrieve Status Codes: Incorrect LSN Packet Size"
            Case 86
                Return "from Btrieve Status Codes: File is Not Recoverable"
            Case 87
                Return "from Btrieve Status Codes: No File ID or Invalid File ID"
            Case 88
                Return "from Btrieve Status Codes: File Already Open"
            Case 94
                Return "from Btrieve Status Codes: Application and Data Dictionary Mismatch"
            Case 116
                Return "from Btrieve Status Codes: Incompatible Mode Error"
        End Select
        Return "from Btrieve Status Codes: Unknown Code: Contact Zalriren"
    End Function

    ''' <summary>
    ''' Setting ThreadIndex points the instance at another slot, so every later method and property
    ''' works on that slot's file and buffers. The old slot is not released.
    ''' </summary>
    Public Property ThreadIndex As Int16
        Get
            Try
                Return pbIndex
            Catch ex As Exception
                Err.Raise(-2147221405, "Trebly Error Procedure", ex.Message, Nothing, Nothing)
                Return 0
            End Try
        End Get
        Set(value As Int16)
            pbIndex = value

        End Set
    End Property


End Class
