Option Strict On
Option Explicit On
Option Infer Off

''' <summary>
''' One journal header: a document such as an invoice, a credit memo, a receipt or an order.
''' NRecord is the number its journal rows carry; IDNumber is the customer's Index.
''' </summary>
<ComClass(JrnlHdr.ClassId, JrnlHdr.InterfaceId, JrnlHdr.EventsId)> _
Public Class JrnlHdr

    Public Const ClassId As String = "4508c1d0-900a-4178-9405-9097b0f22fb7"
    Public Const InterfaceId As String = "ad27604c-74d7-41f7-a2bc-a21145a6418b"
    Public Const EventsId As String = "61c3309f-45f0-4c25-95d2-1e814d987cde"

    ''' <summary>
    ''' The database number handed to every record helper below; the field values live in the buffer
    ''' for that number, not in this object, so two objects initialized with the same number read
    ''' and write the same fields.
    ''' </summary>
    Private mlDBNumber As Short
    ''' <summary>
    ''' Filled from the FileStates entry in Initialize; SetVersionData sizes the amounts through
    ''' AmountWidth on the database number, not from this value.
    ''' </summary>
    Private mdVersion As Double

    ''' <summary>
    ''' Byte offsets of each field inside the record, filled by SetVersionData. They stay 0 until
    ''' Initialize succeeds, so a property used earlier would read or write at the start of the
    ''' record.
    ''' </summary>
    Private blNRecordOffset As Short
    Private blJournalIDOffset As Short
    Private blPeriodOffset As Short
    Private blReferenceOffset As Short
    Private blJournalExOffset As Short
    Private blJrnlTypeExOffset As Short
    Private blIDNumberOffset As Short
    Private blTrxDateOffset As Short
    Private blPostedOffset As Short
    Private blSalesTaxCodeOffset As Short
    Private blCustomerInvoiceNoOffset As Short
    Private blPurchaseOrderNumberOffset As Short
    Private blOrderNumberOffset As Short
    Private blSalesRepIndexOffset As Short
    Private blShipViaOffset As Short
    Private blNameOffset As Short
    Private blAddress1Offset As Short
    Private blAddress2Offset As Short
    Private blCityOffset As Short
    Private blStateOffset As Short
    Private blZipcodeOffset As Short
    Private blCountryOffset As Short
    Private blShipToNameOffset As Short
    Private blShipToAddress1Offset As Short
    Private blShipToAddress2Offset As Short
    Private blShipToCityOffset As Short
    Private blShipToStateOffset As Short
    Private blShipToZipcodeOffset As Short
    Private blShipToCountryOffset As Short
    Private blAmountOffset As Short
    Private blAmountPaidOffset As Short
    Private blPaidOnInvoiceOffset As Short
    ''' <summary>
    ''' Width in bytes of one amount field. It is used only to place AmountPaid and PaidOnInvoice
    ''' after Amount; the Double getters and setters are passed the offset alone.
    ''' </summary>
    Private blAmountSize As Short

    ''' <summary>
    ''' Call this before using any property. A negative database number returns False and leaves
    ''' the version and offsets unset.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean

        ' Stored before the check; on a negative number the method returns here, so FileStates is
        ' never indexed with it and no offset is set.
        mlDBNumber = pbNumber
        If mlDBNumber < 0 Then
            Return False
        End If

        ' Only reached for a number of 0 or more, which must index an existing FileStates entry.
        mdVersion = FileStates(mlDBNumber).PeachtreeVersion

        ' Must come after mlDBNumber is assigned, because SetVersionData passes it to AmountWidth.
        ' Calling Initialize again with another number recomputes the amount offsets for that
        ' database.
        Call SetVersionData()

        Return True
    End Function

    ''' <summary>
    ''' Always returns 0.
    ''' </summary>
    Public Function ClearRecord() As Short
        ' Clears the buffer tied to this database number, the same buffer every property reads and
        ' writes; the returned 0 carries no status.
        Call ClearRecordBuffer(mlDBNumber)
        Return 0
    End Function

    ''' <summary>
    ''' A 4-byte integer at offset 0; JournalID starting at 4 fixes that width.
    ''' </summary>
    Public Property NRecord() As Integer
        Get
            Return GetRecordInt32(mlDBNumber, blNRecordOffset)
        End Get
        Set(ByVal Value As Integer)
            Call SetRecordInt32(mlDBNumber, blNRecordOffset, Value)
        End Set
    End Property

    Public Property JournalID() As Short
        Get
            Return GetRecordInt16(mlDBNumber, blJournalIDOffset)
        End Get
        Set(ByVal Value As Short)
            Call SetRecordInt16(mlDBNumber, blJournalIDOffset, Value)
        End Set
    End Property

    Public Property Period() As Short
        Get
            Return GetRecordInt16(mlDBNumber, blPeriodOffset)
        End Get
        Set(ByVal Value As Short)
            Call SetRecordInt16(mlDBNumber, blPeriodOffset, Value)
        End Set
    End Property

    ''' <summary>
    ''' The width passed here, 21, equals the gap from this offset to JournalEx's (8 to 29). The
    ''' same holds for every string property: changing a width without moving the offsets that
    ''' follow makes fields overlap or leaves a gap.
    ''' </summary>
    Public Property Reference() As String
        Get
            Return GetRecordString(mlDBNumber, blReferenceOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blReferenceOffset, Value, 21)
        End Set
    End Property

    Public Property JournalEx() As Short
        Get
            Return GetRecordInt16(mlDBNumber, blJournalExOffset)
        End Get
        Set(ByVal Value As Short)
            Call SetRecordInt16(mlDBNumber, blJournalExOffset, Value)
        End Set
    End Property

    Public Property JrnlTypeEx() As Short
        Get
            Return GetRecordInt16(mlDBNumber, blJrnlTypeExOffset)
        End Get
        Set(ByVal Value As Short)
            Call SetRecordInt16(mlDBNumber, blJrnlTypeExOffset, Value)
        End Set
    End Property

    Public Property IDNumber() As Integer
        Get
            Return GetRecordInt32(mlDBNumber, blIDNumberOffset)
        End Get
        Set(ByVal Value As Integer)
            Call SetRecordInt32(mlDBNumber, blIDNumberOffset, Value)
        End Set
    End Property

    ''' <summary>
    ''' The layout gives the date four bytes, 37 to 40, since Posted starts at 41.
    ''' </summary>
    Public Property TrxDate() As Date
        Get
            Return GetRecordDate(mlDBNumber, blTrxDateOffset)
        End Get
        Set(ByVal Value As Date)
            Call SetRecordDate(mlDBNumber, blTrxDateOffset, Value)
        End Set
    End Property

    ''' <summary>
    ''' A single byte at 41, as SalesTaxCode starts at 42.
    ''' </summary>
    Public Property Posted() As Boolean
        Get
            Return GetRecordBoolean(mlDBNumber, blPostedOffset)
        End Get
        Set(ByVal Value As Boolean)
            Call SetRecordBoolean(mlDBNumber, blPostedOffset, Value)
        End Set
    End Property

    Public Property SalesTaxCode() As String
        Get
            Return GetRecordString(mlDBNumber, blSalesTaxCodeOffset, 9)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blSalesTaxCodeOffset, Value, 9)
        End Set
    End Property

    Public Property CustomerInvoiceNo() As String
        Get
            Return GetRecordString(mlDBNumber, blCustomerInvoiceNoOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blCustomerInvoiceNoOffset, Value, 21)
        End Set
    End Property

    Public Property PurchaseOrderNumber() As String
        Get
            Return GetRecordString(mlDBNumber, blPurchaseOrderNumberOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blPurchaseOrderNumberOffset, Value, 21)
        End Set
    End Property

    Public Property OrderNumber() As String
        Get
            Return GetRecordString(mlDBNumber, blOrderNumberOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blOrderNumberOffset, Value, 21)
        End Set
    End Property

    Public Property SalesRepIndex() As Integer
        Get
            Return GetRecordInt32(mlDBNumber, blSalesRepIndexOffset)
        End Get
        Set(ByVal Value As Integer)
            Call SetRecordInt32(mlDBNumber, blSalesRepIndexOffset, Value)
        End Set
    End Property

    Public Property ShipVia() As String
        Get
            Return GetRecordString(mlDBNumber, blShipViaOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blShipViaOffset, Value, 21)
        End Set
    End Property

    ''' <summary>
    ''' Name is 40 bytes wide, 139 to 179, while the two address lines after it take 51 each.
    ''' </summary>
    Public Property Name() As String
        Get
            Return GetRecordString(mlDBNumber, blNameOffset, 40)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blNameOffset, Value, 40)
        End Set
    End Property

    Public Property Address1() As String
        Get
            Return GetRecordString(mlDBNumber, blAddress1Offset, 51)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blAddress1Offset, Value, 51)
        End Set
    End Property

    Public Property Address2() As String
        Get
            Return GetRecordString(mlDBNumber, blAddress2Offset, 51)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blAddress2Offset, Value, 51)
        End Set
    End Property

    Public Property City() As String
        Get
            Return GetRecordString(mlDBNumber, blCityOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blCityOffset, Value, 21)
        End Set
    End Property

    Public Property State() As String
        Get
            Return GetRecordString(mlDBNumber, blStateOffset, 3)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blStateOffset, Value, 3)
        End Set
    End Property

    Public Property Zipcode() As String
        Get
            Return GetRecordString(mlDBNumber, blZipcodeOffset, 13)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blZipcodeOffset, Value, 13)
        End Set
    End Property

    Public Property Country() As String
        Get
            Return GetRecordString(mlDBNumber, blCountryOffset, 16)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blCountryOffset, Value, 16)
        End Set
    End Property

    ''' <summary>
    ''' The ship-to block repeats the bill-to widths 40, 51, 51, 21, 3, 13 and 16, each field
    ''' sitting 195 bytes after its bill-to match (ShipToName at 334 against Name at 139).
    ''' </summary>
    Public Property ShipToName() As String
        Get
            Return GetRecordString(mlDBNumber, blShipToNameOffset, 40)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blShipToNameOffset, Value, 40)
        End Set
    End Property

    Public Property ShipToAddress1() As String
        Get
            Return GetRecordString(mlDBNumber, blShipToAddress1Offset, 51)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blShipToAddress1Offset, Value, 51)
        End Set
    End Property

    Public Property ShipToAddress2() As String
        Get
            Return GetRecordString(mlDBNumber, blShipToAddress2Offset, 51)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blShipToAddress2Offset, Value, 51)
        End Set
    End Property

    Public Property ShipToCity() As String
        Get
            Return GetRecordString(mlDBNumber, blShipToCityOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blShipToCityOffset, Value, 21)
        End Set
    End Property

    Public Property ShipToState() As String
        Get
            Return GetRecordString(mlDBNumber, blShipToStateOffset, 3)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blShipToStateOffset, Value, 3)
        End Set
    End Property

    Public Property ShipToZipcode() As String
        Get
            Return GetRecordString(mlDBNumber, blShipToZipcodeOffset, 13)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blShipToZipcodeOffset, Value, 13)
        End Set
    End Property

    Public Property ShipToCountry() As String
        Get
            Return GetRecordString(mlDBNumber, blShipToCountryOffset, 16)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blShipToCountryOffset, Value, 16)
        End Set
    End Property

    ''' <summary>
    ''' Read and written as a Double at its offset only. The bytes it covers in the record come from
    ''' AmountWidth, which also decides where AmountPaid begins.
    ''' </summary>
    Public Property Amount() As Double
        Get
            Return GetRecordDouble(mlDBNumber, blAmountOffset)
        End Get
        Set(ByVal Value As Double)
            Call SetRecordDouble(mlDBNumber, blAmountOffset, Value)
        End Set
    End Property

    ''' <summary>
    ''' Starts one amount width after Amount, so its position moves with the database's amount
    ''' width.
    ''' </summary>
    Public Property AmountPaid() As Double
        Get
            Return GetRecordDouble(mlDBNumber, blAmountPaidOffset)
        End Get
        Set(ByVal Value As Double)
            Call SetRecordDouble(mlDBNumber, blAmountPaidOffset, Value)
        End Set
    End Property

    ''' <summary>
    ''' Starts two amount widths after Amount, making it the last field of the record.
    ''' </summary>
    Public Property PaidOnInvoice() As Double
        Get
            Return GetRecordDouble(mlDBNumber, blPaidOnInvoiceOffset)
        End Get
        Set(ByVal Value As Double)
            Call SetRecordDouble(mlDBNumber, blPaidOnInvoiceOffset, Value)
        End Set
    End Property

    ''' <summary>
    ''' JournalID, Period and Reference sit together at 4, 6 and 8, the order the journal key
    ''' walks them. Fixed fields run up to ShipToCountry at 513, then the three amounts, each as
    ''' wide as the version's amounts. With 20-byte amounts the record is 589 bytes.
    ''' </summary>
    Private Sub SetVersionData()

        ' Each offset is the previous one plus the previous field's width: Int32 fields take 4
        ' bytes, Int16 fields 2, and strings the width their property passes. For example,
        ' Reference at 8 plus 21 gives JournalEx at 29, and JournalEx plus 2 gives JrnlTypeEx at
        ' 31.
        blNRecordOffset = 0
        blJournalIDOffset = 4
        blPeriodOffset = 6
        blReferenceOffset = 8
        blJournalExOffset = 29
        blJrnlTypeExOffset = 31
        blIDNumberOffset = 33
        blTrxDateOffset = 37
        blPostedOffset = 41
        blSalesTaxCodeOffset = 42
        blCustomerInvoiceNoOffset = 51
        blPurchaseOrderNumberOffset = 72
        blOrderNumberOffset = 93
        blSalesRepIndexOffset = 114
        ' ShipVia at 118 follows the 4-byte SalesRepIndex at 114 and runs 21 bytes to Name at 139.
        blShipViaOffset = 118
        blNameOffset = 139
        blAddress1Offset = 179
        blAddress2Offset = 230
        blCityOffset = 281
        blStateOffset = 302
        blZipcodeOffset = 305
        blCountryOffset = 318
        blShipToNameOffset = 334
        blShipToAddress1Offset = 374
        blShipToAddress2Offset = 425
        blShipToCityOffset = 476
        blShipToStateOffset = 497
        blShipToZipcodeOffset = 500
        ' ShipToCountry's 16 bytes end at 529, which is where the first amount begins.
        blShipToCountryOffset = 513
        ' Computed before the amount offsets that are derived from it; the value depends on the
        ' database number given to Initialize.
        blAmountSize = AmountWidth(mlDBNumber)
        ' Fixed, unlike the two amounts after it, because everything before it has a set width.
        blAmountOffset = 529
        ' Worked with 20-byte amounts: Amount at 529, AmountPaid at 529 + 20 = 549, PaidOnInvoice
        ' at 549 + 20 = 569.
        blAmountPaidOffset = blAmountOffset + blAmountSize
        blPaidOnInvoiceOffset = blAmountPaidOffset + blAmountSize

    End Sub

End Class
