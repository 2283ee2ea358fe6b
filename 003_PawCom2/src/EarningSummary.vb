''' <summary>
''' Gives COM clients typed access to a fixed-layout record of an open file: a record number, a
''' GUID, an update counter, an employee record number, a quarter and a weeks-worked count.
''' Initialize rejects a negative file number, reads the database version and calls SetOffsets. Each
''' property then passes the stored file number and its offset to the PBEGet or PBEPut helper of
''' matching type.
''' </summary>
<ComClass(EarningSummary.ClassId, EarningSummary.InterfaceId, EarningSummary.EventsId)> Public Class EarningSummary

    ''' <summary>
    ''' The ComClass attribute registers these as the COM class, interface and events GUIDs, so
    ''' changing them changes the identity that clients bind to.
    ''' </summary>
    Public Const ClassId As String = "de3694fc-dcd0-4780-a556-c836ad37fe30"
    Public Const InterfaceId As String = "c7b5ab97-9105-44df-9387-62adfb7e9d99"
    Public Const EventsId As String = "0a672e66-b330-44ee-9a63-f3bfda0efa87"

    'The following property variables hold the offsets within the record
    Private pbNum As Short
    ''' <summary>
    ''' Read in Initialize, but SetOffsets assigns the same offsets whatever its value.
    ''' </summary>
    Private dDBVer As Double
    Private m_GUIDOffset As Short
    Private m_EmployeeRecordNumberOffset As Short
    Private m_LastUpdateCounterOffset As Short
    Private m_QuarterOffset As Short
    Private m_RecordNumberOffset As Short
    Private m_WeeksWorkedOffset As Short

    ''' <summary>
    ''' A negative number returns False before pb is read or SetOffsets runs, so the offsets keep
    ''' their previous values, which are 0 on a new object.
    ''' </summary>
    Public Function Initialize(pbNumber As Short) As Boolean

        pbNum = pbNumber
        If pbNum < 0 Then Initialize = False : Exit Function '* invalid planbase file number

        dDBVer = pb(pbNum).dbVersion
        SetOffsets()

        Initialize = True

    End Function

    Public Function ClearRecord() As Short

        ' Only clears the buffer through PBEClearRec; unlike DefaultVendorData.ClearRecord, no
        ' field is written back afterwards.
        PBEClearRec(pbNum)

    End Function

    Public Property EarningSummaryGUID As String
        Get
            EarningSummaryGUID = PBEGetGUID(pbNum, m_GUIDOffset)
        End Get
        Set(value As String)
            PBEPutGUID(pbNum, m_GUIDOffset, value)
        End Set
    End Property

    Public Property EmployeeRecordNumber As Integer
        Get
            EmployeeRecordNumber = PBEGetInt(pbNum, m_EmployeeRecordNumberOffset)
        End Get
        Set(value As Integer)
            PBEPutInt(pbNum, m_EmployeeRecordNumberOffset, value)
        End Set
    End Property

    Public Property LastUpdateCounter As Integer
        Get
            LastUpdateCounter = PBEGetInt(pbNum, m_LastUpdateCounterOffset)
        End Get
        Set(value As Integer)
            PBEPutInt(pbNum, m_LastUpdateCounterOffset, value)
        End Set
    End Property

    Public Property Quarter As Integer
        Get
            Quarter = PBEGetInt(pbNum, m_QuarterOffset)
        End Get
        Set(value As Integer)
            PBEPutInt(pbNum, m_QuarterOffset, value)

        End Set
    End Property

    Public Property RecordNumber As Integer
        Get
            RecordNumber = PBEGetInt(pbNum, m_RecordNumberOffset)
        End Get
        Set(value As Integer)
            PBEPutInt(pbNum, m_RecordNumberOffset, value)

        End Set
    End Property

    Public Property WeeksWorked As Integer
        Get
            WeeksWorked = PBEGetInt(pbNum, m_WeeksWorkedOffset)
        End Get
        Set(value As Integer)
            PBEPutInt(pbNum, m_WeeksWorkedOffset, value)
        End Set
    End Property


    Private Sub SetOffsets()

        ' Every version uses one layout: the record number at 0, a GUID spanning 4 to 19, then
        ' Integer fields at 20, 24, 28 and 32 for the counter, employee record number, quarter and
        ' weeks worked.
        m_RecordNumberOffset = 0
        m_GUIDOffset = 4
        m_LastUpdateCounterOffset = 20
        m_EmployeeRecordNumberOffset = 24
        m_QuarterOffset = 28
        m_WeeksWorkedOffset = 32
        Exit Sub
    End Sub
End Class
