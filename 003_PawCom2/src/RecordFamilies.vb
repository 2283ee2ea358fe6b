''' <summary>
''' The data version of one record slot under every member name a record class reads it by. Each
''' member holds FileStates(n).PeachtreeVersion (for example 27.1), never the Btrieve file-format
''' byte that FileState.FileVersion holds.
''' </summary>
Friend Structure SlotVersion
    ''' <summary>
    ''' Every member is a Double, so version numbers with decimals compare directly. Because
    ''' SlotVersion is a Structure, each caller holds its own copy, and assigning to one member
    ''' changes neither the slot nor any other copy.
    ''' </summary>
    Public brz, Version, dbVersion, iSdftVersion, dblVersion, FileVersion, Revision, rAppVersion, DataVersion, dVersion, RevNum, dVersionNumber, BankSysVer As Double

    ''' <summary>
    ''' Builds every member from a single read of slot n. n goes to FileStates as given, with no
    ''' range check here. LineItems.Initialize, for example, returns False for a negative slot
    ''' before it reaches FileStates.
    ''' </summary>
    Friend Sub New(ByVal n As Short)
        ' The slot's version is read once, at construction. A SlotVersion kept after this reflects
        ' the slot as it was at that moment, not a later change to it.
        Dim v As Double = FileStates(n).PeachtreeVersion
        ' All members receive the same v. A class reading Version and one reading RevNum on the
        ' same slot therefore agree: a slot at 27.1 gives 27.1 under both names.
        brz = v : Version = v : dbVersion = v : iSdftVersion = v : dblVersion = v : FileVersion = v : Revision = v
        rAppVersion = v : DataVersion = v : dVersion = v : RevNum = v : dVersionNumber = v : BankSysVer = v
    End Sub
End Structure

''' <summary>
''' The record-buffer helper families of the record classes. Each record class reaches its slot's
''' record buffer through a family of its own; every name here is a forward to one of the record
''' buffer operations beside it (GetRecord*/SetRecord*, ClearRecordBuffer). Offsets below 0 mark a
''' field the data version lacks: reads give the empty value and writes do nothing.
''' </summary>
Partial Friend Module Globals

#Region "Version tables"
    ' One table under fifteen names, all read once in Initialize(n).

    Friend Function bpe(ByVal n As Short) As SlotVersion
        ' bpe and each version function after it build a new SlotVersion from FileStates at the
        ' time of the call. They differ only in name, so any of them can stand in for another on
        ' the same slot.
        Return New SlotVersion(n)
    End Function

    Friend Function pbfile(ByVal n As Short) As SlotVersion
        Return New SlotVersion(n)
    End Function

    Friend Function pb(ByVal n As Short) As SlotVersion
        ' Shares its stem with the pb* record helpers further down, but it only returns the
        ' version copy and never touches the record buffer.
        Return New SlotVersion(n)
    End Function

    Friend Function gudtFiles(ByVal n As Short) As SlotVersion
        Return New SlotVersion(n)
    End Function

    Friend Function g_pb(ByVal n As Short) As SlotVersion
        Return New SlotVersion(n)
    End Function

    Friend Function gaPBInfo(ByVal n As Short) As SlotVersion
        Return New SlotVersion(n)
    End Function

    ''' <summary>
    ''' Read as Globals.FileInfo(n) by Roles. Being a function, it never stands for a type, so
    ''' FileInfo written as a type (System.IO.FileInfo) still binds to System.IO.
    ''' </summary>
    Friend Function FileInfo(ByVal n As Short) As SlotVersion
        ' Returns a copied structure, so a caller that changes a member of the result leaves the
        ' slot untouched.
        Return New SlotVersion(n)
    End Function

    Friend Function PBFiles(ByVal n As Short) As SlotVersion
        Return New SlotVersion(n)
    End Function

    Friend Function glbPawbase(ByVal n As Short) As SlotVersion
        Return New SlotVersion(n)
    End Function

    Friend Function Banks(ByVal n As Short) As SlotVersion
        Return New SlotVersion(n)
    End Function

    Friend Function DataFiles(ByVal n As Short) As SlotVersion
        Return New SlotVersion(n)
    End Function

    Friend Function bData(ByVal n As Short) As SlotVersion
        Return New SlotVersion(n)
    End Function

    Friend Function PB_Header(ByVal n As Short) As SlotVersion
        Return New SlotVersion(n)
    End Function

    Friend Function pbArray(ByVal n As Short) As SlotVersion
        Return New SlotVersion(n)
    End Function

    Friend Function V2_ByteAreas(ByVal n As Short) As SlotVersion
        ' Like the functions above, it takes nothing but the slot number, so the version it gives
        ' depends on FileStates alone.
        Return New SlotVersion(n)
    End Function

#End Region

#Region "Addresses, Aflocat, Alarm (bp*/bq*)"

    Friend Sub bpf(ByVal n As Short)
        ' Clears slot n's record buffer through ClearRecordBuffer. A field not written after this
        ' holds whatever that clear leaves in it.
        ClearRecordBuffer(n)
    End Sub

    Friend Function bpt(ByVal n As Short, ByVal ofs As Integer) As Integer
        ' Offsets are Integer here, while LineItems keeps Short offsets. A Short widens
        ' implicitly, so callers of both kinds bind to these helpers without conversion.
        Return GetRecordInt32(n, ofs)
    End Function

    Friend Sub bqq(ByVal n As Short, ByVal ofs As Integer, ByVal value As Integer)
        SetRecordInt32(n, ofs, value)
    End Sub

    Friend Function bpz(ByVal n As Short, ByVal ofs As Integer, ByVal len As Integer) As String
        ' len passes through unchanged as the field width. Read and write must use the same width
        ' for one field, as LineItems does with 21 for ItemID in both its getter and setter.
        Return GetRecordString(n, ofs, len)
    End Function

    Friend Sub bqu(ByVal n As Short, ByVal ofs As Integer, ByVal value As String, ByVal len As Integer)
        SetRecordString(n, ofs, value, len)
    End Sub

    Friend Function bpp(ByVal n As Short, ByVal ofs As Integer) As String
        ' A GUID comes back as a String rather than a System.Guid, and bqm takes that string form
        ' back. Callers keep the GUID as text between reading and writing it.
        Return GetRecordGuid(n, ofs)
    End Function

    Friend Sub bqm(ByVal n As Short, ByVal ofs As Integer, ByVal value As String)
        SetRecordGuid(n, ofs, value)
    End Sub

    Friend Function bph(ByVal n As Short, ByVal ofs As Integer) As Date
        ' bph and bqg pair on a Date field through GetRecordDate and SetRecordDate. The 8-byte
        ' date-and-time fields of other families are handled as a raw Long through GetRecordInt64
        ' instead.
        Return GetRecordDate(n, ofs)
    End Function

    Friend Sub bqg(ByVal n As Short, ByVal ofs As Integer, ByVal value As Date)
        SetRecordDate(n, ofs, value)
    End Sub

    Friend Function bpi(ByVal n As Short, ByVal ofs As Integer) As Byte
        ' A single byte. bqi takes a Byte, so a caller holding a wider number must narrow it
        ' before writing.
        Return GetRecordByte(n, ofs)
    End Function

    Friend Sub bqi(ByVal n As Short, ByVal ofs As Integer, ByVal value As Byte)
        SetRecordByte(n, ofs, value)
    End Sub

    Friend Function bpq(ByVal n As Short, ByVal ofs As Integer) As Short
        ' A 2-byte Int16. bqo writes the same width back, so a value read and rewritten unchanged
        ' keeps its bytes.
        Return GetRecordInt16(n, ofs)
    End Function

    Friend Sub bqo(ByVal n As Short, ByVal ofs As Integer, ByVal value As Short)
        SetRecordInt16(n, ofs, value)
    End Sub

#End Region

#Region "Alert, Archived*, Attachment, Employees (Get*Field/Set*Field)"
    ' "Integer" is 32-bit here and "Long" 64-bit (LastModified's 8-byte date and time).

    Friend Sub ClearData(ByVal n As Short)
        ' Like every clear name in this module, it forwards to ClearRecordBuffer. A record cleared
        ' under one family's name and filled under another's uses the same buffer for that slot.
        ClearRecordBuffer(n)
    End Sub

    Friend Function GetBooleanField(ByVal n As Short, ByVal ofs As Integer) As Boolean
        ' Booleans go through GetRecordBoolean here, as they do under GetField, PBEGetBool,
        ' pbGetBoolean, GetLogical and the other Boolean readers below.
        Return GetRecordBoolean(n, ofs)
    End Function

    Friend Sub SetBooleanField(ByVal n As Short, ByVal ofs As Integer, ByVal value As Boolean)
        SetRecordBoolean(n, ofs, value)
    End Sub

    Friend Function GetByteField(ByVal n As Short, ByVal ofs As Integer) As Byte
        Return GetRecordByte(n, ofs)
    End Function

    Friend Sub SetByteField(ByVal n As Short, ByVal ofs As Integer, ByVal value As Byte)
        SetRecordByte(n, ofs, value)
    End Sub

    ''' <summary>
    ''' An 8-byte Double through GetRecordDouble. GetNumeric, GetDouble, PBEGetDouble, pbGetDouble,
    ''' PBReadDouble, vgr and br_GetMoneyField all forward to the same operation.
    ''' </summary>
    Friend Function GetDoubleField(ByVal n As Short, ByVal ofs As Integer) As Double
        Return GetRecordDouble(n, ofs)
    End Function

    Friend Sub SetDoubleField(ByVal n As Short, ByVal ofs As Integer, ByVal value As Double)
        SetRecordDouble(n, ofs, value)
    End Sub

    Friend Function GetGuidField(ByVal n As Short, ByVal ofs As Integer) As String
        Return GetRecordGuid(n, ofs)
    End Function

    Friend Sub SetGuidField(ByVal n As Short, ByVal ofs As Integer, ByVal value As String)
        SetRecordGuid(n, ofs, value)
    End Sub

    ''' <summary>
    ''' 32 bits through GetRecordInt32. The width follows the record operation, not the name: the
    ''' same width is called Long in RecurringTransaction's and StatusCode's families.
    ''' </summary>
    Friend Function GetIntegerField(ByVal n As Short, ByVal ofs As Integer) As Integer
        Return GetRecordInt32(n, ofs)
    End Function

    Friend Sub SetIntegerField(ByVal n As Short, ByVal ofs As Integer, ByVal value As Integer)
        SetRecordInt32(n, ofs, value)
    End Sub

    Friend Function GetShortField(ByVal n As Short, ByVal ofs As Integer) As Short
        Return GetRecordInt16(n, ofs)
    End Function

    Friend Sub SetShortField(ByVal n As Short, ByVal ofs As Integer, ByVal value As Short)
        SetRecordInt16(n, ofs, value)
    End Sub

    Friend Function GetStringField(ByVal n As Short, ByVal ofs As Integer, ByVal len As Integer) As String
        Return GetRecordString(n, ofs, len)
    End Function

    Friend Sub SetStringField(ByVal n As Short, ByVal ofs As Integer, ByVal value As String, ByVal len As Integer)
        SetRecordString(n, ofs, value, len)
    End Sub

    ''' <summary>
    ''' Gives a Date. GetLongField below instead gives the 8-byte raw value that
    ''' MilitaryDateToString turns into text.
    ''' </summary>
    Friend Function GetDateField(ByVal n As Short, ByVal ofs As Integer) As Date
        Return GetRecordDate(n, ofs)
    End Function

    Friend Sub SetDateField(ByVal n As Short, ByVal ofs As Integer, ByVal value As Date)
        SetRecordDate(n, ofs, value)
    End Sub

    ''' <summary>
    ''' Returns the raw 8 bytes as one Long. DateTimeFromBits, called through MilitaryDateToString,
    ''' splits it into date and time parts.
    ''' </summary>
    Friend Function GetLongField(ByVal n As Short, ByVal ofs As Integer) As Long
        Return GetRecordInt64(n, ofs)
    End Function

    ''' <summary>
    ''' Writes all 8 bytes at once. StringToMilitaryDate produces the value, and it gives 0 for text
    ''' that is not a date.
    ''' </summary>
    Friend Sub SetLongField(ByVal n As Short, ByVal ofs As Integer, ByVal value As Long)
        SetRecordInt64(n, ofs, value)
    End Sub

#End Region

#Region "Employees (additionally)"

    ''' <summary>
    ''' Despite its name, the clear of Employees.ClearRecord, which then writes the numeric zeros.
    ''' </summary>
    Friend Sub BreakFileLock(ByVal n As Short)
        ClearRecordBuffer(n)
    End Sub

    ''' <summary>
    ''' Same operation as GetDoubleField and GetDouble. Only the name differs, so Employees can mix
    ''' it with its Get*Field calls on one slot.
    ''' </summary>
    Friend Function GetNumeric(ByVal n As Short, ByVal ofs As Integer) As Double
        Return GetRecordDouble(n, ofs)
    End Function

    Friend Sub SetNumeric(ByVal n As Short, ByVal ofs As Integer, ByVal value As Double)
        SetRecordDouble(n, ofs, value)
    End Sub

    ''' <summary>
    ''' Reads a Date through GetRecordDate, like GetDateField. SetDateVal below is its matching
    ''' writer.
    ''' </summary>
    Friend Function GetDateVal(ByVal n As Short, ByVal ofs As Integer) As Date
        Return GetRecordDate(n, ofs)
    End Function

    Friend Sub SetDateVal(ByVal n As Short, ByVal ofs As Integer, ByVal value As Date)
        SetRecordDate(n, ofs, value)
    End Sub

    ''' <summary>
    ''' Also read by DefaultEmployeeData3, PaymentMethods, Phase and (as Globals.GetGUID) Roles.
    ''' </summary>
    Friend Function GetGuid(ByVal n As Short, ByVal ofs As Integer) As String
        ' VB names ignore case, so Roles' Globals.GetGUID binds to this function. Changing its
        ' parameters or the operation it forwards to therefore changes every listed reader at
        ' once.
        Return GetRecordGuid(n, ofs)
    End Function

    Friend Sub SetGUID(ByVal n As Short, ByVal ofs As Integer, ByVal value As String)
        SetRecordGuid(n, ofs, value)
    End Sub

    ''' <summary>
    ''' Also read by DefaultEmployeeData3, PayTypes, PaymentMethods, Phase, StatusCode,
    ''' StatusHistory and (as Globals.GetString) Roles.
    ''' </summary>
    Friend Function GetString(ByVal n As Short, ByVal ofs As Integer, ByVal len As Integer) As String
        ' len is the field width passed on unchanged. Every reader of a given field must pass the
        ' same width its writer uses.
        Return GetRecordString(n, ofs, len)
    End Function

    Friend Sub SetString(ByVal n As Short, ByVal ofs As Integer, ByVal value As String, ByVal len As Integer)
        SetRecordString(n, ofs, value, len)
    End Sub

    ''' <summary>
    ''' Returns the index unchanged instead of shifting it. Employees' arrays keep whatever base
    ''' their min implies, and an index outside min to max stops the caller with error 9.
    ''' </summary>
    Friend Function GetFieldIndex(ByVal min As Short, ByVal max As Short, ByVal index As Short) As Short
        Return CheckedIndex(min, max, index)
    End Function

#End Region

#Region "DefaultEmployeeData3 (Get*/Put*)"

    Friend Sub BlankRecord(ByVal n As Short)
        ClearRecordBuffer(n)
    End Sub

    ''' <summary>
    ''' Despite the general name, it reads Booleans only. Other widths in this family go through
    ''' GetByte, GetDouble, GetInt16 and GetInt32.
    ''' </summary>
    Friend Function GetField(ByVal n As Short, ByVal ofs As Integer) As Boolean
        Return GetRecordBoolean(n, ofs)
    End Function

    Friend Sub PutField(ByVal n As Short, ByVal ofs As Integer, ByVal value As Boolean)
        SetRecordBoolean(n, ofs, value)
    End Sub

    Friend Function GetByte(ByVal n As Short, ByVal ofs As Integer) As Byte
        Return GetRecordByte(n, ofs)
    End Function

    Friend Sub PutByte(ByVal n As Short, ByVal ofs As Integer, ByVal value As Byte)
        SetRecordByte(n, ofs, value)
    End Sub

    Friend Function GetDouble(ByVal n As Short, ByVal ofs As Integer) As Double
        Return GetRecordDouble(n, ofs)
    End Function

    Friend Sub PutDouble(ByVal n As Short, ByVal ofs As Integer, ByVal value As Double)
        SetRecordDouble(n, ofs, value)
    End Sub

    ''' <summary>
    ''' GetInt16 and GetInt32 state their width in the name, unlike the Integer and Long names of
    ''' other families. Each writer below keeps the same width as its reader.
    ''' </summary>
    Friend Function GetInt16(ByVal n As Short, ByVal ofs As Integer) As Short
        Return GetRecordInt16(n, ofs)
    End Function

    Friend Sub PutInt16(ByVal n As Short, ByVal ofs As Integer, ByVal value As Short)
        SetRecordInt16(n, ofs, value)
    End Sub

    Friend Function GetInt32(ByVal n As Short, ByVal ofs As Integer) As Integer
        Return GetRecordInt32(n, ofs)
    End Function

    Friend Sub PutInt32(ByVal n As Short, ByVal ofs As Integer, ByVal value As Integer)
        SetRecordInt32(n, ofs, value)
    End Sub

    ''' <summary>
    ''' Also written by Phase and (as Globals.PutGUID) Roles.
    ''' </summary>
    Friend Sub PutGuid(ByVal n As Short, ByVal ofs As Integer, ByVal value As String)
        SetRecordGuid(n, ofs, value)
    End Sub

    ''' <summary>
    ''' Also written by PayTypes, PaymentMethods, Phase and (as Globals.PutString) Roles.
    ''' </summary>
    Friend Sub PutString(ByVal n As Short, ByVal ofs As Integer, ByVal value As String, ByVal len As Integer)
        SetRecordString(n, ofs, value, len)
    End Sub

    ''' <summary>
    ''' Also called as Globals.GetIndex by QuantityDiscount.
    ''' </summary>
    Friend Function GetIndex(ByVal min As Short, ByVal max As Short, ByVal index As Short) As Short
        ' Same range check as GetFieldIndex and the other index functions. A value out of range
        ' raises error 9 instead of being clamped.
        Return CheckedIndex(min, max, index)
    End Function

