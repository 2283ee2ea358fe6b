''' <summary>
''' These GUIDs must match the constants below and stay fixed, since COM clients bind by them.
''' </summary>
<Global.Microsoft.VisualBasic.ComClass("54bb2181-85f4-4d6d-94e0-02c2897d77e5", "617f8260-9c03-4de4-a858-064302c74f1f", "dbbb8532-e121-418e-aa53-9f3248d18a0a")> _
Public Class ArchivedBudgetSummary

    Public Const ClassId As String = "54bb2181-85f4-4d6d-94e0-02c2897d77e5"
    Public Const InterfaceId As String = "617f8260-9c03-4de4-a858-064302c74f1f"
    Public Const EventsId As String = "dbbb8532-e121-418e-aa53-9f3248d18a0a"

#Region "Constructor"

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

        ' The number is kept even when it is negative and False is returned.
        pbPawBase = pbNumber
        If pbPawBase < 0 Then Return False
        pbVersion = pb(pbPawBase).Version

        SetVersionData()

        Return True
    End Function

    ''' <summary>
    ''' Clears the data in the PawBase and initializes the default values.
    ''' </summary>
    ''' <returns>Always returns 0</returns>
    Public Function ClearRecord() As Short
        ' The Amount default is written after ClearData so the clear does not overwrite it.
        ClearData(pbPawBase)

        ' Setup Default Constant Values
        SetDoubleField(pbPawBase, piAmount, 0)


        Return 0
    End Function

#End Region

#Region "Class Constants and Variables"

    'The "pb" Number which is tied to us.
    Private pbPawBase As Short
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
    'Property: Amount
    '----------------------------------------------------------------------
    Public Property Amount() As Double
        Get
            Return GetDoubleField(pbPawBase, piAmount)
        End Get
        Set(ByVal value As Double)
            SetDoubleField(pbPawBase, piAmount, value)
        End Set
    End Property

    'Field Accessors for piAmount
    Private piAmount As Short

    '----------------------------------------------------------------------
    'Property: ArchivedPeriod
    '----------------------------------------------------------------------
    Public Property ArchivedPeriod() As Integer
        Get
            Return GetIntegerField(pbPawBase, piArchivedPeriod)
        End Get
        Set(ByVal value As Integer)
            SetIntegerField(pbPawBase, piArchivedPeriod, value)
        End Set
    End Property

    'Field Accessors for piArchivedPeriod
    Private piArchivedPeriod As Short

    '----------------------------------------------------------------------
    'Property: BudgetGUID
    '----------------------------------------------------------------------
    Public Property BudgetGUID() As String
        Get
            Return GetGuidField(pbPawBase, piBudgetGUID)
        End Get
        Set(ByVal value As String)
            SetGuidField(pbPawBase, piBudgetGUID, value)
        End Set
    End Property

    'Field Accessors for piBudgetGUID
    Private piBudgetGUID As Short

#End Region

#Region "Version Data"
    ' Stores version data information for every field during startup.

    Protected Sub SetVersionData()
        ' One layout serves every version. The two GUIDs take 16 bytes each (0 to 31),
        ' ArchivedPeriod takes 4 (32 to 35), and Amount starts at 36.
        piBudgetGUID = 0
        piAccountGUID = 16
        piArchivedPeriod = 32
        piAmount = 36

    End Sub

#End Region

End Class
