''' <summary>
''' Gives COM clients typed access to a fixed-layout record holding an update counter, a GUID, a
''' field number and a Double amount. Initialize stores the file number, rejects a negative one, and
''' calls SetOffsets, after which each property reads or writes its offset through a PBE helper.
''' </summary>
<ComClass(EarningSummaryPRFields.ClassId, EarningSummaryPRFields.InterfaceId, EarningSummaryPRFields.EventsId)> Public Class EarningSummaryPRFields

    Public Const ClassId As String = "f9033598-da6e-429c-9e83-2c8f4af78dc5"
    Public Const InterfaceId As String = "7eba1162-1882-46a5-a194-45fe9448889f"
    Public Const EventsId As String = "a886d28a-b53b-4ff2-a054-2bf6ed7dd0c3"

    'The following property variables hold the offsets within the record
    Private pbNum As Short
    ''' <summary>
    ''' Read in Initialize, but SetOffsets ignores it and gives every version the same layout.
    ''' </summary>
    Private dDBVer As Double
    Private m_AmountOffset As Short
    Private m_EarningSummaryGUIDOffset As Short
    Private m_FieldNumberOffset As Short
    Private m_LastUpdateCounterOffset As Short

    ''' <summary>
    ''' Returns False for a negative file number before pb is read, leaving the offsets at their
    ''' prior values, which are 0 on a new object.
    ''' </summary>
    Public Function Initialize(pbNumber As Short) As Boolean

        pbNum = pbNumber
        If pbNum < 0 Then Initialize = False : Exit Function '* invalid planbase file number

        dDBVer = pb(pbNum).dbVersion
        SetOffsets()

        Initialize = True

    End Function

    Public Function ClearRecord() As Short

        ' Clears the buffer through PBEClearRec and writes nothing back afterwards.
        PBEClearRec(pbNum)

    End Function

    Public Property Amount As Double
        Get
            Amount = PBEGetDouble(pbNum, m_AmountOffset)
        End Get
        Set(value As Double)
            PBEPutDouble(pbNum, m_AmountOffset, value)
        End Set
    End Property

    ''' <summary>
    ''' Uses the same PBEGetGUID and PBEPutGUID pair that EarningSummary uses for its own GUID, so
    ''' the two values come back in the same string form.
    ''' </summary>
    Public Property EarningSummaryGUID As String
        Get
            EarningSummaryGUID = PBEGetGUID(pbNum, m_EarningSummaryGUIDOffset)
        End Get
        Set(value As String)
            Call PBEPutGUID(pbNum, m_EarningSummaryGUIDOffset, value)
        End Set
    End Property

    Public Property FieldNumber As Integer
        Get
            FieldNumber = PBEGetInt(pbNum, m_FieldNumberOffset)
        End Get
        Set(value As Integer)
            PBEPutInt(pbNum, m_FieldNumberOffset, value)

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


    Private Sub SetOffsets()

        ' The layout is the counter at 0, a GUID spanning 4 to 19, the Integer field number at 20
        ' and the Double amount from 24.
        m_LastUpdateCounterOffset = 0
        m_EarningSummaryGUIDOffset = 4
        m_FieldNumberOffset = 20
        m_AmountOffset = 24
        Exit Sub
    End Sub

End Class