#End Region

#Region "DefaultVendorData, EarningSummary, EarningSummaryPRFields (PBE*)"

    ''' <summary>
    ''' The PBE family's clear. Like the others, it resets the whole buffer of slot n, not one
    ''' field.
    ''' </summary>
    Friend Sub PBEClearRec(ByVal n As Short)
        ClearRecordBuffer(n)
    End Sub

    Friend Function PBEGetBool(ByVal n As Short, ByVal ofs As Integer) As Boolean
        Return GetRecordBoolean(n, ofs)
    End Function

    Friend Sub PBEPutBool(ByVal n As Short, ByVal ofs As Integer, ByVal value As Boolean)
        SetRecordBoolean(n, ofs, value)
    End Sub

    Friend Function PBEGetByte(ByVal n As Short, ByVal ofs As Integer) As Byte
        Return GetRecordByte(n, ofs)
    End Function

    Friend Sub PBEPutByte(ByVal n As Short, ByVal ofs As Integer, ByVal value As Byte)
        SetRecordByte(n, ofs, value)
    End Sub

    Friend Function PBEGetDouble(ByVal n As Short, ByVal ofs As Integer) As Double
        Return GetRecordDouble(n, ofs)
    End Function

    Friend Sub PBEPutDouble(ByVal n As Short, ByVal ofs As Integer, ByVal value As Double)
        SetRecordDouble(n, ofs, value)
    End Sub

    Friend Function PBEGetGUID(ByVal n As Short, ByVal ofs As Integer) As String
        Return GetRecordGuid(n, ofs)
    End Function

    Friend Sub PBEPutGUID(ByVal n As Short, ByVal ofs As Integer, ByVal value As String)
        SetRecordGuid(n, ofs, value)
    End Sub

    ''' <summary>
    ''' PBEGetInt is 32 bits, while PBEGetShort below is 16. Choosing the wrong one for a field
    ''' reads the wrong number of bytes at that offset.
    ''' </summary>
    Friend Function PBEGetInt(ByVal n As Short, ByVal ofs As Integer) As Integer
        Return GetRecordInt32(n, ofs)
    End Function

    Friend Sub PBEPutInt(ByVal n As Short, ByVal ofs As Integer, ByVal value As Integer)
        SetRecordInt32(n, ofs, value)
    End Sub

    Friend Function PBEGetShort(ByVal n As Short, ByVal ofs As Integer) As Short
        Return GetRecordInt16(n, ofs)
    End Function

    Friend Sub PBEPutShort(ByVal n As Short, ByVal ofs As Integer, ByVal value As Short)
        SetRecordInt16(n, ofs, value)
    End Sub

    Friend Function PBEGetString(ByVal n As Short, ByVal ofs As Integer, ByVal len As Integer) As String
        Return GetRecordString(n, ofs, len)
    End Function

    Friend Sub PBEPutString(ByVal n As Short, ByVal ofs As Integer, ByVal value As String, ByVal len As Integer)
        SetRecordString(n, ofs, value, len)
    End Sub

    ''' <summary>
    ''' Despite its name, it neither resizes nor clamps anything. It returns index when min ≤ index
    ''' ≤ max, and otherwise raises error 9.
    ''' </summary>
    Friend Function DimWithinBounds(ByVal min As Short, ByVal max As Short, ByVal index As Short) As Short
        Return CheckedIndex(min, max, index)
    End Function

