''' <summary>
''' These GUIDs must match the constants below and stay fixed, since COM clients bind by them.
''' </summary>
<Global.Microsoft.VisualBasic.ComClass("92555a1c-222b-457b-bb9f-5684cfd26143", "1895ddba-eb89-4d31-94f7-93442b7488a9", "eab13324-c004-4504-af84-464b85a2d77a")> _
Public Class ArchivedPeriodData

    Public Const ClassId As String = "92555a1c-222b-457b-bb9f-5684cfd26143"
    Public Const InterfaceId As String = "1895ddba-eb89-4d31-94f7-93442b7488a9"
    Public Const EventsId As String = "eab13324-c004-4504-af84-464b85a2d77a"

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
        ' No defaults are written after the clear, so every field keeps whatever ClearData leaves.
        ClearData(pbPawBase)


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
    'Property: EndDate
    '----------------------------------------------------------------------
    Public Property EndDate() As Date
        Get
            Return GetDateField(pbPawBase, piEndDate)
        End Get
        Set(ByVal value As Date)
            SetDateField(pbPawBase, piEndDate, value)
        End Set
    End Property

    'Field Accessors for piEndDate
    Private piEndDate As Short

    '----------------------------------------------------------------------
    'Property: HasPurgedTrx
    '----------------------------------------------------------------------
    Public Property HasPurgedTrx() As Boolean
        Get
            Return GetBooleanField(pbPawBase, piHasPurgedTrx)
        End Get
        Set(ByVal value As Boolean)
            SetBooleanField(pbPawBase, piHasPurgedTrx, value)
        End Set
    End Property

    'Field Accessors for piHasPurgedTrx
    Private piHasPurgedTrx As Short

    '----------------------------------------------------------------------
    'Property: StartDate
    '----------------------------------------------------------------------
    Public Property StartDate() As Date
        Get
            Return GetDateField(pbPawBase, piStartDate)
        End Get
        Set(ByVal value As Date)
            SetDateField(pbPawBase, piStartDate, value)
        End Set
    End Property

    'Field Accessors for piStartDate
    Private piStartDate As Short

#End Region

#Region "Version Data"
    ' Stores version data information for every field during startup.

    Protected Sub SetVersionData()
        ' One layout serves every version. ArchivedPeriod and each date take 4 bytes (0, 4, 8),
        ' and HasPurgedTrx takes 1 byte at 12, for 13 bytes in all.
        piArchivedPeriod = 0
        piStartDate = 4
        piEndDate = 8
        piHasPurgedTrx = 12

    End Sub

#End Region

End Class
