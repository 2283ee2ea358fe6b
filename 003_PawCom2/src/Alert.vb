''' <summary>
''' Exposes one alert record to COM clients as typed properties that read and write fixed byte
''' offsets inside a record selected by a short number. Initialize must be called first. It stores
''' that number, reads the record's version from pb, and calls SetVersionData to fill every pi
''' offset field for the matching layout. Each getter and setter then hands the stored number and
''' its offset to the shared Get/Set field helpers, so no property value is held in this object.
''' ClearRecord resets the record, and the three description properties turn numeric codes into
''' display text without touching the record.
''' </summary>
<Global.Microsoft.VisualBasic.ComClass("187b1f49-427c-4aba-9fd2-839c590d9971", "2ae81335-8b51-4f0d-adcc-ce7940926bb9", "70b77183-ac09-4d0d-813f-0153cf994168")> _
Public Class Alert

    ''' <summary>
    ''' These GUIDs repeat the ComClass attribute arguments for the class, its interface and its
    ''' event interface. COM registration identifies the type by them, so a change here must be made
    ''' in the attribute as well.
    ''' </summary>
    Public Const ClassId As String = "187b1f49-427c-4aba-9fd2-839c590d9971"
    Public Const InterfaceId As String = "2ae81335-8b51-4f0d-adcc-ce7940926bb9"
    Public Const EventsId As String = "70b77183-ac09-4d0d-813f-0153cf994168"

#Region "Constructor"

    ''' <summary>
    ''' COM creation needs a public parameterless constructor. No offsets are set here, so the
    ''' properties have no layout until Initialize runs.
    ''' </summary>
    Sub New()
        MyBase.New()
    End Sub

#End Region

#Region "Interface Functions"

    ''' <summary>
    ''' Initializes the PawBase with a Paw. This should be done only
    ''' immediately after the construction.
    ''' </summary>
    ''' <param name="pbNumber">A pointer to a PawBase object.</param>
    ''' <returns>True if successful, false if an invalid pbNumber was provided.</returns>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean

        ' The number is stored before the range check. A rejected call therefore still leaves the
        ' negative value in pbPawBase, skips SetVersionData, and leaves every offset at its
        ' default of 0.
        pbPawBase = pbNumber
        If pbPawBase < 0 Then Return False
        ' pbVersion is a Double, so a fractional version such as 13.5 is compared as is and
        ' selects the version-13 layout.
        pbVersion = pb(pbPawBase).Version

        ' Must run after pbVersion is assigned, because every branch in SetVersionData compares
        ' against it.
        SetVersionData()

        Return True
    End Function

    ''' <summary>
    ''' Clears the data in the PawBase and initializes the default values.
    ''' </summary>
    ''' <returns>Always returns 0</returns>
    Public Function ClearRecord() As Short
        ' ClearData works on the whole record of pbPawBase. Amount is then written explicitly so
        ' the record starts with a zero amount at its layout's offset.
        ClearData(pbPawBase)

        ' Setup Default Constant Values
        SetDoubleField(pbPawBase, piAmount, 0)


        Return 0
    End Function

#End Region

