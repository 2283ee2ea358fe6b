Option Strict On
Option Explicit On
Option Infer Off

''' <summary>
''' One job record of the job file. CustomerIndex is the Index of the job's customer, 0 for none.
''' </summary>
<ComClass(JobData.ClassId, JobData.InterfaceId, JobData.EventsId)> _
Public Class JobData

    Public Const ClassId As String = "96fe632d-0371-4242-8df8-c8758d3390cb"
    Public Const InterfaceId As String = "f4491d6b-af9f-4435-8afb-00648faa2f58"
    Public Const EventsId As String = "c3394f8c-b987-4fd3-94b6-0dd8424fcb1f"

    Private mlDBNumber As Short
    Private mdVersion As Double

    Private blJobIDOffset As Short
    Private blIndexOffset As Short
    Private blJobDescriptionOffset As Short
    Private blCustomerIndexOffset As Short
    Private blUsePhasesOffset As Short
    Private blInactiveOffset As Short

    ''' <summary>
    ''' Call this before using any property. A negative database number returns False and leaves
    ''' the version and offsets unset.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean

        mlDBNumber = pbNumber
        If mlDBNumber < 0 Then
            Return False
        End If

        mdVersion = FileStates(mlDBNumber).PeachtreeVersion

        Call SetVersionData()

        Return True
    End Function

    ''' <summary>
    ''' Always returns 0.
    ''' </summary>
    Public Function ClearRecord() As Short
        Call ClearRecordBuffer(mlDBNumber)
        Return 0
    End Function

    Public Property JobID() As String
        Get
            Return GetRecordString(mlDBNumber, blJobIDOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blJobIDOffset, Value, 21)
        End Set
    End Property

    Public Property Index() As Integer
        Get
            Return GetRecordInt32(mlDBNumber, blIndexOffset)
        End Get
        Set(ByVal Value As Integer)
            Call SetRecordInt32(mlDBNumber, blIndexOffset, Value)
        End Set
    End Property

    Public Property JobDescription() As String
        Get
            Return GetRecordString(mlDBNumber, blJobDescriptionOffset, 31)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blJobDescriptionOffset, Value, 31)
        End Set
    End Property

    Public Property CustomerIndex() As Integer
        Get
            Return GetRecordInt32(mlDBNumber, blCustomerIndexOffset)
        End Get
        Set(ByVal Value As Integer)
            Call SetRecordInt32(mlDBNumber, blCustomerIndexOffset, Value)
        End Set
    End Property

    Public Property UsePhases() As Boolean
        Get
            Return GetRecordBoolean(mlDBNumber, blUsePhasesOffset)
        End Get
        Set(ByVal Value As Boolean)
            Call SetRecordBoolean(mlDBNumber, blUsePhasesOffset, Value)
        End Set
    End Property

    Public Property Inactive() As Boolean
        Get
            Return GetRecordBoolean(mlDBNumber, blInactiveOffset)
        End Get
        Set(ByVal Value As Boolean)
            Call SetRecordBoolean(mlDBNumber, blInactiveOffset, Value)
        End Set
    End Property

    ''' <summary>
    ''' The ID (21 bytes) at 0, the index at 21, the description (31) at 25, the customer index
    ''' at 56 and the two flags at 60 and 61: 62 bytes.
    ''' </summary>
    Private Sub SetVersionData()

        blJobIDOffset = 0
        blIndexOffset = 21
        blJobDescriptionOffset = 25
        blCustomerIndexOffset = 56
        blUsePhasesOffset = 60
        blInactiveOffset = 61

    End Sub

End Class
