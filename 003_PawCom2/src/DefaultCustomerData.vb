Option Strict On
Option Explicit On
Option Infer Off

''' <summary>
''' The customer defaults of the general file: the record whose first two bytes hold 1.
''' </summary>
<ComClass(DefaultCustomerData.ClassId, DefaultCustomerData.InterfaceId, DefaultCustomerData.EventsId)> _
Public Class DefaultCustomerData

    Public Const ClassId As String = "1ffd95ed-e18b-4041-9945-daabdd0f89d5"
    Public Const InterfaceId As String = "300b9a45-2004-4d0f-8a23-ddf3914ee817"
    Public Const EventsId As String = "39c7f5dc-f03e-4973-b691-f18cf505a085"

    Private mlDBNumber As Short
    Private mdVersion As Double

    Private blKindOffset As Short
    Private blNextInvoiceNumberOffset As Short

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
    ''' Clears the record and marks it as the customer defaults record (1 in its first two
    ''' bytes), ready to insert. Always returns 0.
    ''' </summary>
    Public Function ClearRecord() As Short
        Call ClearRecordBuffer(mlDBNumber)
        Call SetRecordInt16(mlDBNumber, blKindOffset, 1S)
        Return 0
    End Function

    Public Property NextInvoiceNumber() As String
        Get
            Return GetRecordString(mlDBNumber, blNextInvoiceNumberOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blNextInvoiceNumberOffset, Value, 21)
        End Set
    End Property

    ''' <summary>
    ''' Every record of the general file starts with its kind at 0, a GUID at 2 and an update
    ''' counter at 18. Here the next invoice number follows at 22, as wide as a journal header's
    ''' Reference (21): 43 bytes.
    ''' </summary>
    Private Sub SetVersionData()

        blKindOffset = 0
        blNextInvoiceNumberOffset = 22

    End Sub

End Class