#End Region

#Region "PayTypes, PaymentMethods, Phase"
    ' GetString/PutString and GetGuid/PutGuid are the ones above.

    Friend Sub ClearMyRecord(ByVal n As Short)
        ' Shared clear of PayTypes, PaymentMethods and Phase, which take their string and GUID
        ' helpers from the families above.
        ClearRecordBuffer(n)
    End Sub

    ''' <summary>
    ''' A plain 32-bit read. The value is returned as it is stored, and the helper does not follow
    ''' it to any other record.
    ''' </summary>
    Friend Function GetPointer(ByVal n As Short, ByVal ofs As Integer) As Integer
        Return GetRecordInt32(n, ofs)
    End Function

    Friend Sub PutPointer(ByVal n As Short, ByVal ofs As Integer, ByVal value As Integer)
        SetRecordInt32(n, ofs, value)
    End Sub

    ''' <summary>
    ''' GetLogical and PutLogical pair on one Boolean field through the same operations as every
    ''' other Boolean helper here.
    ''' </summary>
    Friend Function GetLogical(ByVal n As Short, ByVal ofs As Integer) As Boolean
        Return GetRecordBoolean(n, ofs)
    End Function

    Friend Sub PutLogical(ByVal n As Short, ByVal ofs As Integer, ByVal value As Boolean)
        SetRecordBoolean(n, ofs, value)
    End Sub

