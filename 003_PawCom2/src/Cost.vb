Option Strict On
Option Explicit On
Option Infer Off

''' <summary>
''' One cost code record of the cost code file.
''' </summary>
<ComClass(Cost.ClassId, Cost.InterfaceId, Cost.EventsId)> _
Public Class Cost

    Public Const ClassId As String = "3fc93875-ffcb-4980-a5ec-a1eb4fb31587"
    Public Const InterfaceId As String = "4564a8be-4e13-46af-9cbe-1d3c0a9d5d24"
    Public Const EventsId As String = "d70b1a79-e814-40a5-af12-10764585c455"

    Private mlDBNumber As Short
    Private mdVersion As Double

    Private blCostIDOffset As Short
    Private blIndexOffset As Short
    Private blDescriptionOffset As Short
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

    Public Property CostID() As String
        Get
            Return GetRecordString(mlDBNumber, blCostIDOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blCostIDOffset, Value, 21)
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

    Public Property Description() As String
        Get
            Return GetRecordString(mlDBNumber, blDescriptionOffset, 31)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blDescriptionOffset, Value, 31)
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
    ''' Like Phase: the ID (21 bytes) at 0, the index at 21, the description (31) at 25, then the
    ''' flag at 56: 57 bytes.
    ''' </summary>
    Private Sub SetVersionData()

        blCostIDOffset = 0
        blIndexOffset = 21
        blDescriptionOffset = 25
        blInactiveOffset = 56

    End Sub

End Class
