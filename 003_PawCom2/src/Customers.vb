Option Strict On
Option Explicit On
Option Infer Off

''' <summary>
''' One customer record of the customer file. Index is the number that journal headers
''' (IDNumber), journal rows and addresses use for the customer.
''' </summary>
<ComClass(Customers.ClassId, Customers.InterfaceId, Customers.EventsId)> _
Public Class Customers

    ''' <summary>
    ''' COM clients locate this class, its interface and its events by these three GUIDs, so they
    ''' have to stay the same once the class is registered.
    ''' </summary>
    Public Const ClassId As String = "9063b72d-cbff-4e05-8d4f-292a4d137f47"
    Public Const InterfaceId As String = "7a7df3ec-c228-4bd7-905f-791aac867461"
    Public Const EventsId As String = "b32534a5-f2b9-45d9-9744-eefda8a03bee"

    ''' <summary>
    ''' This is the slot number in FileStates. Every property passes it to the record buffer
    ''' helpers, so all reads and writes go to the buffer of that one slot.
    ''' </summary>
    Private mlDBNumber As Short
    Private mdVersion As Double

    ''' <summary>
    ''' Only SetVersionData sets these offsets. Until Initialize succeeds, each one is 0, so every
    ''' property would address byte 0.
    ''' </summary>
    Private blCustomerIDOffset As Short
    Private blIndexOffset As Short
    Private blCustomerBillToNameOffset As Short
    Private blTelephone1Offset As Short
    Private blResaleNumberOffset As Short
    Private blInactiveOffset As Short
    Private blCurrentBalanceOffset As Short
    Private blLastInvoiceAmountOffset As Short
    Private blSalesOffset As Short
    Private blReceiptsOffset As Short
    ''' <summary>
    ''' This is the width of one amount in bytes, taken from AmountWidth: 8, 12 or 20, depending on
    ''' the slot's data version.
    ''' </summary>
    Private blAmountSize As Short

    ''' <summary>
    ''' Call this before using any property. A negative database number returns False and leaves
    ''' the version and offsets unset.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean

        mlDBNumber = pbNumber
        If mlDBNumber < 0 Then
            Return False
        End If

        ' The slot must already exist in FileStates. A number beyond the table throws here, not
        ' False.
        mdVersion = FileStates(mlDBNumber).PeachtreeVersion

        ' SetVersionData has to run after the slot's version is known, because AmountWidth reads
        ' that version to size every amount offset.
        Call SetVersionData()

        Return True
    End Function

    ''' <summary>
    ''' Always returns 0.
    ''' </summary>
    Public Function ClearRecord() As Short
        ' Every byte of the slot's buffer becomes zero, so strings read empty, numbers 0 and
        ' Inactive False.
        Call ClearRecordBuffer(mlDBNumber)
        Return 0
    End Function

    Public Property CustomerID() As String
        Get
            ' Reading stops at the first zero byte and trims. Writing cuts the value to 21
            ' characters, pads it with zeros and keeps only the low byte of each character.
            Return GetRecordString(mlDBNumber, blCustomerIDOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blCustomerIDOffset, Value, 21)
        End Set
    End Property

    Public Property Index() As Integer
        Get
            ' This is a 4-byte integer at 21, directly after the 21-byte CustomerID field.
            Return GetRecordInt32(mlDBNumber, blIndexOffset)
        End Get
        Set(ByVal Value As Integer)
            Call SetRecordInt32(mlDBNumber, blIndexOffset, Value)
        End Set
    End Property

    Public Property CustomerBillToName() As String
        Get
            Return GetRecordString(mlDBNumber, blCustomerBillToNameOffset, 40)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blCustomerBillToNameOffset, Value, 40)
        End Set
    End Property

    Public Property Telephone1() As String
        Get
            Return GetRecordString(mlDBNumber, blTelephone1Offset, 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blTelephone1Offset, Value, 21)
        End Set
    End Property

    Public Property ResaleNumber() As String
        Get
            Return GetRecordString(mlDBNumber, blResaleNumberOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blResaleNumberOffset, Value, 21)
        End Set
    End Property

    Public Property Inactive() As Boolean
        Get
            ' Any non-zero byte reads as True. The setter writes 1 or 0.
            Return GetRecordBoolean(mlDBNumber, blInactiveOffset)
        End Get
        Set(ByVal Value As Boolean)
            Call SetRecordBoolean(mlDBNumber, blInactiveOffset, Value)
        End Set
    End Property

    Public Property CurrentBalance() As Double
        Get
            ' Only the first 8 bytes are read as the Double. The setter writes the full amount
            ' width, with the bytes after the Double zeroed.
            Return GetRecordDouble(mlDBNumber, blCurrentBalanceOffset)
        End Get
        Set(ByVal Value As Double)
            Call SetRecordDouble(mlDBNumber, blCurrentBalanceOffset, Value)
        End Set
    End Property

    Public Property LastInvoiceAmount() As Double
        Get
            Return GetRecordDouble(mlDBNumber, blLastInvoiceAmountOffset)
        End Get
        Set(ByVal Value As Double)
            Call SetRecordDouble(mlDBNumber, blLastInvoiceAmountOffset, Value)
        End Set
    End Property

    Public Property Sales(ByVal Period As Short) As Double
        Get
            ' Periods 1 to 41 are valid. Any other period gives offset -1, which reads 0 and
            ' writes nothing. With 20-byte amounts, Sales(3) sits at 148 + 2 * 20 = 188.
            Return GetRecordDouble(mlDBNumber, PeriodOffset(blSalesOffset, Period, blAmountSize))
        End Get
        Set(ByVal Value As Double)
            Call SetRecordDouble(mlDBNumber, PeriodOffset(blSalesOffset, Period, blAmountSize), Value)
        End Set
    End Property

    Public Property Receipts(ByVal Period As Short) As Double
        Get
            ' With 20-byte amounts, Receipts(41) sits at 968 + 40 * 20 = 1768 and ends at 1788,
            ' the record's last byte.
            Return GetRecordDouble(mlDBNumber, PeriodOffset(blReceiptsOffset, Period, blAmountSize))
        End Get
        Set(ByVal Value As Double)
            Call SetRecordDouble(mlDBNumber, PeriodOffset(blReceiptsOffset, Period, blAmountSize), Value)
        End Set
    End Property

    ''' <summary>
    ''' Fixed fields up to Inactive at 107, then the amounts, each as wide as the version's amounts:
    ''' CurrentBalance, LastInvoiceAmount, 41 sales and 41 receipts by period. With 20-byte amounts
    ''' the record is 108 + 84 * 20 = 1788 bytes.
    ''' </summary>
    Private Sub SetVersionData()

        blCustomerIDOffset = 0
        blIndexOffset = 21
        blCustomerBillToNameOffset = 25
        blTelephone1Offset = 65
        blResaleNumberOffset = 86
        blInactiveOffset = 107
        blAmountSize = AmountWidth(mlDBNumber)
        blCurrentBalanceOffset = 108
        ' The amounts follow in sequence. With 8-byte amounts, CurrentBalance is at 108,
        ' LastInvoiceAmount at 116, Sales at 124 and Receipts at 124 + 41 * 8 = 452.
        blLastInvoiceAmountOffset = blCurrentBalanceOffset + blAmountSize
        blSalesOffset = blLastInvoiceAmountOffset + blAmountSize
        ' This is Short arithmetic. The largest result, 148 + 820 = 968 with 20-byte amounts,
        ' stays well inside the Short range.
        blReceiptsOffset = blSalesOffset + 41S * blAmountSize

    End Sub

End Class