#End Region

#Region "QuantityDiscount, RaiseHistory, ReceiptTag (Globals.pb*)"
    ' "Integer" is 32-bit here.

    Friend Sub pbClearRecord(ByVal n As Short)
        ' Clear of QuantityDiscount, RaiseHistory and ReceiptTag. All three read their slot's
        ' buffer through the pb* helpers that follow.
        ClearRecordBuffer(n)
    End Sub

    Friend Function pbGetBoolean(ByVal n As Short, ByVal ofs As Integer) As Boolean
        Return GetRecordBoolean(n, ofs)
    End Function

    Friend Sub pbPutBoolean(ByVal n As Short, ByVal ofs As Integer, ByVal value As Boolean)
        SetRecordBoolean(n, ofs, value)
    End Sub

    Friend Function pbGetByte(ByVal n As Short, ByVal ofs As Integer) As Byte
        Return GetRecordByte(n, ofs)
    End Function

    Friend Sub pbPutByte(ByVal n As Short, ByVal ofs As Integer, ByVal value As Byte)
        SetRecordByte(n, ofs, value)
    End Sub

    Friend Function pbGetDate(ByVal n As Short, ByVal ofs As Integer) As Date
        Return GetRecordDate(n, ofs)
    End Function

    Friend Sub pbPutDate(ByVal n As Short, ByVal ofs As Integer, ByVal value As Date)
        SetRecordDate(n, ofs, value)
    End Sub

    Friend Function pbGetDouble(ByVal n As Short, ByVal ofs As Integer) As Double
        Return GetRecordDouble(n, ofs)
    End Function

    Friend Sub pbPutDouble(ByVal n As Short, ByVal ofs As Integer, ByVal value As Double)
        SetRecordDouble(n, ofs, value)
    End Sub

    Friend Function pbGetGUID(ByVal n As Short, ByVal ofs As Integer) As String
        Return GetRecordGuid(n, ofs)
    End Function

    Friend Sub pbPutGUID(ByVal n As Short, ByVal ofs As Integer, ByVal value As String)
        SetRecordGuid(n, ofs, value)
    End Sub

    Friend Function pbGetInteger(ByVal n As Short, ByVal ofs As Integer) As Integer
        Return GetRecordInt32(n, ofs)
    End Function

    Friend Sub pbPutInteger(ByVal n As Short, ByVal ofs As Integer, ByVal value As Integer)
        SetRecordInt32(n, ofs, value)
    End Sub

    Friend Function pbGetShort(ByVal n As Short, ByVal ofs As Integer) As Short
        Return GetRecordInt16(n, ofs)
    End Function

    Friend Sub pbPutShort(ByVal n As Short, ByVal ofs As Integer, ByVal value As Short)
        SetRecordInt16(n, ofs, value)
    End Sub

    Friend Function pbGetString(ByVal n As Short, ByVal ofs As Integer, ByVal len As Integer) As String
        Return GetRecordString(n, ofs, len)
    End Function

    Friend Sub pbPutString(ByVal n As Short, ByVal ofs As Integer, ByVal value As String, ByVal len As Integer)
        SetRecordString(n, ofs, value, len)
    End Sub

#End Region

#Region "RecurringTransaction (Globals.*Value)"
    ' VB6 names: "Integer" is 16-bit, "Long" 32-bit, and the two-argument "String" is the 16-byte GUID.

    Friend Sub ClearRecord(ByVal n As Short)
        ' A module-level clear taking the slot number. It is distinct from the instance method
        ' LineItems.ClearRecord, which takes no argument and returns 0.
        ClearRecordBuffer(n)
    End Sub

    Friend Function GetBooleanValue(ByVal n As Short, ByVal ofs As Integer) As Boolean
        Return GetRecordBoolean(n, ofs)
    End Function

    Friend Sub SetBooleanValue(ByVal n As Short, ByVal ofs As Integer, ByVal value As Boolean)
        SetRecordBoolean(n, ofs, value)
    End Sub

    Friend Function GetDateValue(ByVal n As Short, ByVal ofs As Integer) As Date
        Return GetRecordDate(n, ofs)
    End Function

    Friend Sub SetDateValue(ByVal n As Short, ByVal ofs As Integer, ByVal value As Date)
        SetRecordDate(n, ofs, value)
    End Sub

    ''' <summary>
    ''' Returns a Short because this family's Integer is the 16-bit width. A caller storing the
    ''' result in a 32-bit variable widens it without loss.
    ''' </summary>
    Friend Function GetIntegerValue(ByVal n As Short, ByVal ofs As Integer) As Short
        Return GetRecordInt16(n, ofs)
    End Function

    Friend Sub SetIntegerValue(ByVal n As Short, ByVal ofs As Integer, ByVal value As Short)
        SetRecordInt16(n, ofs, value)
    End Sub

    ''' <summary>
    ''' The 32-bit read under this family's Long name. GetLongField above is 64 bits despite the
    ''' similar name.
    ''' </summary>
    Friend Function GetLongValue(ByVal n As Short, ByVal ofs As Integer) As Integer
        Return GetRecordInt32(n, ofs)
    End Function

    Friend Sub SetLongValue(ByVal n As Short, ByVal ofs As Integer, ByVal value As Integer)
        SetRecordInt32(n, ofs, value)
    End Sub

    ''' <summary>
    ''' The fixed-length text read. len gives the width, unlike GetStringValue below, whose GUID
    ''' width is set by GetRecordGuid.
    ''' </summary>
    Friend Function GetFixedStringValue(ByVal n As Short, ByVal ofs As Integer, ByVal len As Integer) As String
        Return GetRecordString(n, ofs, len)
    End Function

    Friend Sub SetFixedStringValue(ByVal n As Short, ByVal ofs As Integer, ByVal value As String, ByVal len As Integer)
        SetRecordString(n, ofs, value, len)
    End Sub

    Friend Function GetStringValue(ByVal n As Short, ByVal ofs As Integer) As String
        Return GetRecordGuid(n, ofs)
    End Function

    Friend Sub SetStringValue(ByVal n As Short, ByVal ofs As Integer, ByVal value As String)
        SetRecordGuid(n, ofs, value)
    End Sub

