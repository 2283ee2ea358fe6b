Option Strict On
Option Explicit On
Option Infer Off

''' <summary>
''' One inventory item of the line item file. Index is the number that journal rows use for the
''' item (ItemIndex).
''' </summary>
<ComClass(LineItems.ClassId, LineItems.InterfaceId, LineItems.EventsId)> _
Public Class LineItems

    Public Const ClassId As String = "40ee0647-3820-4cc5-b4ed-7ffa19a16320"
    Public Const InterfaceId As String = "cbbe45a4-1291-4086-bd97-030ec2e8df3d"
    Public Const EventsId As String = "911db4bc-4ee2-4887-90e4-bfa064707482"

    Private mlDBNumber As Short
    Private mdVersion As Double

    Private blItemIDOffset As Short
    Private blIndexOffset As Short
    Private blItemDescriptionOffset As Short
    Private blItemClassOffset As Short
    Private blItemTaxTypeOffset As Short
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

    Public Property ItemID() As String
        Get
            Return GetRecordString(mlDBNumber, blItemIDOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blItemIDOffset, Value, 21)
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

    Public Property ItemDescription() As String
        Get
            Return GetRecordString(mlDBNumber, blItemDescriptionOffset, 31)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blItemDescriptionOffset, Value, 31)
        End Set
    End Property

    Public Property ItemClass() As Short
        Get
            Return GetRecordInt16(mlDBNumber, blItemClassOffset)
        End Get
        Set(ByVal Value As Short)
            Call SetRecordInt16(mlDBNumber, blItemClassOffset, Value)
        End Set
    End Property

    Public Property ItemTaxType() As Short
        Get
            Return GetRecordInt16(mlDBNumber, blItemTaxTypeOffset)
        End Get
        Set(ByVal Value As Short)
            Call SetRecordInt16(mlDBNumber, blItemTaxTypeOffset, Value)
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
    ''' The text of this item's ItemClass, 0 to 6; any other class gives an empty string.
    ''' </summary>
    Public ReadOnly Property ItemClassDescription() As String
        Get
            Select Case ItemClass
                Case 0 : Return "Stock item"
                Case 1 : Return "Non-stock item"
                Case 2 : Return "Master stock item"
                Case 3 : Return "Description only"
                Case 4 : Return "Service"
                Case 5 : Return "Labor"
                Case 6 : Return "Assembly"
                Case Else : Return String.Empty
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The ID (21 bytes) at 0, the index at 21, the description (31) at 25, the class and tax type
    ''' at 56 and 58, the flag at 60: 61 bytes.
    ''' </summary>
    Private Sub SetVersionData()

        blItemIDOffset = 0
        blIndexOffset = 21
        blItemDescriptionOffset = 25
        blItemClassOffset = 56
        blItemTaxTypeOffset = 58
        blInactiveOffset = 60

    End Sub

End Class
