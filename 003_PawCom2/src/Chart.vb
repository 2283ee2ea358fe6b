Option Strict On
Option Explicit On
Option Infer Off

''' <summary>
''' One account of the chart of accounts. Index is the number that journal rows and tax
''' authorities use for the account (AccountIndex).
''' </summary>
<ComClass(Chart.ClassId, Chart.InterfaceId, Chart.EventsId)> _
Public Class Chart

    ''' <summary>
    ''' The three constants are the COM class, interface and events identifiers that the ComClass
    ''' attribute publishes; COM clients bind to them, so they must stay fixed and differ from every
    ''' other class's.
    ''' </summary>
    Public Const ClassId As String = "a38a86b5-eea8-4258-af43-177eaf7c7633"
    Public Const InterfaceId As String = "82d354e4-54f7-42db-9f56-99aa7e16e6e7"
    Public Const EventsId As String = "ce8ea82d-e783-4230-9bcc-e6b894c1fd30"

    ''' <summary>
    ''' The file number handed to every record helper; the fields live in that file's record buffer,
    ''' not in this object, so properties read and write whatever record the file holds.
    ''' </summary>
    Private mlDBNumber As Short
    Private mdVersion As Double

    ''' <summary>
    ''' Byte offsets of each field in the record, set by SetVersionData; they are 0 until Initialize
    ''' succeeds, so before then every property addresses the start of the record.
    ''' </summary>
    Private blAccountIDOffset As Short
    Private blIndexOffset As Short
    Private blAccountDescriptionOffset As Short
    Private blAccountTypeOffset As Short
    Private blInactiveOffset As Short
    Private blDebitOffset As Short
    Private blCreditOffset As Short
    Private blActivityOffset As Short
    Private blAmountSize As Short

    ''' <summary>
    ''' Call this before using any property. A negative database number returns False and leaves
    ''' the version and offsets unset.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean

        ' Stored before the check, so a failed call still leaves the negative number in place.
        mlDBNumber = pbNumber
        If mlDBNumber < 0 Then
            Return False
        End If

        ' FileStates is indexed by this number, so it must also be within that array's range.
        mdVersion = FileStates(mlDBNumber).PeachtreeVersion

        ' Runs after mlDBNumber is set, because the amount width is looked up by that number.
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

    Public Property AccountID() As String
        Get
            ' 21 is the field's byte width and matches the gap to the index at 21; keep the two in
            ' step if either changes.
            Return GetRecordString(mlDBNumber, blAccountIDOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blAccountIDOffset, Value, 21)
        End Set
    End Property

    Public Property Index() As Integer
        Get
            ' A four-byte integer at 21 to 24, so the description starts at 25.
            Return GetRecordInt32(mlDBNumber, blIndexOffset)
        End Get
        Set(ByVal Value As Integer)
            Call SetRecordInt32(mlDBNumber, blIndexOffset, Value)
        End Set
    End Property

    Public Property AccountDescription() As String
        Get
            ' 31 bytes from 25 end at 55, leaving 56 for the account type.
            Return GetRecordString(mlDBNumber, blAccountDescriptionOffset, 31)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blAccountDescriptionOffset, Value, 31)
        End Set
    End Property

    Public Property AccountType() As Short
        Get
            ' Two bytes at 56 and 57; AccountTypeDescription turns the code into text.
            Return GetRecordInt16(mlDBNumber, blAccountTypeOffset)
        End Get
        Set(ByVal Value As Short)
            Call SetRecordInt16(mlDBNumber, blAccountTypeOffset, Value)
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

    Public Property Debit(ByVal Period As Short) As Double
        Get
            ' Period picks one slot of the 41-slot debit block that starts at 59; each slot is as
            ' wide as the file's amounts.
            Return GetRecordDouble(mlDBNumber, PeriodOffset(blDebitOffset, Period, blAmountSize))
        End Get
        Set(ByVal Value As Double)
            Call SetRecordDouble(mlDBNumber, PeriodOffset(blDebitOffset, Period, blAmountSize), Value)
        End Set
    End Property

    Public Property Credit(ByVal Period As Short) As Double
        Get
            ' The credit block starts right after the 41st debit slot.
            Return GetRecordDouble(mlDBNumber, PeriodOffset(blCreditOffset, Period, blAmountSize))
        End Get
        Set(ByVal Value As Double)
            Call SetRecordDouble(mlDBNumber, PeriodOffset(blCreditOffset, Period, blAmountSize), Value)
        End Set
    End Property

    Public Property Activity(ByVal Period As Short) As Double
        Get
            Return GetRecordDouble(mlDBNumber, PeriodOffset(blActivityOffset, Period, blAmountSize))
        End Get
        Set(ByVal Value As Double)
            Call SetRecordDouble(mlDBNumber, PeriodOffset(blActivityOffset, Period, blAmountSize), Value)
        End Set
    End Property

    ''' <summary>
    ''' The text of an account type code 0 to 13; any other code gives an empty string. Nothing is
    ''' read from the record.
    ''' </summary>
    Public ReadOnly Property AccountTypeDescription(ByVal AccountType As Short) As String
        Get
            ' Inside this property AccountType is the parameter, which hides the property of the
            ' same name; pass the record's AccountType to describe the current account.
            Select Case AccountType
                Case 0 : Return "Cash"
                Case 1 : Return "Accounts Receivable"
                Case 2 : Return "Inventory"
                Case 3 : Return "Other Current Assets"
                Case 4 : Return "Fixed Assets"
                Case 5 : Return "Accumulated Depreciation"
                Case 6 : Return "Other Assets"
                Case 7 : Return "Accounts Payable"
                Case 8 : Return "Other Current Liabilities"
                Case 9 : Return "Long Term Liabilities"
                Case 10 : Return "Equity"
                Case 11 : Return "Income"
                Case 12 : Return "Cost of Sales"
                Case 13 : Return "Expenses"
                Case Else : Return String.Empty
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Fixed fields up to Inactive at 58, then 41 debits, 41 credits and 41 activities by period,
    ''' each as wide as the version's amounts. With 20-byte amounts the record is 59 + 123 * 20 =
    ''' 2519 bytes.
    ''' </summary>
    Private Sub SetVersionData()

        blAccountIDOffset = 0
        blIndexOffset = 21
        blAccountDescriptionOffset = 25
        blAccountTypeOffset = 56
        blInactiveOffset = 58
        ' The amount width is looked up per file, so both later block offsets follow from it: with
        ' 20-byte amounts credits start at 59 + 41 * 20 = 879 and activities at 879 + 820 = 1699.
        blAmountSize = AmountWidth(mlDBNumber)
        blDebitOffset = 59
        blCreditOffset = blDebitOffset + 41S * blAmountSize
        blActivityOffset = blCreditOffset + 41S * blAmountSize

    End Sub

End Class