#End Region

#Region "Roles (Globals.*)"
    ' GetString/PutString and GetGUID/PutGUID are the ones above; GetLong is StatusCode's below.

    Friend Sub ClearBuffer(ByVal n As Short)
        ' The Roles clear. Roles reads its strings, GUIDs and 32-bit values through helpers from
        ' other families, all on the same slot buffer.
        ClearRecordBuffer(n)
    End Sub

    ''' <summary>
    ''' A 2-byte permission word; AccessEncoder turns it into an access level and back.
    ''' </summary>
    Friend Function GetBits(ByVal n As Short, ByVal ofs As Integer) As Short
        Return GetRecordInt16(n, ofs)
    End Function

    Friend Sub PutBits(ByVal n As Short, ByVal ofs As Integer, ByVal value As Short)
        ' Writes the 2-byte word back whole. A caller changing one permission must read it, change
        ' the bits and write it back, or the other bits are lost.
        SetRecordInt16(n, ofs, value)
    End Sub

    ''' <summary>
    ''' Only the writer lives here. Its reader is GetLong further down, and both stay at 32 bits, so
    ''' a value written here reads back unchanged.
    ''' </summary>
    Friend Sub PutLong(ByVal n As Short, ByVal ofs As Integer, ByVal value As Integer)
        SetRecordInt32(n, ofs, value)
    End Sub

#End Region

#Region "StatusCode, StatusHistory"
    ' "Long" is 32-bit; GetDate/SetDate carry the 8-byte date and time as its raw Long.

    Friend Sub f7441ClearRecord(ByVal n As Short)
        ClearRecordBuffer(n)
    End Sub

    ''' <summary>
    ''' Also read as Globals.GetLong by Roles.
    ''' </summary>
    Friend Function GetLong(ByVal n As Short, ByVal ofs As Integer) As Integer
        Return GetRecordInt32(n, ofs)
    End Function

    Friend Sub SetLong(ByVal n As Short, ByVal ofs As Integer, ByVal value As Integer)
        SetRecordInt32(n, ofs, value)
    End Sub

    Friend Function GetShort(ByVal n As Short, ByVal ofs As Integer) As Short
        ' 16-bit read for StatusCode and StatusHistory. SetShort below is its matching writer.
        Return GetRecordInt16(n, ofs)
    End Function

    Friend Sub SetShort(ByVal n As Short, ByVal ofs As Integer, ByVal value As Short)
        SetRecordInt16(n, ofs, value)
    End Sub

    Friend Function GetBoolean(ByVal n As Short, ByVal ofs As Integer) As Boolean
        Return GetRecordBoolean(n, ofs)
    End Function

    Friend Sub SetBoolean(ByVal n As Short, ByVal ofs As Integer, ByVal value As Boolean)
        SetRecordBoolean(n, ofs, value)
    End Sub

    ''' <summary>
    ''' The 16-byte status key, a GUID.
    ''' </summary>
    Friend Function GetKey(ByVal n As Short, ByVal ofs As Integer) As String
        Return GetRecordGuid(n, ofs)
    End Function

    Friend Sub SetKey(ByVal n As Short, ByVal ofs As Integer, ByVal value As String)
        ' Writes the key in the same text form GetKey returns, so a key read and written back is
        ' unchanged.
        SetRecordGuid(n, ofs, value)
    End Sub

    ''' <summary>
    ''' Returns the raw Long, not a Date. FormatDate_YYYYMMDD turns it into YYYYMMDD text, and
    ''' ConvDateString_YYYYMMDD builds it from such text.
    ''' </summary>
    Friend Function GetDate(ByVal n As Short, ByVal ofs As Integer) As Long
        Return GetRecordInt64(n, ofs)
    End Function

    Friend Sub SetDate(ByVal n As Short, ByVal ofs As Integer, ByVal value As Long)
        ' Stores all 8 bytes. A value of 0 is what DateTimeFromBits, and therefore
        ' FormatDate_YYYYMMDD, treats as no date.
        SetRecordInt64(n, ofs, value)
    End Sub

#End Region

#Region "TaxCodeRecord (*_TEXT, *_LONG, ...)"

    Friend Sub CLEAR_RECORD(ByVal n As Short)
        ' TaxCodeRecord's clear, under an upper-case name. VB ignores case, so a call written
        ' Clear_Record binds here as well.
        ClearRecordBuffer(n)
    End Sub

    ''' <summary>
    ''' Text read with an explicit width. PUT_TEXT must be given the same len for the same field.
    ''' </summary>
    Friend Function GET_TEXT(ByVal n As Short, ByVal ofs As Integer, ByVal len As Integer) As String
        Return GetRecordString(n, ofs, len)
    End Function

    Friend Sub PUT_TEXT(ByVal n As Short, ByVal ofs As Integer, ByVal value As String, ByVal len As Integer)
        SetRecordString(n, ofs, value, len)
    End Sub

    Friend Function GET_LONG(ByVal n As Short, ByVal ofs As Integer) As Integer
        Return GetRecordInt32(n, ofs)
    End Function

    Friend Sub PUT_LONG(ByVal n As Short, ByVal ofs As Integer, ByVal value As Integer)
        SetRecordInt32(n, ofs, value)
    End Sub

    Friend Function GET_BOOLEAN(ByVal n As Short, ByVal ofs As Integer) As Boolean
        Return GetRecordBoolean(n, ofs)
    End Function

    Friend Sub PUT_BOOLEAN(ByVal n As Short, ByVal ofs As Integer, ByVal value As Boolean)
        SetRecordBoolean(n, ofs, value)
    End Sub

    ''' <summary>
    ''' The underscore makes this a different name from GetGuid above, though both read a GUID
    ''' through GetRecordGuid. Case alone would not separate them.
    ''' </summary>
    Friend Function Get_Guid(ByVal n As Short, ByVal ofs As Integer) As String
        Return GetRecordGuid(n, ofs)
    End Function

    Friend Sub PUT_GUID(ByVal n As Short, ByVal ofs As Integer, ByVal value As String)
        SetRecordGuid(n, ofs, value)
    End Sub

    ''' <summary>
    ''' Despite the name, it builds no array. It only checks that index lies within min to max.
    ''' </summary>
    Friend Function CompileArray(ByVal min As Short, ByVal max As Short, ByVal index As Short) As Short
        Return CheckedIndex(min, max, index)
    End Function

#End Region

#Region "UPSInfo (PB_*)"

    Friend Sub PB_ClearRecord(ByVal n As Short)
        ClearRecordBuffer(n)
    End Sub

    ''' <summary>
    ''' UPSInfo's text read. len is the field width, passed on unchanged.
    ''' </summary>
    Friend Function PB_GetAString(ByVal n As Short, ByVal ofs As Integer, ByVal len As Integer) As String
        Return GetRecordString(n, ofs, len)
    End Function

    Friend Sub PB_SetAString(ByVal n As Short, ByVal ofs As Integer, ByVal value As String, ByVal len As Integer)
        SetRecordString(n, ofs, value, len)
    End Sub

    Friend Function PB_GetBoolean(ByVal n As Short, ByVal ofs As Integer) As Boolean
        Return GetRecordBoolean(n, ofs)
    End Function

    Friend Sub PB_SetBoolean(ByVal n As Short, ByVal ofs As Integer, ByVal value As Boolean)
        SetRecordBoolean(n, ofs, value)
    End Sub

    ''' <summary>
    ''' The card expiry: a 4-byte Btrieve date (the next field follows 4 bytes on).
    ''' </summary>
    Friend Function PB_GetDateTime(ByVal n As Short, ByVal ofs As Integer) As Date
        Return GetRecordDate(n, ofs)
    End Function

    Friend Sub PB_SetDateTime(ByVal n As Short, ByVal ofs As Integer, ByVal value As Date)
        SetRecordDate(n, ofs, value)
    End Sub

    ''' <summary>
    ''' GUID read as text. PB_SetGUID below takes the same form back.
    ''' </summary>
    Friend Function PB_GetGUID(ByVal n As Short, ByVal ofs As Integer) As String
        Return GetRecordGuid(n, ofs)
    End Function

    Friend Sub PB_SetGUID(ByVal n As Short, ByVal ofs As Integer, ByVal value As String)
        SetRecordGuid(n, ofs, value)
    End Sub

    ''' <summary>
    ''' 32-bit read, while PB_GetShort further down is 16. The offset a caller passes must match the
    ''' width it chooses.
    ''' </summary>
    Friend Function PB_GetInteger(ByVal n As Short, ByVal ofs As Integer) As Integer
        Return GetRecordInt32(n, ofs)
    End Function

    Friend Sub PB_SetInteger(ByVal n As Short, ByVal ofs As Integer, ByVal value As Integer)
        SetRecordInt32(n, ofs, value)
    End Sub

    Friend Function PB_GetShort(ByVal n As Short, ByVal ofs As Integer) As Short
        Return GetRecordInt16(n, ofs)
    End Function

    Friend Sub PB_SetShort(ByVal n As Short, ByVal ofs As Integer, ByVal value As Short)
        SetRecordInt16(n, ofs, value)
    End Sub

