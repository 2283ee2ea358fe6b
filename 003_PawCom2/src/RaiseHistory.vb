' Exposes one pay-raise history record as typed COM properties; the record sits in a Globals
' buffer picked by a handle. Initialize stores the handle, reads the buffer's version number and
' chooses field offsets from four layouts. Every property then passes the handle and its offset to
' a Globals accessor, so nothing is cached here. ClearRecord resets the whole record and then
' writes zero to its four double fields.
Imports System.Runtime.InteropServices

<ComClass(RaiseHistory.ClassId, RaiseHistory.InterfaceId, RaiseHistory.EventsId)> _
Public Class RaiseHistory

#Region "COM GUIDs"
    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.

    Public Const ClassId As String = "7bc1f409-dbc6-48aa-b72e-5ce77e4f9169"
    Public Const InterfaceId As String = "e6ddc8d4-615f-41e9-998b-839d009846b4"
    Public Const EventsId As String = "4bc095ef-5ad8-4e17-9f18-5b7d4f29f7f8"
#End Region

    ' A creatable COM class must have a Public Sub New() 
    ' with no parameters, otherwise, the class will not be 
    ' registered in the COM registry and cannot be created 
    ' via CreateObject. 
    Private pbNumber As Short

    ''' <summary>
    ''' Record format version for this handle; it is the only input subLoadFieldNumbers uses to pick
    ''' a layout.
    ''' </summary>
    Private dVersionNumber As Double

    Private vpFR_BaseAmount As Short
    Private vpFR_DateLastRaise As Short
    Private vpFR_EmployeeIndex As Short
    Private vpFR_GUID As Short
    Private vpFR_LastUpdateCounter As Short
    Private vpFR_NewAmount As Short
    Private vpFR_RaiseAmount As Short
    Private vpFR_RaiseNote As Short
    Private vpFR_RaisePercent As Short
    Private vpFR_Rate As Short

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' A negative handle returns False and leaves every offset at 0, so property calls made
    ''' afterwards address the start of the record.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean
        Me.pbNumber = pbNumber

        If Me.pbNumber < 0 Then Return False

        dVersionNumber = Globals.pbArray(Me.pbNumber).dVersionNumber

        subLoadFieldNumbers()
        Return True
    End Function

    Public Function ClearRecord() As Short
        ' The four doubles are zeroed through pbPutDouble after the record-wide clear. No Return
        ' is reached, so the function yields 0.
        Globals.pbClearRecord(Me.pbNumber)

        Call Globals.pbPutDouble(pbNumber, vpFR_BaseAmount, 0)
        Call Globals.pbPutDouble(pbNumber, vpFR_NewAmount, 0)
        Call Globals.pbPutDouble(pbNumber, vpFR_RaiseAmount, 0)
        Call Globals.pbPutDouble(pbNumber, vpFR_RaisePercent, 0)

    End Function

    Property BaseAmount() As Double

        Get
            Return Globals.pbGetDouble(Me.pbNumber, vpFR_BaseAmount)

        End Get
        Set(ByVal BaseAmount As Double)
            Call Globals.pbPutDouble(Me.pbNumber, vpFR_BaseAmount, BaseAmount)

        End Set
    End Property


    Property DateLastRaise() As Date

        Get
            Return Globals.pbGetDate(Me.pbNumber, vpFR_DateLastRaise)

        End Get
        Set(ByVal DateLastRaise As Date)
            Call Globals.pbPutDate(Me.pbNumber, vpFR_DateLastRaise, DateLastRaise)

        End Set
    End Property

    Property EmployeeIndex() As Integer

        Get
            Return Globals.pbGetInteger(Me.pbNumber, vpFR_EmployeeIndex)

        End Get
        Set(ByVal EmployeeIndex As Integer)
            Call Globals.pbPutInteger(Me.pbNumber, vpFR_EmployeeIndex, EmployeeIndex)

        End Set
    End Property

    Property GUID() As String

        Get
            Return Globals.pbGetGUID(Me.pbNumber, vpFR_GUID)

        End Get
        Set(ByVal GUID As String)
            Call Globals.pbPutGUID(Me.pbNumber, vpFR_GUID, GUID)

        End Set
    End Property

    Property LastUpdateCounter() As Integer

        Get
            Return Globals.pbGetInteger(Me.pbNumber, vpFR_LastUpdateCounter)

        End Get
        Set(ByVal LastUpdateCounter As Integer)
            Call Globals.pbPutInteger(Me.pbNumber, vpFR_LastUpdateCounter, LastUpdateCounter)

        End Set
    End Property

    Property NewAmount() As Double

        Get
            Return Globals.pbGetDouble(Me.pbNumber, vpFR_NewAmount)

        End Get
        Set(ByVal NewAmount As Double)
            Call Globals.pbPutDouble(Me.pbNumber, vpFR_NewAmount, NewAmount)

        End Set
    End Property

    Property RaiseAmount() As Double

        Get
            Return Globals.pbGetDouble(Me.pbNumber, vpFR_RaiseAmount)

        End Get
        Set(ByVal RaiseAmount As Double)
            Call Globals.pbPutDouble(Me.pbNumber, vpFR_RaiseAmount, RaiseAmount)

        End Set
    End Property

    Property RaiseNote() As String

        Get
            ' RaiseNote is passed a width of 256 bytes in both directions.
            Return Globals.pbGetString(Me.pbNumber, vpFR_RaiseNote, 256)

        End Get
        Set(ByVal RaiseNote As String)
            Call Globals.pbPutString(Me.pbNumber, vpFR_RaiseNote, RaiseNote, 256)

        End Set
    End Property

    Property RaisePercent() As Double

        Get
            Return Globals.pbGetDouble(Me.pbNumber, vpFR_RaisePercent)

        End Get
        Set(ByVal RaisePercent As Double)
            Call Globals.pbPutDouble(Me.pbNumber, vpFR_RaisePercent, RaisePercent)

        End Set
    End Property

    Property Rate() As Short

        Get
            Return Globals.pbGetShort(Me.pbNumber, vpFR_Rate)

        End Get
        Set(ByVal Rate As Short)
            Call Globals.pbPutShort(Me.pbNumber, vpFR_Rate, Rate)

        End Set
    End Property

    Private Sub subLoadFieldNumbers()


        ' These three offsets hold in every layout: a 4-byte index at 0, a 4-byte date at 4 and a
        ' 2-byte rate at 8. This is why the next field starts at 10.
        vpFR_EmployeeIndex = 0
        vpFR_DateLastRaise = 4
        vpFR_Rate = 8
        ' In layouts that have a GUID, it takes 16 bytes from 10 and pushes BaseAmount to 26. The
        ' four doubles are 20 bytes apart from version 19 on, 12 apart from 13 up to 19, and 8
        ' apart below 13. RaiseNote therefore starts four strides past BaseAmount; for example, 26
        ' + 4 * 20 = 106.
        If (dVersionNumber >= 19) Then
            vpFR_GUID = 10
            vpFR_BaseAmount = 26
            vpFR_RaiseAmount = 46
            vpFR_RaisePercent = 66
            vpFR_NewAmount = 86
            vpFR_RaiseNote = 106
            vpFR_LastUpdateCounter = 362
        ElseIf (dVersionNumber >= 14) Then
            vpFR_GUID = 10
            vpFR_BaseAmount = 26
            vpFR_RaiseAmount = 38
            vpFR_RaisePercent = 50
            vpFR_NewAmount = 62
            vpFR_RaiseNote = 74
            vpFR_LastUpdateCounter = 334
        ElseIf (dVersionNumber >= 13) Then
            ' Below version 14, GUID and LastUpdateCounter get -1 to mark them as absent. The
            ' properties pass -1 to the Globals accessors unchanged, so what that does is up to
            ' those accessors.
            vpFR_GUID = -1
            vpFR_BaseAmount = 10
            vpFR_RaiseAmount = 22
            vpFR_RaisePercent = 34
            vpFR_NewAmount = 46
            vpFR_RaiseNote = 58
            vpFR_LastUpdateCounter = -1
        Else
            vpFR_GUID = -1
            vpFR_BaseAmount = 10
            vpFR_RaiseAmount = 18
            vpFR_RaisePercent = 26
            vpFR_NewAmount = 34
            vpFR_RaiseNote = 42
            vpFR_LastUpdateCounter = -1
        End If

    End Sub

End Class
