''' <summary>
''' Presents the fields of a status-history record, addressed by mPB in glbPawbase, as COM
''' properties. Initialize stores the entry number, reads its version, and runs CalculateIndexes,
''' which assigns one fixed layout whatever the version. Each property hands mPB, its offset and,
''' for strings, a width to shared Get/Set helpers, so values go straight to and from the record.
''' CreationDate converts between the stored date and a YYYYMMDD string on each access.
''' </summary>
<ComClass(StatusHistory.ClassId, StatusHistory.InterfaceId, StatusHistory.EventsId)> _
Public Class StatusHistory

    Public Const ClassId As String = "b36dbfc9-c242-45fe-94b7-a7d16274c4c2"
    Public Const InterfaceId As String = "3b58e33b-b8ee-45f4-91cd-0d474f4635dd"
    Public Const EventsId As String = "a2829e31-d9fa-4bd6-98e3-4b3fc43a1338"

#Region "Private Declarations"

    ''' <summary>
    ''' mPB names the glbPawbase entry, and the mIndex_ fields hold offsets that stay 0 until
    ''' Initialize succeeds.
    ''' </summary>
    Private mPB As Short
    Private mVersion As Double
    Private mIndex_AssignID As Short
    Private mIndex_AssigneeType As Short
    Private mIndex_ByUser As Short
    Private mIndex_CreateDate As Short
    Private mIndex_Notes As Short
    Private mIndex_NumPostOrder As Short
    Private mIndex_RecNum As Short
    Private mIndex_StaHistoryKey As Short
    Private mIndex_StaID_H As Short

#End Region

    'Public Interface
#Region "Public Interface"

    ''' <summary>
    ''' A negative number is stored in mPB but returns False before the version is read or any
    ''' offsets are set.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean
        mPB = pbNumber
        If mPB < 0 Then
            Initialize = False
            Exit Function
        End If
        mVersion = glbPawbase(mPB).rAppVersion
        CalculateIndexes()
        Initialize = True
    End Function

    ''' <summary>
    ''' The result is 0 in every case.
    ''' </summary>
    Public Function ClearRecord() As Short
        f7441ClearRecord(mPB)
        ClearRecord = 0
    End Function

    Public Property Assignee() As String
        Get
            Assignee = GetString(mPB, mIndex_AssignID, 65)
        End Get
        Set(ByVal Value As String)
            SetString(mPB, mIndex_AssignID, Value, 65)
        End Set
    End Property

    Public Property AssigneeType() As Integer
        Get
            AssigneeType = GetLong(mPB, mIndex_AssigneeType)
        End Get
        Set(ByVal Value As Integer)
            SetLong(mPB, mIndex_AssigneeType, Value)
        End Set
    End Property

    Public Property CreatedBy() As String
        Get
            CreatedBy = GetString(mPB, mIndex_ByUser, 17)
        End Get
        Set(ByVal Value As String)
            SetString(mPB, mIndex_ByUser, Value, 17)
        End Set
    End Property

    ''' <summary>
    ''' The stored date passes through FormatDate_YYYYMMDD on read and ConvDateString_YYYYMMDD on
    ''' write, so callers see and supply YYYYMMDD strings.
    ''' </summary>
    Public Property CreationDate() As String
        Get
            CreationDate = FormatDate_YYYYMMDD(GetDate(mPB, mIndex_CreateDate))
        End Get
        Set(ByVal value As String)
            ' x begins at 0 and is written after the conversion call, so SetDate receives whatever
            ' ConvDateString_YYYYMMDD leaves in it.
            Dim x As Long
            ConvDateString_YYYYMMDD(value, x)
            SetDate(mPB, mIndex_CreateDate, x)
        End Set
    End Property

    ''' <summary>
    ''' This is the widest field at 2001 and the last one in the layout, starting at 122.
    ''' </summary>
    Public Property Notes() As String
        Get
            Notes = GetString(mPB, mIndex_Notes, 2001)
        End Get
        Set(ByVal Value As String)
            SetString(mPB, mIndex_Notes, Value, 2001)
        End Set
    End Property

    Public Property PostOrder() As Integer
        Get
            PostOrder = GetLong(mPB, mIndex_NumPostOrder)
        End Get
        Set(ByVal Value As Integer)
            SetLong(mPB, mIndex_NumPostOrder, Value)
        End Set
    End Property

    Public Property RecordNumber() As Integer
        Get
            RecordNumber = GetLong(mPB, mIndex_RecNum)
        End Get
        Set(ByVal Value As Integer)
            SetLong(mPB, mIndex_RecNum, Value)
        End Set
    End Property

    Public Property StatusHistoryKey() As String
        Get
            StatusHistoryKey = GetKey(mPB, mIndex_StaHistoryKey)
        End Get
        Set(ByVal Value As String)
            SetKey(mPB, mIndex_StaHistoryKey, Value)
        End Set
    End Property

    ''' <summary>
    ''' Stored as an Integer at offset 24, between PostOrder at 20 and Assignee at 28.
    ''' </summary>
    Public Property StatusID() As Integer
        Get
            StatusID = GetLong(mPB, mIndex_StaID_H)
        End Get
        Set(ByVal Value As Integer)
            SetLong(mPB, mIndex_StaID_H, Value)
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The offsets chain without gaps: AssignID 28 + 65 = 93 for AssigneeType, 93 + 4 = 97 for the
    ''' date, 97 + 8 = 105 for ByUser, and 105 + 17 = 122 for Notes.
    ''' </summary>
    Private Sub CalculateIndexes()
        mIndex_RecNum = 0
        mIndex_StaHistoryKey = 4
        mIndex_NumPostOrder = 20
        mIndex_StaID_H = 24
        mIndex_AssignID = 28
        mIndex_AssigneeType = 93
        mIndex_CreateDate = 97
        mIndex_ByUser = 105
        mIndex_Notes = 122
    End Sub

End Class