#Region "Class Constants and Variables"

    'The "pb" Number which is tied to us.
    Private pbPawBase As Short
    ''' <summary>
    ''' Read once in Initialize; it decides which offset table SetVersionData applies.
    ''' </summary>
    Private pbVersion As Double

#End Region

#Region "Interface Properties"

    '----------------------------------------------------------------------
    'Property: Amount
    '----------------------------------------------------------------------
    Public Property Amount() As Double
        Get
            ' The width of Amount's slot differs by layout: 8, 12 or 20 bytes, going by the offset
            ' gaps in SetVersionData.
            Return GetDoubleField(pbPawBase, piAmount)
        End Get
        Set(ByVal value As Double)
            SetDoubleField(pbPawBase, piAmount, value)
        End Set
    End Property

    'Field Accessors for piAmount
    Private piAmount As Short

    '----------------------------------------------------------------------
    'Property: ApplyTo
    '----------------------------------------------------------------------
    Public Property ApplyTo() As Short
        Get
            Return GetShortField(pbPawBase, piApplyTo)
        End Get
        Set(ByVal value As Short)
            SetShortField(pbPawBase, piApplyTo, value)
        End Set
    End Property

    'Field Accessors for piApplyTo
    Private piApplyTo As Short


    ''' <summary>
    ''' The parameter shadows the ApplyTo property, so this maps only the code passed in and never
    ''' reads the record. For example, 3 gives "Monthly", and 0 or 6 give an empty string.
    ''' </summary>
    Public ReadOnly Property ApplyToDescription(ByVal ApplyTo As Short) As String
        Get
            Select Case ApplyTo
                Case 1 : Return "On Last Day of Fiscal Year"
                Case 2 : Return "On Last Day of Period"
                Case 3 : Return "Monthly"
                Case 4 : Return "On a Given Date"
                Case 5 : Return "On Years Over that Amount"
                Case Else
                    Return String.Empty
            End Select
        End Get
    End Property

    '----------------------------------------------------------------------
    'Property: BudgetGUID
    '----------------------------------------------------------------------
    Public Property BudgetGUID() As String
        Get
            ' In layouts before 14, piBudgetGUID is -1, and that is the offset this call passes to
            ' the helper.
            Return GetGuidField(pbPawBase, piBudgetGUID)
        End Get
        Set(ByVal value As String)
            SetGuidField(pbPawBase, piBudgetGUID, value)
        End Set
    End Property

    'Field Accessors for piBudgetGUID
    Private piBudgetGUID As Short

    '----------------------------------------------------------------------
    'Property: Condition
    '----------------------------------------------------------------------
    Public Property Condition() As Short
        Get
            ' Stored as a Short, while ConditionDescription takes an Integer, so a stored value
            ' widens without loss when passed to it.
            Return GetShortField(pbPawBase, piCondition)
        End Get
        Set(ByVal value As Short)
            SetShortField(pbPawBase, piCondition, value)
        End Set
    End Property

    'Field Accessors for piCondition
    Private piCondition As Short


    ''' <summary>
    ''' Codes 1 to 11 map to text; every other value, including 0 and negatives, yields an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property ConditionDescription(ByVal Index As Integer) As String
        Get
            Select Case Index
                Case 1 : Return "Is Greater Than"
                Case 2 : Return "Is Less Than"
                Case 3 : Return "Less Than or Equal to"
                Case 4 : Return "Greater Than or Equal to"
                Case 5 : Return "Currently Due"
                Case 6 : Return "Not Currently Due"
                Case 7 : Return "Is Due On Today"
                Case 8 : Return "Annually"
                Case 9 : Return "Semi-Annually"
                Case 10 : Return "Quarterly"
                Case 11 : Return "Mature"
                Case Else
                    Return String.Empty
            End Select
        End Get
    End Property

    '----------------------------------------------------------------------
    'Property: Email
    '----------------------------------------------------------------------
    Public Property Email() As Boolean
        Get
            Return GetBooleanField(pbPawBase, piEmail)
        End Get
        Set(ByVal value As Boolean)
            SetBooleanField(pbPawBase, piEmail, value)
        End Set
    End Property

    'Field Accessors for piEmail
    Private piEmail As Short

    '----------------------------------------------------------------------
    'Property: EmailBCC
    '----------------------------------------------------------------------
    Public Property EmailBCC() As String
        Get
            ' The 2001 here equals the gap from piEmailBCC to piNote in each layout (version 19:
            ' 6593 − 4592), so the string length matches its slot.
            Return GetStringField(pbPawBase, piEmailBCC, 2001)
        End Get
        Set(ByVal value As String)
            SetStringField(pbPawBase, piEmailBCC, value, 2001)
        End Set
    End Property

    'Field Accessors for piEmailBCC
    Private piEmailBCC As Short

    '----------------------------------------------------------------------
    'Property: EmailCC
    '----------------------------------------------------------------------
    Public Property EmailCC() As String
        Get
            Return GetStringField(pbPawBase, piEmailCC, 2001)
        End Get
        Set(ByVal value As String)
            SetStringField(pbPawBase, piEmailCC, value, 2001)
        End Set
    End Property

    'Field Accessors for piEmailCC
    Private piEmailCC As Short

    '----------------------------------------------------------------------
    'Property: EmailNote
    '----------------------------------------------------------------------
    Public Property EmailNote() As Boolean
        Get
            Return GetBooleanField(pbPawBase, piEmailNote)
        End Get
        Set(ByVal value As Boolean)
            SetBooleanField(pbPawBase, piEmailNote, value)
        End Set
    End Property

    'Field Accessors for piEmailNote
    Private piEmailNote As Short

    '----------------------------------------------------------------------
    'Property: EmailTo
    '----------------------------------------------------------------------
    Public Property EmailTo() As String
        Get
            ' EmailTo's 2001-byte slot starts right after the 501-byte Subject; in version 19 it
            ' runs from 590 to 2591.
            Return GetStringField(pbPawBase, piEmailTo, 2001)
        End Get
        Set(ByVal value As String)
            SetStringField(pbPawBase, piEmailTo, value, 2001)
        End Set
    End Property

    'Field Accessors for piEmailTo
    Private piEmailTo As Short

    '----------------------------------------------------------------------
    'Property: FromID
    '----------------------------------------------------------------------
    Public Property FromID() As String
        Get
            ' 21 matches the slot from offset 4 to ToID at 25, which is the same in every layout.
            Return GetStringField(pbPawBase, piFromID, 21)
        End Get
        Set(ByVal value As String)
            SetStringField(pbPawBase, piFromID, value, 21)
        End Set
    End Property

    'Field Accessors for piFromID
    Private piFromID As Short

    '----------------------------------------------------------------------
    'Property: GUID
    '----------------------------------------------------------------------
    Public Property GUID() As String
        Get
            ' piGUID is 48 from version 14 on and -1 before it, so records from older layouts pass
            ' -1 to the helper.
            Return GetGuidField(pbPawBase, piGUID)
        End Get
        Set(ByVal value As String)
            SetGuidField(pbPawBase, piGUID, value)
        End Set
    End Property

    'Field Accessors for piGUID
    Private piGUID As Short

    '----------------------------------------------------------------------
    'Property: Index
    '----------------------------------------------------------------------
    Public Property Index() As Short
        Get
            ' Index sits at offset 0 in every layout and takes the 2 bytes before ApplyTo.
            Return GetShortField(pbPawBase, piIndex)
        End Get
        Set(ByVal value As Short)
            SetShortField(pbPawBase, piIndex, value)
        End Set
    End Property

    'Field Accessors for piIndex
    Private piIndex As Short

    '----------------------------------------------------------------------
    'Property: LastUpdateCounter
    '----------------------------------------------------------------------
    Public Property LastUpdateCounter() As Integer
        Get
            ' Four-byte slot; in version 19 it runs from 8594 to BudgetGUID at 8598. Before 14 the
            ' offset is -1.
            Return GetIntegerField(pbPawBase, piLastUpdateCounter)
        End Get
        Set(ByVal value As Integer)
            SetIntegerField(pbPawBase, piLastUpdateCounter, value)
        End Set
    End Property

    'Field Accessors for piLastUpdateCounter
    Private piLastUpdateCounter As Short

    '----------------------------------------------------------------------
    'Property: Note
    '----------------------------------------------------------------------
    Public Property Note() As String
        Get
            ' Note's 2001-byte slot ends where LastUpdateCounter starts (version 19: 6593 + 2001 =
            ' 8594).
            Return GetStringField(pbPawBase, piNote, 2001)
        End Get
        Set(ByVal value As String)
            SetStringField(pbPawBase, piNote, value, 2001)
        End Set
    End Property

    'Field Accessors for piNote
    Private piNote As Short

    '----------------------------------------------------------------------
    'Property: StandardMessage
    '----------------------------------------------------------------------
    Public Property StandardMessage() As Boolean
        Get
            Return GetBooleanField(pbPawBase, piStandardMessage)
        End Get
        Set(ByVal value As Boolean)
            SetBooleanField(pbPawBase, piStandardMessage, value)
        End Set
    End Property

    'Field Accessors for piStandardMessage
    Private piStandardMessage As Short

    '----------------------------------------------------------------------
    'Property: Subject
    '----------------------------------------------------------------------
    Public Property Subject() As String
        Get
            ' 501 equals the gap from Subject to EmailTo in each layout, for example 590 − 89 in
            ' version 19.
            Return GetStringField(pbPawBase, piSubject, 501)
        End Get
        Set(ByVal value As String)
            SetStringField(pbPawBase, piSubject, value, 501)
        End Set
    End Property

    'Field Accessors for piSubject
    Private piSubject As Short

    '----------------------------------------------------------------------
    'Property: ToID
    '----------------------------------------------------------------------
    Public Property ToID() As String
        Get
            ' ToID runs from 25 up to TypeIndex at 46, which gives the 21 used here.
            Return GetStringField(pbPawBase, piToID, 21)
        End Get
        Set(ByVal value As String)
            SetStringField(pbPawBase, piToID, value, 21)
        End Set
    End Property

    'Field Accessors for piToID
    Private piToID As Short

    '----------------------------------------------------------------------
    'Property: TypeIndex
    '----------------------------------------------------------------------
    Public Property TypeIndex() As Short
        Get
            Return GetShortField(pbPawBase, piTypeIndex)
        End Get
        Set(ByVal value As Short)
            SetShortField(pbPawBase, piTypeIndex, value)
        End Set
    End Property

    'Field Accessors for piTypeIndex
    Private piTypeIndex As Short


    ''' <summary>
    ''' Codes below 1 return early. Codes above 24 fall through the Select to the final empty
    ''' string, so any Integer gets a result. Some codes share text; for example, 4 and 9 both give
    ''' "Entry Amount Exceeded".
    ''' </summary>
    Public ReadOnly Property TypeDescription(ByVal Index As Integer) As String
        Get
            If Index < 1 Then Return String.Empty

            Select Case Index
                Case 1 : Return "Budget Amount Exceeded"
                Case 2 : Return "Insufficient Entry to Draw On"
                Case 3 : Return "Budget Percentage Exceeded"
                Case 4 : Return "Entry Amount Exceeded"
                Case 5 : Return "Interest Rate Changed"
                Case 6 : Return "Bank Account Balance Warning"
                Case 7 : Return "Tax Due"
                Case 8 : Return "Rental Property Due"
                Case 9 : Return "Entry Amount Exceeded"
                Case 10 : Return "Interest Rate Changed"
                Case 11 : Return "Bank Account Balance Warning"
                Case 12 : Return "Credit Card"
                Case 13 : Return "Account Payable"
                Case 14 : Return "Account Receivable"
                Case 15 : Return "Amortization"
                Case 16 : Return "Consumer Loan"
                Case 17 : Return "Insufficient Entry to Draw On"
                Case 18 : Return "Budget Percentage Exceeded"
                Case 19 : Return "Update Entry for Current Value"
                Case 20 : Return "Manage Due Dates for Income Sources"
                Case 21 : Return "Manage Due Dates for Bills"
                Case 22 : Return "Keep Your House Purchases Within X% of Income"
                Case 23 : Return "I Am Going on Vacation"
                Case 24 : Return "Manage Due Dates for Investments"

            End Select
            Return String.Empty
        End Get
    End Property

