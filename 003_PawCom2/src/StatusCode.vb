''' <summary>
''' Gives COM clients named properties over the fields of the status record addressed by mPB, a
''' glbPawbase entry number. Initialize must be called first: it stores the number, reads that
''' entry's application version, and has CalculateIndexes pick the field offsets for that version.
''' Until then every index is 0. Each property passes mPB and its index, plus a width for strings,
''' to shared Get/Set helpers, so each read and write goes straight to the record and nothing is
''' cached here. ClearRecord resets the record through f7441ClearRecord.
''' </summary>
<ComClass(StatusCode.ClassId, StatusCode.InterfaceId, StatusCode.EventsId)> _
Public Class StatusCode

    Public Const ClassId As String = "d351f7c6-803b-4533-afd3-e9e741fe0858"
    Public Const InterfaceId As String = "78ee20b7-2c1b-4176-99b1-0f667517968f"
    Public Const EventsId As String = "00011db3-96b8-440a-aef7-d65579d8a6d7"

    'Public Interface
#Region "Public Interface"

#Region "Private Declarations"
    ''' <summary>
    ''' mPB selects the glbPawbase entry, and each mIndex_ field holds the position CalculateIndexes
    ''' assigns for the current version.
    ''' </summary>
    Private mPB As Short
    Private mVersion As Double
    Private mIndex_NumPostOrder As Short
    Private mIndex_AssignID As Short
    Private mIndex_DfltAssigneeType As Short
    Private mIndex_DfltSelection As Short
    Private mIndex_ColorCode As Short
    Private mIndex_InvStaDescription As Short
    Private mIndex_Instructions As Short
    Private mIndex_NumStaJrnlType As Short
    Private mIndex_LastUpdateNum As Short
    Private mIndex_RecNum As Short
    Private mIndex_Key As Short
    Private mIndex_StaName As Short
    Private mIndex_NumStaType As Short
