Imports PawCom2
Imports PawCom2.PublicDefinitions

''' <summary>
''' PawCom2's Btrieve class on a file of 20-byte records: an Int32 id at 0 (key 0, unique) and a
''' 10-byte name at 4 (key 1, duplicates allowed, modifiable).
''' </summary>
Public Class BtrieveTests

    ''' <summary>
    ''' Each test gets its own file, because the test framework creates a new instance of the class
    ''' for each test.
    ''' </summary>
    Private ReadOnly fileName As String = Path.Combine(NewFolder(), "PEOPLE.DAT")

    Public Sub New()
        ' The file is created without Licensed, so creating it does not depend on registration,
        ' unlike btOpen.
        Assert.Equal(0S, CreateFile(fileName, 20, New Short() {0, 0, 4, 0, 1}, New Short() {1, 4, 10, 3, 0}))
    End Sub

    Private Shared Sub PutRecord(ByVal b As Btrieve, ByVal Id As Integer, ByVal Name As String)
        ' The record is twenty zero bytes before filling. A one-letter name such as "B" leaves the
        ' other nine name bytes zero. A name longer than 16 characters would make CopyTo throw.
        Dim bytes(19) As Byte
        BitConverter.GetBytes(Id).CopyTo(bytes, 0)
        System.Text.Encoding.ASCII.GetBytes(Name).CopyTo(bytes, 4)
        For i As Integer = 0 To 19
            ' The record is copied byte by byte into the object's record buffer, which btInsert
            ' and btUpdate then write.
            b.RecordByte(i) = bytes(i)
        Next
    End Sub

    Private Shared Function Id(ByVal b As Btrieve) As Integer
        ' The id is rebuilt from the first four bytes of the current record, using the same byte
        ' order BitConverter used to write it.
        Return BitConverter.ToInt32(New Byte() {b.RecordByte(0), b.RecordByte(1), b.RecordByte(2), b.RecordByte(3)}, 0)
    End Function

    ''' <summary>Opens the file and inserts ids 10 B, 20 A, 30 C, 40 A.</summary>
    Private Function OpenWithPeople() As Btrieve
        Dim b As New Btrieve
        Assert.Equal(0S, b.btOpen(fileName, 0))
        ' The ids ascend, but the names do not. Key 0 therefore yields 10, 20, 30, 40, while key 1
        ' yields A (20), A (40), B (10), C (30).
        For Each p In {(10, "B"), (20, "A"), (30, "C"), (40, "A")}
            PutRecord(b, p.Item1, p.Item2)
            Assert.Equal(0S, b.btInsert(0))
        Next
        Return b
    End Function

    <Fact>
    Public Sub OpenIsRefusedUntilTheLibraryIsRegistered()
        Dim b As New Btrieve
        ' Without Licensed the same file is refused. Once registered, the same object can open it.
        Assert.Equal(CShort(BtrieveStatus.AccessToFileDenied), b.btOpen(fileName, 0))
        Licensed(Sub()
                     Assert.Equal(0S, b.btOpen(fileName, 0))
                     b.btClose()
                 End Sub)
    End Sub

    ''' <summary>The slot of an object that opened and closed the file, held only by Holder.</summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Function OpenedAndClosed(ByVal Holder As List(Of Btrieve)) As Short
        ' NoInlining keeps b in this frame, so after the method returns only Holder refers to it.
        Dim b As New Btrieve
        Assert.Equal(0S, b.btOpen(fileName, 0))
        b.btClose()
        Holder.Add(b)
        Return b.ThreadIndex
    End Function

    ''' <summary>
    ''' Objects dropped without btClose give their slots back when collected, and a closed object
    ''' that is collected later leaves its old slot to the object that holds it now.
    ''' </summary>
    <Fact>
    Public Sub DroppedObjectsGiveTheirSlotsBack()
        Licensed(Sub()
                     Dim holder As New List(Of Btrieve)
                     Dim closedSlot As Short = OpenedAndClosed(holder)
                     Dim kept = OpenWithPeople()
                     ' The slot released by btClose is given to the next object that opens a file.
                     Assert.Equal(closedSlot, kept.ThreadIndex)
                     ' Clearing the list removes the last reference to the closed object, so it
                     ' can be collected while kept still owns its old slot.
                     holder.Clear()
                     Dim other As String = Path.Combine(Path.GetDirectoryName(fileName), "OTHER.DAT")
                     Assert.Equal(0S, CreateFile(other, 20, New Short() {0, 0, 4, 0, 1}))
                     ' Two thousand objects are opened and dropped so that collections run and
                     ' collect them, along with the cleared object. Kept must still read its own
                     ' file afterwards.
                     For i As Integer = 1 To 2000
                         Assert.Equal(0S, New Btrieve().btOpen(other, 0))
                     Next
                     Assert.Equal(0S, kept.btGetFirst(0, 0))
                     Assert.Equal(10, Id(kept))
                     kept.btClose()
                 End Sub)
    End Sub

    <Fact>
    Public Sub MissingFileIsNotFoundAndDuplicateIsRefused()
        Licensed(Sub()
                     Assert.Equal(CShort(BtrieveStatus.FileNotFound), New Btrieve().btOpen(Path.Combine(Path.GetDirectoryName(fileName), "NONE.DAT"), 0))
                     Dim b = OpenWithPeople()
                     PutRecord(b, 20, "D")
                     ' Id 20 already exists on unique key 0.
                     Assert.Equal(CShort(BtrieveStatus.DuplicateKeyValue), b.btInsert(0))
                     b.btClose()
                 End Sub)
    End Sub

    <Fact>
    Public Sub GetsByKeyFindTheirRecords()
        Licensed(Sub()
                     Dim b = OpenWithPeople()
                     b.SetKeyInt32(20, 0)
                     Assert.Equal(0S, b.btGetEqual(0)) : Assert.Equal(20, Id(b))
                     Assert.Equal(0S, b.btGetNext(0)) : Assert.Equal(30, Id(b))
                     Assert.Equal(0S, b.btGetPrevious(0)) : Assert.Equal(20, Id(b))
                     b.SetKeyInt32(20, 0)
                     ' With the key at 20, Greater skips 20 and gives 30. With the key at 25,
                     ' GreaterThanOrEqual also gives 30, since no record holds 25.
                     Assert.Equal(0S, b.btGetGreater(0)) : Assert.Equal(30, Id(b))
                     b.SetKeyInt32(25, 0)
                     Assert.Equal(0S, b.btGetGreaterThanOrEqual(0)) : Assert.Equal(30, Id(b))
                     b.SetKeyInt32(20, 0)
                     ' Less than 20 gives 10. LessThanOrEqual with 25 gives 20.
                     Assert.Equal(0S, b.btGetLess(0)) : Assert.Equal(10, Id(b))
                     b.SetKeyInt32(25, 0)
                     Assert.Equal(0S, b.btGetLessThanOrEqual(0)) : Assert.Equal(20, Id(b))
                     b.SetKeyInt32(25, 0)
                     Assert.Equal(CShort(BtrieveStatus.KeyValueNotFound), b.btGetEqual(0))
                     Assert.Equal(0S, b.btGetFirst(0)) : Assert.Equal(10, Id(b))
                     Assert.Equal(0S, b.btGetLast(0)) : Assert.Equal(40, Id(b))
                     ' Next after the last record returns EndOfFile instead of wrapping around.
                     Assert.Equal(CShort(BtrieveStatus.EndOfFile), b.btGetNext(0))
                     ' Duplicates on the name key come in the order they were inserted.
                     b.SetKeyString("A", 10, 0)
                     Assert.Equal(0S, b.btGetEqual(1)) : Assert.Equal(20, Id(b))
                     Assert.Equal(0S, b.btGetNext(1)) : Assert.Equal(40, Id(b))
                     ' After the two A records, key 1 moves on to B, which is id 10.
                     Assert.Equal(0S, b.btGetNext(1)) : Assert.Equal(10, Id(b))
                     b.btClose()
                 End Sub)
    End Sub

    <Fact>
    Public Sub StepsUpdateDeleteAndDirect()
        Licensed(Sub()
                     Dim b = OpenWithPeople()
                     ' Steps follow the records in file order, which here matches the order they
                     ' were inserted.
                     Assert.Equal(0S, b.btStepFirst()) : Assert.Equal(10, Id(b))
                     Assert.Equal(0S, b.btStepNext()) : Assert.Equal(20, Id(b))
                     Assert.Equal(0S, b.btStepLast()) : Assert.Equal(40, Id(b))
                     Assert.Equal(0S, b.btStepPrevious()) : Assert.Equal(30, Id(b))

                     b.SetKeyInt32(20, 0)
                     b.btGetEqual(0)
                     ' Changing the name is allowed because key 1 is modifiable. Id 20 is kept, so
                     ' key 0 does not change.
                     PutRecord(b, 20, "Z")
                     Assert.Equal(0S, b.btUpdate(0))
                     ' The position of record 20 is saved, the file moves to another record, and
                     ' btGetDirect returns to the saved position.
                     Assert.Equal(0S, b.btGetPosition(0))
                     Dim where As Integer = b.Position
                     b.btGetFirst(0)
                     b.Position = where
                     Assert.Equal(0S, b.btGetDirect(0)) : Assert.Equal(20, Id(b))
                     ' Deletes the current record, id 20.
                     Assert.Equal(0S, b.btDelete())
                     b.btClose()

                     Dim again As New Btrieve
                     Assert.Equal(0S, again.btOpen(fileName, 0))
                     ' The file is reopened, so the count of three and the missing "Z" show the
                     ' update and the delete were written to the file.
                     Assert.Equal(3, again.NumberOfRecords)
                     again.SetKeyString("Z", 10, 0)
                     Assert.Equal(CShort(BtrieveStatus.KeyValueNotFound), again.btGetEqual(1))
                     again.btClose()
                 End Sub)
    End Sub

    <Fact>
    Public Sub StatGivesFileAndKeySpecsAndPercentages()
        Licensed(Sub()
                     OpenWithPeople().btClose()
                     Dim b As New Btrieve
                     Assert.Equal(0S, b.btOpen(fileName, 0))
                     Assert.Equal(20, b.RecordLength)
                     Assert.Equal(4, b.NumberOfRecords)
                     Assert.Equal(2, CInt(b.NumberOfIndices))
                     ' The name starts at byte offset 4 but is reported as position 5, so
                     ' positions here count from 1.
                     Assert.Equal(5S, b.KeyPosition(1))
                     Assert.Equal(10S, b.KeyLength(1))
                     ' The low flag bit is set on key 1, the key that allows duplicates.
                     Assert.Equal(1S, CShort(b.KeyFlags(1) And 1))
                     Assert.Equal(1, CInt(b.KeyExtendedDataType(0)))
                     ' The file has only two keys, so KeyLength(2) is 0.
                     Assert.Equal(0S, b.KeyLength(2))

                     Dim percent As Double = -1
                     b.btGetFirst(0)
                     ' The first record is at 0 percent. The last, the fourth of four, is above
                     ' 50.
                     Assert.Equal(0S, b.btFindPercentage(0, percent)) : Assert.Equal(0.0, percent)
                     b.btGetLast(0)
                     b.btFindPercentage(0, percent) : Assert.True(percent > 50)
                     ' Going to 0 percent on key 0 returns the lowest id, 10.
                     Assert.Equal(0S, b.btGetByPercentage(0, 0)) : Assert.Equal(10, Id(b))

                     Dim version As New BTR_VERSION
                     Assert.Equal(0S, b.btVersion(fileName, version))
                     Assert.True(version.LocalClientVersion > 0)
                     b.btClose()
                 End Sub)
    End Sub

    <Fact>
    Public Sub AbortedTransactionLeavesNothingAndEndedOneKeepsItsInsert()
        Licensed(Sub()
                     Dim b = OpenWithPeople()
                     Assert.Equal(0S, b.btBeginTransaction(True))
                     PutRecord(b, 50, "E") : b.btInsert(0)
                     ' Aborting undoes the insert of 50, so a later lookup of 50 is not found.
                     Assert.Equal(0S, b.btAbortTransaction())
                     b.SetKeyInt32(50, 0)
                     Assert.Equal(CShort(BtrieveStatus.KeyValueNotFound), b.btGetEqual(0))

                     Assert.Equal(0S, b.btBeginTransaction(False))
                     PutRecord(b, 60, "F") : b.btInsert(0)
                     ' Ending the transaction keeps the insert of 60, so it is found afterwards.
                     Assert.Equal(0S, b.btEndTransaction())
                     b.SetKeyInt32(60, 0)
                     Assert.Equal(0S, b.btGetEqual(0))
                     b.btClose()
                 End Sub)
    End Sub

End Class
