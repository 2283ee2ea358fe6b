''' <summary>
''' Exposes one archived summary record to COM clients, holding an account GUID, an archived period,
''' two flags and six Double balances. Initialize stores the record number, reads its version from
''' pb and runs SetVersionData, which sets each property's byte offset. The properties then read and
''' write through the shared field helpers at those offsets, keeping no values themselves.
''' ClearRecord resets the record and writes zero into all six balances.
''' </summary>
<Global.Microsoft.VisualBasic.ComClass("fc3910f0-e2c6-4fd6-aa38-f8f5bfbebb3d", "60da2628-608b-472c-8c39-15c30667141e", "446cde67-5417-4e15-972d-568365e02205")> _
Public Class ArchivedChartSummary

    ''' <summary>
    ''' These repeat the ComClass attribute arguments that COM registration uses for the class,
    ''' interface and event interface, so both places must change together.
    ''' </summary>
    Public Const ClassId As String = "fc3910f0-e2c6-4fd6-aa38-f8f5bfbebb3d"
    Public Const InterfaceId As String = "60da2628-608b-472c-8c39-15c30667141e"
    Public Const EventsId As String = "446cde67-5417-4e15-972d-568365e02205"

#Region "Constructor"

    ''' <summary>
    ''' COM creation needs this public parameterless constructor. Offsets stay 0 until Initialize
    ''' runs.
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

        ' Stored before the check, so a negative number is kept but SetVersionData is skipped and
        ' every offset stays 0.
        pbPawBase = pbNumber
        If pbPawBase < 0 Then Return False
        ' A Double version such as 18.5 is below 19, so it selects the narrower layout.
        pbVersion = pb(pbPawBase).Version

        ' Must follow the version read, because the layout branch depends on pbVersion.
        SetVersionData()

        Return True
    End Function

    ''' <summary>
    ''' Clears the data in the PawBase and initializes the default values.
    ''' </summary>
    ''' <returns>Always returns 0</returns>
    Public Function ClearRecord() As Short
        ' ClearData covers the whole record. The six balances are then written as explicit zeros
        ' at the offsets of the current layout.
        ClearData(pbPawBase)

        ' Setup Default Constant Values
        SetDoubleField(pbPawBase, piBalanceCr, 0)
        SetDoubleField(pbPawBase, piBalanceDr, 0)
        SetDoubleField(pbPawBase, piBalanceNet, 0)
        SetDoubleField(pbPawBase, piPurgedBalanceCr, 0)
        SetDoubleField(pbPawBase, piPurgedBalanceDr, 0)
        SetDoubleField(pbPawBase, piPurgedBalanceNet, 0)


        Return 0
    End Function

#End Region