#End Region


    ''' <summary>
    ''' mPB is assigned before the check, so a rejected number is still stored. For example,
    ''' Initialize(-1) returns False, leaves mPB at -1, and leaves the version and indexes
    ''' unchanged.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean
        mPB = pbNumber
        If mPB < 0 Then
            Initialize = False
            Exit Function
        End If
        ' The version must be read before CalculateIndexes runs, because the layout choice
        ' branches on it.
        mVersion = glbPawbase(mPB).rAppVersion
        CalculateIndexes()
        Initialize = True
    End Function

    ''' <summary>
    ''' Always returns 0, whatever f7441ClearRecord does.
    ''' </summary>
    Public Function ClearRecord() As Short
        f7441ClearRecord(mPB)
        ClearRecord = 0
    End Function

    Public Property ARGBColor() As Integer
        Get
            ' mIndex_ColorCode is 62 above version 17 and -1 otherwise.
            ARGBColor = GetLong(mPB, mIndex_ColorCode)
        End Get
        Set(ByVal Value As Integer)
            SetLong(mPB, mIndex_ColorCode, Value)
        End Set
    End Property

    Public Property DefaultAssignee() As String
        Get
            ' The width of 65 matches the layout above 18: AssignID starts at 579, and 579 + 65 =
            ' 644, where DfltAssigneeType begins.
            DefaultAssignee = GetString(mPB, mIndex_AssignID, 65)
        End Get
        Set(ByVal Value As String)
            SetString(mPB, mIndex_AssignID, Value, 65)
        End Set
    End Property

    Public Property DfltAssigneeType() As Integer
        Get
            DfltAssigneeType = GetLong(mPB, mIndex_DfltAssigneeType)
        End Get
        Set(ByVal Value As Integer)
            SetLong(mPB, mIndex_DfltAssigneeType, Value)
        End Set
    End Property

    Public Property DefaultSelection() As Boolean
        Get
            DefaultSelection = GetBoolean(mPB, mIndex_DfltSelection)
        End Get
        Set(ByVal Value As Boolean)
            SetBoolean(mPB, mIndex_DfltSelection, Value)
        End Set
    End Property

    Public Property Instructions() As String
        Get
            Instructions = GetString(mPB, mIndex_Instructions, 513)
        End Get
        Set(ByVal Value As String)
            SetString(mPB, mIndex_Instructions, Value, 513)
        End Set
    End Property

    ''' <summary>
    ''' JournalType and JournalTypeEx address the same index, read as a Short here and as an Integer
    ''' below. The index is 60 only for versions not above 17 and -1 in the other layouts.
    ''' </summary>
    Public Property JournalType() As Short
        Get
            JournalType = GetShort(mPB, mIndex_NumStaJrnlType)
        End Get
        Set(ByVal Value As Short)
            SetShort(mPB, mIndex_NumStaJrnlType, Value)
        End Set
    End Property

    Public Property JournalTypeEx() As Integer
        Get
            JournalTypeEx = GetLong(mPB, mIndex_NumStaJrnlType)
        End Get
        Set(ByVal Value As Integer)
            SetLong(mPB, mIndex_NumStaJrnlType, Value)
        End Set
    End Property

    ''' <summary>
    ''' The position of this counter moves with the version: 648, 579 or 577.
    ''' </summary>
    Public Property LastUpdateCounter() As Integer
        Get
            LastUpdateCounter = GetLong(mPB, mIndex_LastUpdateNum)
        End Get
        Set(ByVal Value As Integer)
            SetLong(mPB, mIndex_LastUpdateNum, Value)
        End Set
    End Property

    ''' <summary>
    ''' Index 0 in every layout.
    ''' </summary>
    Public Property RecordNumber() As Integer
        Get
            RecordNumber = GetLong(mPB, mIndex_RecNum)
        End Get
        Set(ByVal Value As Integer)
            SetLong(mPB, mIndex_RecNum, Value)
        End Set
    End Property

    Public Property Sequence() As Integer
        Get
            Sequence = GetLong(mPB, mIndex_NumPostOrder)
        End Get
        Set(ByVal Value As Integer)
            SetLong(mPB, mIndex_NumPostOrder, Value)
        End Set
    End Property

    ''' <summary>
    ''' Always at offset 4, and read through GetKey/SetKey rather than the string helpers.
    ''' </summary>
    Public Property StatusKey() As String
        Get
            StatusKey = GetKey(mPB, mIndex_Key)
        End Get
        Set(ByVal Value As String)
            SetKey(mPB, mIndex_Key, Value)
        End Set
    End Property

    ''' <summary>
    ''' The width of 33 fills the gap from 20 to the next field at 53 in every layout.
    ''' </summary>
    Public Property StatusName() As String
        Get
            StatusName = GetString(mPB, mIndex_StaName, 33)
        End Get
        Set(ByVal Value As String)
            SetString(mPB, mIndex_StaName, Value, 33)
        End Set
    End Property

    Public Property StatusType() As Integer
        Get
            StatusType = GetLong(mPB, mIndex_NumStaType)
        End Get
        Set(ByVal Value As Integer)
            SetLong(mPB, mIndex_NumStaType, Value)
        End Set
    End Property

    ''' <summary>
    ''' Tests use strict greater-than, so version 18.0 takes the middle branch and 17.0 takes the
    ''' last. Any change to a width used by a property must move every later offset in the same
    ''' branch.
    ''' </summary>
    Private Sub CalculateIndexes()
        'we need to adjust the indexes of the fields
        'that each of our properties referes to based
        'on which version we are dealing with.

        If mVersion > 18 Then
            'this is that version 18.00 section
            mIndex_RecNum = 0
            ' Offsets follow one another with no gaps: the key at 4 runs to 20, the name runs from
            ' 20 to 53, the 4-wide fields sit at 53 and 57, and the selection flag at 61 takes one
            ' position before ColorCode at 62.
            mIndex_Key = 4
            mIndex_StaName = 20
            mIndex_NumStaType = 53
            mIndex_NumPostOrder = 57
            mIndex_DfltSelection = 61
            mIndex_ColorCode = 62
            mIndex_InvStaDescription = -1
            mIndex_NumStaJrnlType = -1
            ' Instructions at 66 with width 513 ends at 579, where AssignID starts.
            mIndex_Instructions = 66
            mIndex_AssignID = 579
            mIndex_DfltAssigneeType = 644
            mIndex_LastUpdateNum = 648

        ElseIf mVersion > 17 Then
            'this is that version 17.00 section 
            mIndex_RecNum = 0
            mIndex_Key = 4
            mIndex_StaName = 20
            mIndex_NumStaType = 53
            mIndex_NumPostOrder = 57
            mIndex_DfltSelection = 61
            mIndex_ColorCode = 62
            mIndex_InvStaDescription = -1
            mIndex_NumStaJrnlType = -1
            mIndex_Instructions = 66
            mIndex_AssignID = -1
            mIndex_DfltAssigneeType = -1
            ' Without the assignee fields, the update counter starts right where Instructions
            ' ends: 66 + 513 = 579.
            mIndex_LastUpdateNum = 579

        Else
            mIndex_RecNum = 0
            mIndex_Key = 4
            mIndex_StaName = 20
            ' In this layout NumStaType and ColorCode are -1, while InvStaDescription (58) and the
            ' journal type (60) fill the space, pushing Instructions to 64 and the counter to 64 +
            ' 513 = 577.
            mIndex_NumStaType = -1
            mIndex_NumPostOrder = 53
            mIndex_DfltSelection = 57
            mIndex_ColorCode = -1
            mIndex_InvStaDescription = 58
            mIndex_NumStaJrnlType = 60
            mIndex_Instructions = 64
            mIndex_AssignID = -1
            mIndex_DfltAssigneeType = -1
            mIndex_LastUpdateNum = 577

        End If
    End Sub

#End Region

End Class