#End Region

#Region "UPSShipment (PBRead*/PBWrite*)"

    ''' <summary>
    ''' UPSShipment's clear. The 4-byte Booleans from later revisions keep the bytes this leaves
    ''' beyond their low byte.
    ''' </summary>
    Friend Sub PBClear(ByVal n As Short)
        ClearRecordBuffer(n)
    End Sub

    ''' <summary>
    ''' PBReadBoolean and PBReadNewBoolean forward to the same GetRecordBoolean. Old and new
    ''' Booleans differ only in the offsets their callers pass.
    ''' </summary>
    Friend Function PBReadBoolean(ByVal n As Short, ByVal ofs As Integer) As Boolean
        Return GetRecordBoolean(n, ofs)
    End Function

    Friend Sub PBWriteBoolean(ByVal n As Short, ByVal ofs As Integer, ByVal value As Boolean)
        SetRecordBoolean(n, ofs, value)
    End Sub

    ''' <summary>
    ''' The Booleans of revisions from 21.2000202. Their fields sit 4 apart, but CashiersCheckOnly
    ''' has ShipmentDescription one byte on, so only the low byte, which holds the value, is read
    ''' and written: the rest of a 4-byte field stays as the clear left it.
    ''' </summary>
    Friend Function PBReadNewBoolean(ByVal n As Short, ByVal ofs As Integer) As Boolean
        Return GetRecordBoolean(n, ofs)
    End Function

    Friend Sub PBWriteNewBoolean(ByVal n As Short, ByVal ofs As Integer, ByVal value As Boolean)
        SetRecordBoolean(n, ofs, value)
    End Sub

    ''' <summary>
    ''' Reads a Date through GetRecordDate. Times are held separately, in the 2-byte parts that
    ''' PBReadTime reads.
    ''' </summary>
    Friend Function PBReadDate(ByVal n As Short, ByVal ofs As Integer) As Date
        Return GetRecordDate(n, ofs)
    End Function

    Friend Sub PBWriteDate(ByVal n As Short, ByVal ofs As Integer, ByVal value As Date)
        SetRecordDate(n, ofs, value)
    End Sub

    Friend Function PBReadDouble(ByVal n As Short, ByVal ofs As Integer) As Double
        Return GetRecordDouble(n, ofs)
    End Function

    Friend Sub PBWriteDouble(ByVal n As Short, ByVal ofs As Integer, ByVal value As Double)
        SetRecordDouble(n, ofs, value)
    End Sub

    Friend Function PBReadInt(ByVal n As Short, ByVal ofs As Integer) As Integer
        Return GetRecordInt32(n, ofs)
    End Function

    Friend Sub PBWriteInt(ByVal n As Short, ByVal ofs As Integer, ByVal value As Integer)
        SetRecordInt32(n, ofs, value)
    End Sub

    ''' <summary>
    ''' Text read of width len. PBWriteString must use the same width for the field.
    ''' </summary>
    Friend Function PBReadString(ByVal n As Short, ByVal ofs As Integer, ByVal len As Integer) As String
        Return GetRecordString(n, ofs, len)
    End Function

    Friend Sub PBWriteString(ByVal n As Short, ByVal ofs As Integer, ByVal value As String, ByVal len As Integer)
        SetRecordString(n, ofs, value, len)
    End Sub

    ''' <summary>
    ''' One 2-byte part of a time (hour, minute, second or AM/PM) or the package case number.
    ''' </summary>
    Friend Function PBReadTime(ByVal n As Short, ByVal ofs As Integer) As Short
        Return GetRecordInt16(n, ofs)
    End Function

    ''' <summary>
    ''' Writes one 2-byte part. A full time takes one call per part, each at its own offset.
    ''' </summary>
    Friend Sub PBWriteTime(ByVal n As Short, ByVal ofs As Integer, ByVal value As Short)
        SetRecordInt16(n, ofs, value)
    End Sub

    ''' <summary>
    ''' Reads a GUID in its text form. PBWriteUnique stores the same form back.
    ''' </summary>
    Friend Function PBReadUnique(ByVal n As Short, ByVal ofs As Integer) As String
        Return GetRecordGuid(n, ofs)
    End Function

    Friend Sub PBWriteUnique(ByVal n As Short, ByVal ofs As Integer, ByVal value As String)
        SetRecordGuid(n, ofs, value)
    End Sub

    ''' <summary>
    ''' The check UPSShipment uses for its array fields. Error 9 is raised when index is outside min
    ''' to max.
    ''' </summary>
    Friend Function PBArrayCheck(ByVal min As Short, ByVal max As Short, ByVal index As Short) As Short
        Return CheckedIndex(min, max, index)
    End Function

#End Region

#Region "WorkTicket (v*)"
    ' BlankRecord is DefaultEmployeeData3's above. vgr reads what vPut writes.

    Friend Function vGetInt(ByVal n As Short, ByVal ofs As Integer) As Integer
        ' 32-bit read. WorkTicket clears through BlankRecord from DefaultEmployeeData3's family.
        Return GetRecordInt32(n, ofs)
    End Function

    Friend Sub vPutInt(ByVal n As Short, ByVal ofs As Integer, ByVal value As Integer)
        SetRecordInt32(n, ofs, value)
    End Sub

    Friend Function vGetB(ByVal n As Short, ByVal ofs As Integer) As Boolean
        Return GetRecordBoolean(n, ofs)
    End Function

    Friend Sub vPutB(ByVal n As Short, ByVal ofs As Integer, ByVal value As Boolean)
        SetRecordBoolean(n, ofs, value)
    End Sub

    Friend Function vGetD(ByVal n As Short, ByVal ofs As Integer) As Date
        Return GetRecordDate(n, ofs)
    End Function

    Friend Sub vPutD(ByVal n As Short, ByVal ofs As Integer, ByVal value As Date)
        SetRecordDate(n, ofs, value)
    End Sub

    ''' <summary>
    ''' Despite the S in its name, it reads a GUID, not text of a chosen length. vgt below is the
    ''' text read.
    ''' </summary>
    Friend Function vGetS(ByVal n As Short, ByVal ofs As Integer) As String
        Return GetRecordGuid(n, ofs)
    End Function

    Friend Sub vPutS(ByVal n As Short, ByVal ofs As Integer, ByVal value As String)
        SetRecordGuid(n, ofs, value)
    End Sub

    ''' <summary>
    ''' Fixed-width text read. vpt writes it back with the same len.
    ''' </summary>
    Friend Function vgt(ByVal n As Short, ByVal ofs As Integer, ByVal len As Integer) As String
        Return GetRecordString(n, ofs, len)
    End Function

    Friend Sub vpt(ByVal n As Short, ByVal ofs As Integer, ByVal value As String, ByVal len As Integer)
        SetRecordString(n, ofs, value, len)
    End Sub

    Friend Function vgr(ByVal n As Short, ByVal ofs As Integer) As Double
        Return GetRecordDouble(n, ofs)
    End Function

    Friend Sub vPut(ByVal n As Short, ByVal ofs As Integer, ByVal value As Double)
        SetRecordDouble(n, ofs, value)
    End Sub

    ''' <summary>
    ''' WorkTicket's index check. The index comes back unchanged or error 9 is raised.
    ''' </summary>
    Friend Function vmi(ByVal min As Short, ByVal max As Short, ByVal index As Short) As Short
        Return CheckedIndex(min, max, index)
    End Function

#End Region

#Region "cls_BankActIDMap, cls_S1ActMap, cls_S1TaxMap (Globals.V2_*)"

    ''' <summary>
    ''' Despite its name, it only clears slot n's buffer through ClearRecordBuffer, like every other
    ''' clear here.
    ''' </summary>
    Friend Sub FillByteArea(ByVal n As Short)
        ClearRecordBuffer(n)
    End Sub

    ''' <summary>
    ''' 32-bit read shared by the three map classes of this family.
    ''' </summary>
    Friend Function V2_IntData(ByVal n As Short, ByVal ofs As Integer) As Integer
        Return GetRecordInt32(n, ofs)
    End Function

    Friend Sub V2_SetIntData(ByVal n As Short, ByVal ofs As Integer, ByVal value As Integer)
        SetRecordInt32(n, ofs, value)
    End Sub

    ''' <summary>
    ''' Reads text of width len. Despite the name, nothing here orders or numbers the value.
    ''' </summary>
    Friend Function V2_SeqAccount(ByVal n As Short, ByVal ofs As Integer, ByVal len As Integer) As String
        Return GetRecordString(n, ofs, len)
    End Function

    Friend Sub V2_SetSeqAccount(ByVal n As Short, ByVal ofs As Integer, ByVal value As String, ByVal len As Integer)
        SetRecordString(n, ofs, value, len)
    End Sub

    ''' <summary>
    ''' Boolean read. V2_SetBooleanData below writes the same field form back.
    ''' </summary>
    Friend Function V2_BooleanData(ByVal n As Short, ByVal ofs As Integer) As Boolean
        Return GetRecordBoolean(n, ofs)
    End Function

    Friend Sub V2_SetBooleanData(ByVal n As Short, ByVal ofs As Integer, ByVal value As Boolean)
        SetRecordBoolean(n, ofs, value)
    End Sub