#Region "Class Constants and Variables"

    'The "pb" Number which is tied to us.
    Private pbPawBase As Short
    ''' <summary>
    ''' Version captured in Initialize; SetVersionData chooses between two layouts from it.
    ''' </summary>
    Private pbVersion As Double

#End Region

#Region "Interface Properties"

    '----------------------------------------------------------------------
    'Property: AccountGUID
    '----------------------------------------------------------------------
    Public Property AccountGUID() As String
        Get
            Return GetGuidField(pbPawBase, piAccountGUID)
        End Get
        Set(ByVal value As String)
            SetGuidField(pbPawBase, piAccountGUID, value)
        End Set
    End Property

    'Field Accessors for piAccountGUID
    Private piAccountGUID As Short

    '----------------------------------------------------------------------
    'Property: ArchivedPeriod
    '----------------------------------------------------------------------
    Public Property ArchivedPeriod() As Integer
        Get
            ' Four-byte slot from 16 to 20 in both layouts.
            Return GetIntegerField(pbPawBase, piArchivedPeriod)
        End Get
        Set(ByVal value As Integer)
            SetIntegerField(pbPawBase, piArchivedPeriod, value)
        End Set
    End Property

    'Field Accessors for piArchivedPeriod
    Private piArchivedPeriod As Short

    '----------------------------------------------------------------------
    'Property: BalanceCr
    '----------------------------------------------------------------------
    Public Property BalanceCr() As Double
        Get
            Return GetDoubleField(pbPawBase, piBalanceCr)
        End Get
        Set(ByVal value As Double)
            SetDoubleField(pbPawBase, piBalanceCr, value)
        End Set
    End Property

    'Field Accessors for piBalanceCr
    Private piBalanceCr As Short

    '----------------------------------------------------------------------
    'Property: BalanceDr
    '----------------------------------------------------------------------
    Public Property BalanceDr() As Double
        Get
            ' BalanceDr starts at 21 in both layouts but spans 20 bytes from version 19 on (21 to
            ' 41) and 12 bytes before that (21 to 33).
            Return GetDoubleField(pbPawBase, piBalanceDr)
        End Get
        Set(ByVal value As Double)
            SetDoubleField(pbPawBase, piBalanceDr, value)
        End Set
    End Property

    'Field Accessors for piBalanceDr
    Private piBalanceDr As Short

    '----------------------------------------------------------------------
    'Property: BalanceNet
    '----------------------------------------------------------------------
    Public Property BalanceNet() As Double
        Get
            Return GetDoubleField(pbPawBase, piBalanceNet)
        End Get
        Set(ByVal value As Double)
            SetDoubleField(pbPawBase, piBalanceNet, value)
        End Set
    End Property

    'Field Accessors for piBalanceNet
    Private piBalanceNet As Short

    '----------------------------------------------------------------------
    'Property: HasPurgedTrx
    '----------------------------------------------------------------------
    Public Property HasPurgedTrx() As Boolean
        Get
            ' One byte sitting between the normal and purged balance groups, at 81 or 57 depending
            ' on layout.
            Return GetBooleanField(pbPawBase, piHasPurgedTrx)
        End Get
        Set(ByVal value As Boolean)
            SetBooleanField(pbPawBase, piHasPurgedTrx, value)
        End Set
    End Property

    'Field Accessors for piHasPurgedTrx
    Private piHasPurgedTrx As Short

    '----------------------------------------------------------------------
    'Property: IsBegBal
    '----------------------------------------------------------------------
    Public Property IsBegBal() As Boolean
        Get
            ' One byte at offset 20, between ArchivedPeriod and BalanceDr, in both layouts.
            Return GetBooleanField(pbPawBase, piIsBegBal)
        End Get
        Set(ByVal value As Boolean)
            SetBooleanField(pbPawBase, piIsBegBal, value)
        End Set
    End Property

    'Field Accessors for piIsBegBal
    Private piIsBegBal As Short

    '----------------------------------------------------------------------
    'Property: PurgedBalanceCr
    '----------------------------------------------------------------------
    Public Property PurgedBalanceCr() As Double
        Get
            Return GetDoubleField(pbPawBase, piPurgedBalanceCr)
        End Get
        Set(ByVal value As Double)
            SetDoubleField(pbPawBase, piPurgedBalanceCr, value)
        End Set
    End Property

    'Field Accessors for piPurgedBalanceCr
    Private piPurgedBalanceCr As Short

    '----------------------------------------------------------------------
    'Property: PurgedBalanceDr
    '----------------------------------------------------------------------
    Public Property PurgedBalanceDr() As Double
        Get
            ' PurgedBalanceDr always follows the HasPurgedTrx byte directly, at 82 or 58.
            Return GetDoubleField(pbPawBase, piPurgedBalanceDr)
        End Get
        Set(ByVal value As Double)
            SetDoubleField(pbPawBase, piPurgedBalanceDr, value)
        End Set
    End Property

    'Field Accessors for piPurgedBalanceDr
    Private piPurgedBalanceDr As Short

    '----------------------------------------------------------------------
    'Property: PurgedBalanceNet
    '----------------------------------------------------------------------
    Public Property PurgedBalanceNet() As Double
        Get
            Return GetDoubleField(pbPawBase, piPurgedBalanceNet)
        End Get
        Set(ByVal value As Double)
            SetDoubleField(pbPawBase, piPurgedBalanceNet, value)
        End Set
    End Property

    'Field Accessors for piPurgedBalanceNet
    Private piPurgedBalanceNet As Short

#End Region

#Region "Version Data"
    ' Stores version data information for every field during startup.

    Protected Sub SetVersionData()
        ' These four offsets do not depend on the version; only the fields after BalanceDr move.
        piAccountGUID = 0
        piArchivedPeriod = 16
        piIsBegBal = 20
        piBalanceDr = 21

        ' In version 19 and up, each balance takes 20 bytes. For example, BalanceNet is at 21 + 2
        ' × 20 = 61, and PurgedBalanceNet at 82 + 2 × 20 = 122.
        If pbVersion >= 19 Then
            piBalanceCr = 41
            piBalanceNet = 61
            piHasPurgedTrx = 81
            piPurgedBalanceDr = 82
            piPurgedBalanceCr = 102
            piPurgedBalanceNet = 122
        Else
            ' Below 19, each balance takes 12 bytes. For example, version 18 gives BalanceNet at
            ' 21 + 2 × 12 = 45 and PurgedBalanceNet at 58 + 2 × 12 = 82.
            piBalanceCr = 33
            piBalanceNet = 45
            piHasPurgedTrx = 57
            piPurgedBalanceDr = 58
            piPurgedBalanceCr = 70
            piPurgedBalanceNet = 82
        End If

    End Sub

#End Region

End Class