#End Region

#Region "Version Data"
    ' Stores version data information for every field during startup.

    Protected Sub SetVersionData()
        ' These five offsets are the same in every layout, and every later field depends on the
        ' branch below. Offsets are byte positions in the record, and each gap matches the width
        ' its accessor uses, for example 2 bytes for the Short TypeIndex from 46 to 48.
        piIndex = 0
        piApplyTo = 2
        piFromID = 4
        piToID = 25
        piTypeIndex = 46

        ' Version 19 and up: Amount spans 20 bytes (66 to 86), so every field after it sits 8
        ' bytes later than in the version-14 branch.
        If pbVersion >= 19 Then
            piGUID = 48
            piCondition = 64
            piAmount = 66
            piEmail = 86
            piStandardMessage = 87
            piEmailNote = 88
            piSubject = 89
            piEmailTo = 590
            piEmailCC = 2591
            piEmailBCC = 4592
            piNote = 6593
            piLastUpdateCounter = 8594
            piBudgetGUID = 8598
        ElseIf pbVersion >= 14 Then
            piGUID = 48
            piCondition = 64
            piAmount = 66
            piEmail = 78
            piStandardMessage = 79
            piEmailNote = 80
            piSubject = 81
            piEmailTo = 582
            piEmailCC = 2583
            piEmailBCC = 4584
            piNote = 6585
            piLastUpdateCounter = 8586
            piBudgetGUID = 8590
        Else
            ' Below 14 there is no GUID slot, so Condition moves back to 48, directly after
            ' TypeIndex, and Amount follows at 50.
            piGUID = -1
            piCondition = 48
            piAmount = 50

            ' Version 13, including fractional values such as 13.5, gives Amount 12 bytes (50 to
            ' 62). Below 13 it gets 8 bytes (50 to 58), which moves every later field back by 4.
            If pbVersion >= 13 Then
                'Interim V13 Files
                piEmail = 62
                piStandardMessage = 63
                piEmailNote = 64
                piSubject = 65
                piEmailTo = 566
                piEmailCC = 2567
                piEmailBCC = 4568
                piNote = 6569
            Else
                piEmail = 58
                piStandardMessage = 59
                piEmailNote = 60
                piSubject = 61
                piEmailTo = 562
                piEmailCC = 2563
                piEmailBCC = 4564
                piNote = 6565
            End If
            ' Every version below 14 gets -1 for both fields instead of an offset.
            piLastUpdateCounter = -1
            piBudgetGUID = -1
        End If

    End Sub

#End Region

End Class
