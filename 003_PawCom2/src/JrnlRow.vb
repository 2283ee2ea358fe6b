Option Strict On
Option Explicit On
Option Infer Off

''' <summary>
''' One journal row: a line of a journal header, which it names by NRecord. LineNo 0 is the
''' document's summary row; item, freight and tax rows follow from 1.
''' </summary>
<ComClass(JrnlRow.ClassId, JrnlRow.InterfaceId, JrnlRow.EventsId)> _
Public Class JrnlRow

    Public Const ClassId As String = "cd451e3b-f6e5-47ad-9227-5856f8fa56c9"
    Public Const InterfaceId As String = "2e180579-1415-43f1-a758-74704b404e23"
    Public Const EventsId As String = "edca6c07-64e3-4ca4-8a5a-fdd5bda7339d"

    ''' <summary>
    ''' The database number passed to every record helper; the field values live in the buffer for
    ''' that number, not in this object.
    ''' </summary>
    Private mlDBNumber As Short
    Private mdVersion As Double

    ''' <summary>
    ''' Byte offsets set by SetVersionData. They are 0 until Initialize succeeds, so any property
    ''' used earlier would read or write at the start of the record.
    ''' </summary>
    Private blNRecordOffset As Short
    Private blLineNoOffset As Short
    Private blJournalIDOffset As Short
    Private blTrxTypeOffset As Short
    Private blTaxTypeOffset As Short
    Private blItemIndexOffset As Short
    Private blAccountIndexOffset As Short
    Private blOtherNRecordOffset As Short
    Private blCustomerIndexOffset As Short
    Private blTrxDateOffset As Short
    Private blDescriptionOffset As Short
    Private blTaxCodeOffset As Short
    Private blInvoiceNumberOffset As Short
    Private blGUIDOffset As Short
    Private blAmountOffset As Short
    Private blExtensionOffset As Short
    Private blQuantityOffset As Short
    Private blQuantityOrderedOffset As Short
    ''' <summary>
    ''' Width of one amount, used only to space the four amount fields; the Double accessors receive
    ''' the offset alone.
    ''' </summary>
    Private blAmountSize As Short

    ''' <summary>
    ''' Call this before using any property. A negative database number returns False and leaves
    ''' the version and offsets unset.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean

        ' Stored before the check; a negative number returns before FileStates is indexed or any
        ' offset is set.
        mlDBNumber = pbNumber
        If mlDBNumber < 0 Then
            Return False
        End If

        mdVersion = FileStates(mlDBNumber).PeachtreeVersion

        ' Needs mlDBNumber already set, because SetVersionData asks AmountWidth for this
        ' database's amount width.
        Call SetVersionData()

        Return True
    End Function

    ''' <summary>
    ''' Always returns 0.
    ''' </summary>
    Public Function ClearRecord() As Short
        ' Clears the buffer that every property of this object reads and writes for this database
        ' number; the returned 0 carries no status.
        Call ClearRecordBuffer(mlDBNumber)
        Return 0
    End Function

    Public Property NRecord() As Integer
        Get
            Return GetRecordInt32(mlDBNumber, blNRecordOffset)
        End Get
        Set(ByVal Value As Integer)
            Call SetRecordInt32(mlDBNumber, blNRecordOffset, Value)
        End Set
    End Property

    ''' <summary>
    ''' A 2-byte integer at 4; together with the 4-byte NRecord at 0 it fills the first six bytes.
    ''' </summary>
    Public Property LineNo() As Short
        Get
            Return GetRecordInt16(mlDBNumber, blLineNoOffset)
        End Get
        Set(ByVal Value As Short)
            Call SetRecordInt16(mlDBNumber, blLineNoOffset, Value)
        End Set
    End Property

    ''' <summary>
    ''' At 6 here, not at 4 as in a journal header, so offsets from one layout can't be reused in
    ''' the other.
    ''' </summary>
    Public Property JournalID() As Short
        Get
            Return GetRecordInt16(mlDBNumber, blJournalIDOffset)
        End Get
        Set(ByVal Value As Short)
            Call SetRecordInt16(mlDBNumber, blJournalIDOffset, Value)
        End Set
    End Property

    Public Property TrxType() As Short
        Get
            Return GetRecordInt16(mlDBNumber, blTrxTypeOffset)
        End Get
        Set(ByVal Value As Short)
            Call SetRecordInt16(mlDBNumber, blTrxTypeOffset, Value)
        End Set
    End Property

    Public Property TaxType() As Short
        Get
            Return GetRecordInt16(mlDBNumber, blTaxTypeOffset)
        End Get
        Set(ByVal Value As Short)
            Call SetRecordInt16(mlDBNumber, blTaxTypeOffset, Value)
        End Set
    End Property

    Public Property ItemIndex() As Integer
        Get
            Return GetRecordInt32(mlDBNumber, blItemIndexOffset)
        End Get
        Set(ByVal Value As Integer)
            Call SetRecordInt32(mlDBNumber, blItemIndexOffset, Value)
        End Set
    End Property

    Public Property AccountIndex() As Integer
        Get
            Return GetRecordInt32(mlDBNumber, blAccountIndexOffset)
        End Get
        Set(ByVal Value As Integer)
            Call SetRecordInt32(mlDBNumber, blAccountIndexOffset, Value)
        End Set
    End Property

    Public Property OtherNRecord() As Integer
        Get
            Return GetRecordInt32(mlDBNumber, blOtherNRecordOffset)
        End Get
        Set(ByVal Value As Integer)
            Call SetRecordInt32(mlDBNumber, blOtherNRecordOffset, Value)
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

    Public Property TrxDate() As Date
        Get
            Return GetRecordDate(mlDBNumber, blTrxDateOffset)
        End Get
        Set(ByVal Value As Date)
            Call SetRecordDate(mlDBNumber, blTrxDateOffset, Value)
        End Set
    End Property

    ''' <summary>
    ''' The widest field, 161 bytes, running from 32 to TaxCode at 193.
    ''' </summary>
    Public Property Description() As String
        Get
            Return GetRecordString(mlDBNumber, blDescriptionOffset, 161)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blDescriptionOffset, Value, 161)
        End Set
    End Property

    Public Property TaxCode() As String
        Get
            Return GetRecordString(mlDBNumber, blTaxCodeOffset, 9)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blTaxCodeOffset, Value, 9)
        End Set
    End Property

    Public Property InvoiceNumber() As String
        Get
            Return GetRecordString(mlDBNumber, blInvoiceNumberOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blInvoiceNumberOffset, Value, 21)
        End Set
    End Property

    ''' <summary>
    ''' Handled as a String by the accessors, but the layout gives it 16 bytes, 223 to 239, the size
    ''' of a binary GUID.
    ''' </summary>
    Public Property GUID() As String
        Get
            Return GetRecordGuid(mlDBNumber, blGUIDOffset)
        End Get
        Set(ByVal Value As String)
            Call SetRecordGuid(mlDBNumber, blGUIDOffset, Value)
        End Set
    End Property

    ''' <summary>
    ''' The first of four amounts; only its offset is fixed, and the other three follow it at steps
    ''' of one amount width.
    ''' </summary>
    Public Property Amount() As Double
        Get
            Return GetRecordDouble(mlDBNumber, blAmountOffset)
        End Get
        Set(ByVal Value As Double)
            Call SetRecordDouble(mlDBNumber, blAmountOffset, Value)
        End Set
    End Property

    Public Property Extension() As Double
        Get
            Return GetRecordDouble(mlDBNumber, blExtensionOffset)
        End Get
        Set(ByVal Value As Double)
            Call SetRecordDouble(mlDBNumber, blExtensionOffset, Value)
        End Set
    End Property

    Public Property Quantity() As Double
        Get
            Return GetRecordDouble(mlDBNumber, blQuantityOffset)
        End Get
        Set(ByVal Value As Double)
            Call SetRecordDouble(mlDBNumber, blQuantityOffset, Value)
        End Set
    End Property

    Public Property QuantityOrdered() As Double
        Get
            Return GetRecordDouble(mlDBNumber, blQuantityOrderedOffset)
        End Get
        Set(ByVal Value As Double)
            Call SetRecordDouble(mlDBNumber, blQuantityOrderedOffset, Value)
        End Set
    End Property

    ''' <summary>
    ''' NRecord and LineNo first, as the row keys take them. Fixed fields run up to the GUID at
    ''' 223, then the four amounts, each as wide as the version's amounts. With 20-byte amounts
    ''' the record is 319 bytes.
    ''' </summary>
    Private Sub SetVersionData()

        ' Each fixed offset is the previous one plus that field's width: Int32 fields take 4
        ' bytes, Int16 fields 2, TrxDate 4 (28 to 32) and strings the width their property passes.
        blNRecordOffset = 0
        blLineNoOffset = 4
        blJournalIDOffset = 6
        blTrxTypeOffset = 8
        blTaxTypeOffset = 10
        blItemIndexOffset = 12
        blAccountIndexOffset = 16
        blOtherNRecordOffset = 20
        blCustomerIndexOffset = 24
        blTrxDateOffset = 28
        blDescriptionOffset = 32
        blTaxCodeOffset = 193
        blInvoiceNumberOffset = 202
        blGUIDOffset = 223
        ' Set before the amount offsets, which are all derived from it.
        blAmountSize = AmountWidth(mlDBNumber)
        ' The GUID's 16 bytes end here.
        blAmountOffset = 239
        ' Worked with 20-byte amounts: Amount at 239, Extension at 259, Quantity at 279 and
        ' QuantityOrdered at 299.
        blExtensionOffset = blAmountOffset + blAmountSize
        blQuantityOffset = blExtensionOffset + blAmountSize
        blQuantityOrderedOffset = blQuantityOffset + blAmountSize

    End Sub

End Class