#End Region

#Region "BankReconciliation (br_*)"
    ' The "index" field is 32-bit, the "text" field the 16-byte GUID.

    Friend Sub br_Clear(ByVal n As Short)
        ' BankReconciliation's clear, before it sets its indexes, dates and balances.
        ClearRecordBuffer(n)
    End Sub

    Friend Function br_GetIndexField(ByVal n As Short, ByVal ofs As Integer) As Integer
        Return GetRecordInt32(n, ofs)
    End Function

    Friend Sub br_SetIndexField(ByVal n As Short, ByVal ofs As Integer, ByVal value As Integer)
        SetRecordInt32(n, ofs, value)
    End Sub

    Friend Function br_GetDate(ByVal n As Short, ByVal ofs As Integer) As Date
        Return GetRecordDate(n, ofs)
    End Function

    Friend Sub br_SetDate(ByVal n As Short, ByVal ofs As Integer, ByVal value As Date)
        SetRecordDate(n, ofs, value)
    End Sub

    Friend Function br_GetMoneyField(ByVal n As Short, ByVal ofs As Integer) As Double
        Return GetRecordDouble(n, ofs)
    End Function

    ''' <summary>
    ''' Despite being named for one field, it writes a Double at whatever offset it is given. It
    ''' pairs with br_GetMoneyField for every money field.
    ''' </summary>
    Friend Sub br_SetEndingBalance(ByVal n As Short, ByVal ofs As Integer, ByVal value As Double)
        SetRecordDouble(n, ofs, value)
    End Sub

    Friend Function br_GetTextField(ByVal n As Short, ByVal ofs As Integer) As String
        Return GetRecordGuid(n, ofs)
    End Function

    Friend Sub br_SetTextField(ByVal n As Short, ByVal ofs As Integer, ByVal value As String)
        SetRecordGuid(n, ofs, value)
    End Sub

    ''' <summary>
    ''' The only 0-based check: indexes 0 to 41 of the 42 statement dates and balances.
    ''' </summary>
    Friend Function CheckArrayIndex(ByVal min As Short, ByVal max As Short, ByVal index As Short) As Short
        Return CheckedIndex(min, max, index)
    End Function

#End Region

#Region "Index check and date conversions"

    ''' <summary>
    ''' The index of an array field when it lies within min to max, returned unchanged so each
    ''' caller keeps its own base (1-based slots, or 0-based for the EE entries and the bank
    ''' groups). Outside the range it raises error 9, subscript out of range: a clamped index would
    ''' silently read or overwrite another slot, and past the array another field.
    ''' </summary>
    Friend Function CheckedIndex(ByVal min As Short, ByVal max As Short, ByVal index As Short) As Short
        ' Both ends are inclusive. With min 1 and max 12, indexes 1 and 12 pass, while 0 and 13
        ' raise.
        If index < min OrElse index > max Then
            ' Err.Raise throws, so the Return below is never reached for an index out of range.
            Err.Raise(9, Nothing, "Index " & CStr(index) & " is outside " & CStr(min) & " to " & CStr(max) & ".")
        End If
        ' Returned as given. CheckArrayIndex(0, 41, 41) gives 41, and a 1-based caller with min 1
        ' receives its own 1-based value back.
        Return index
    End Function

    ''' <summary>
    ''' An 8-byte date and time as its raw Long: a 4-byte Btrieve date (day, month, Int16 year)
    ''' followed by a 4-byte Btrieve time (hundredths, second, minute, hour). 0 is the empty date.
    ''' </summary>
    Friend Function DateTimeBits(ByVal value As Date) As Long
        ' The empty date maps to 0, and DateTimeFromBits maps 0 back to Date.MinValue: month 0
        ' makes the Date constructor fail. The pair therefore round-trips the empty date.
        If value = Date.MinValue Then Return 0
        ' bytes(7) declares eight elements, 0 to 7, matching the Int64 built from them below.
        Dim bytes(7) As Byte
        ' value.Date drops the time, so only the date reaches DateBytes. Its first four bytes fill
        ' positions 0 to 3.
        Array.Copy(DateBytes(value.Date), bytes, 4)
        ' Integer division keeps whole hundredths only. 457 ms is stored as 45 and reads back as
        ' 450 ms.
        bytes(4) = CByte(value.Millisecond \ 10)
        bytes(5) = CByte(value.Second)
        bytes(6) = CByte(value.Minute)
        bytes(7) = CByte(value.Hour)
        ' BitConverter uses the machine's byte order. DateTimeFromBits splits the value with the
        ' same order, so both stay in step on one machine.
        Return BitConverter.ToInt64(bytes, 0)
    End Function

    ''' <summary>
    ''' The date and time an 8-byte value holds; Date.MinValue for 0 or for no valid date.
    ''' </summary>
    Friend Function DateTimeFromBits(ByVal bits As Long) As Date
        ' GetBytes reverses ToInt64 above, giving back the eight bytes in the positions
        ' DateTimeBits set.
        Dim bytes() As Byte = BitConverter.GetBytes(bits)
        Try
            ' Year from bytes 2 and 3, month from 1, day from 0, then hour, minute and second from
            ' 7, 6 and 5. bytes(4) * 10 is computed as Integer, so 99 gives 990 ms without
            ' overflow.
            Return New Date(BitConverter.ToInt16(bytes, 2), bytes(1), bytes(0), bytes(7), bytes(6), bytes(5), bytes(4) * 10)
        Catch ex As ArgumentOutOfRangeException
            Return Date.MinValue
        End Try
    End Function

    ''' <summary>
    ''' Attachment.LastModified: the stored date and time as text with a 24-hour clock,
    ''' yyyy-MM-dd HH:mm:ss; empty when no date is stored.
    ''' </summary>
    Friend Function MilitaryDateToString(ByVal value As Long) As String
        ' Decodes the stored 8 bytes first. A value of 0, or one holding no valid date, comes back
        ' as Date.MinValue.
        Dim stamp As Date = DateTimeFromBits(value)
        ' Date.MinValue becomes an empty string, so an empty field and an unreadable one look the
        ' same to the caller.
        If stamp = Date.MinValue Then Return String.Empty
        ' The invariant culture keeps the separators fixed, since ':' in a custom format otherwise
        ' follows the user's time separator. HH keeps the 24-hour clock, so 14:05:09 is not
        ' written as 02:05:09.
        Return stamp.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The 8-byte value of a date and time given as text (yyyy-MM-dd HH:mm:ss, or any form the
    ''' invariant culture reads); 0 when the text is empty or no date.
    ''' </summary>
    Friend Sub StringToMilitaryDate(ByVal text As String, ByRef value As Long)
        Dim stamp As Date
        ' Parses with the invariant culture, so a date written in another locale's order may fail
        ' or read differently. Empty or Nothing text fails the parse.
        If Date.TryParse(text, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, stamp) Then
            ' A parsed Date.MinValue also becomes 0 through DateTimeBits.
            value = DateTimeBits(stamp)
        Else
            ' Text that is not a date clears the field to 0, the empty date, rather than keeping
            ' the old value.
            value = 0
        End If
    End Sub

    ''' <summary>
    ''' StatusHistory.CreationDate: the date of the stored 8-byte value as YYYYMMDD; empty when no
    ''' date is stored.
    ''' </summary>
    Friend Function FormatDate_YYYYMMDD(ByVal value As Long) As String
        ' Same decoding as MilitaryDateToString. Only the date part is used below, and the time in
        ' bytes 4 to 7 is ignored.
        Dim stamp As Date = DateTimeFromBits(value)
        If stamp = Date.MinValue Then Return String.Empty
        ' yyyyMMdd gives eight digits with no separators, with the month and day zero-padded to
        ' two digits each.
        Return stamp.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The 8-byte value of a YYYYMMDD date (time 00:00); 0 when the text is empty or no date.
    ''' </summary>
    Friend Sub ConvDateString_YYYYMMDD(ByVal text As String, ByRef value As Long)
        Dim stamp As Date
        ' If(text, String.Empty) turns Nothing into "" before Trim, so a missing value fails the
        ' parse instead of throwing. The match is exact: eight digits only, and text with dashes
        ' or seven digits fails.
        If Date.TryParseExact(If(text, String.Empty).Trim, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, stamp) Then
            ' The parsed value has no time of day, so bytes 4 to 7 are 0.
            value = DateTimeBits(stamp)
        Else
            ' Any text that is not an exact YYYYMMDD date sets the field to 0, the empty date.
            value = 0
        End If
    End Sub

#End Region

End Module
