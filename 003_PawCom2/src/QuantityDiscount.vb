' Exposes one quantity-discount record as typed COM properties; the record sits in a buffer that
' Globals owns and that is picked by a handle. Initialize must run first: it stores the handle,
' reads that buffer's version number and picks a byte offset for each field from one of three
' layouts. Each property then passes the handle and an offset to a Globals accessor, so this
' object keeps no field values of its own. The indexed properties find their offset as a block
' start plus a per-entry stride.
Imports System.Runtime.InteropServices

<ComClass(QuantityDiscount.ClassId, QuantityDiscount.InterfaceId, QuantityDiscount.EventsId)> _
Public Class QuantityDiscount

#Region "COM GUIDs"
    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.

    Public Const ClassId As String = "0f2e5e60-7cd0-4900-b270-5069c0ed7dfd"
    Public Const InterfaceId As String = "0236c38d-244f-48b5-aa64-e551d73e7067"
    Public Const EventsId As String = "dc29e7b1-43fa-4765-a390-7ddd794de219"
#End Region

    ' A creatable COM class must have a Public Sub New() 
    ' with no parameters, otherwise, the class will not be 
    ' registered in the COM registry and cannot be created 
    ' via CreateObject. 
    Private pbNumber As Short

    ''' <summary>
    ''' Record format version read from Globals.pbArray for this handle; subLoadFieldNumbers uses
    ''' only this value to choose the layout.
    ''' </summary>
    Private dVersionNumber As Double

    ''' <summary>
    ''' Byte offsets of single fields within the record. They stay 0 until Initialize succeeds, so
    ''' any property used before then addresses the start of the record.
    ''' </summary>
    Private vpFR_CalcMethod As Short
    Private vpFR_Description As Short
    Private vpFR_GUID As Short
    Private vpFR_Inactive As Short
    Private vpFR_LastUpdateCounter As Short
    Private vpFR_MinQuantity As Short
    Private vpFR_QuantitySpecified As Short
    Private vpFR_RecordNumber As Short
    Private vpFR_RoundingCents As Short
    Private vpFR_RoundingMethod As Short

    ''' <summary>
    ''' hTotalSize is where the five Discount entries start, hMainDimension is where the ten
    ''' PriceLevelSelected flags start, and hSubDimension is the byte stride between consecutive
    ''' double entries.
    ''' </summary>
    Private hMainDimension As Short
    Private hSubDimension As Short
    Private hTotalSize As Short

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' A negative handle returns False before pbArray is read or any offset is loaded.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean
        Me.pbNumber = pbNumber

        If Me.pbNumber < 0 Then Return False

        dVersionNumber = Globals.pbArray(Me.pbNumber).dVersionNumber

        subLoadFieldNumbers()
        Return True
    End Function

    Public Function ClearRecord() As Short
        Dim i As Short
        ' After the record-wide clear, the loop writes zero to all five Discount and MinQuantity
        ' slots and then to RoundingCents. Loop slot i matches property index i + 1. The function
        ' has no Return, so it yields 0.
        Globals.pbClearRecord(Me.pbNumber)

        For i = 0 To 4
            Call Globals.pbPutDouble(pbNumber, hTotalSize + i * hSubDimension, 0)
            Call Globals.pbPutDouble(pbNumber, vpFR_MinQuantity + i * hSubDimension, 0)
        Next

        Call Globals.pbPutDouble(pbNumber, vpFR_RoundingCents, 0)

    End Function

    Property CalcMethod() As Short
        Get
            Return Globals.pbGetShort(Me.pbNumber, vpFR_CalcMethod)

        End Get
        Set(ByVal CalcMethod As Short)
            Call Globals.pbPutShort(Me.pbNumber, vpFR_CalcMethod, CalcMethod)

        End Set
    End Property


    Property Description() As String

        Get
            ' Description is 31 bytes, exactly the gap from offset 37 to LastUpdateCounter at 68.
            Return Globals.pbGetString(Me.pbNumber, vpFR_Description, 31)

        End Get
        Set(ByVal Description As String)
            Call Globals.pbPutString(Me.pbNumber, vpFR_Description, Description, 31)

        End Set
    End Property

    Property Discount(ByVal Index As Short) As Double

        Get
            Dim intMyIndex As Short
            ' GetIndex is given the range 1 to 5, and its result is used as a 1-based index. In a
            ' version 19 record, Discount(3) is at 202 + 2 * 20 = 242.
            intMyIndex = Globals.GetIndex(1, 5, Index)

            Return Globals.pbGetDouble(Me.pbNumber, hTotalSize + ((intMyIndex - 1) * hSubDimension))

        End Get
        Set(ByVal Discount As Double)
            Dim intMyIndex As Short
            intMyIndex = Globals.GetIndex(1, 5, Index)

            Call Globals.pbPutDouble(Me.pbNumber, hTotalSize + ((intMyIndex - 1) * hSubDimension), Discount)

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

    Property Inactive() As Boolean

        Get
            Return Globals.pbGetBoolean(Me.pbNumber, vpFR_Inactive)

        End Get
        Set(ByVal Inactive As Boolean)
            Call Globals.pbPutBoolean(Me.pbNumber, vpFR_Inactive, Inactive)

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

    Property MinQuantity(ByVal Index As Short) As Double

        Get
            Dim intMyIndex As Short
            intMyIndex = Globals.GetIndex(1, 5, Index)

            ' MinQuantity uses the Discount stride from its own start, and its five entries end
            ' exactly where Discount begins: 102 + 5 * 20 = 202 in version 19.
            Return Globals.pbGetDouble(Me.pbNumber, vpFR_MinQuantity + ((intMyIndex - 1) * hSubDimension))

        End Get
        Set(ByVal MinQuantity As Double)
            Dim intMyIndex As Short
            intMyIndex = Globals.GetIndex(1, 5, Index)

            Call Globals.pbPutDouble(Me.pbNumber, vpFR_MinQuantity + ((intMyIndex - 1) * hSubDimension), MinQuantity)

        End Set
    End Property

    Property QuantitySpecified(ByVal Index As Short) As Boolean

        Get
            Dim intMyIndex As Short
            intMyIndex = Globals.GetIndex(1, 5, Index)

            ' These flags are one byte apart, not hSubDimension apart, so the five of them sit
            ' just before MinQuantity: offsets 97 to 101 in version 19.
            Return Globals.pbGetBoolean(Me.pbNumber, vpFR_QuantitySpecified + (intMyIndex - 1))

        End Get
        Set(ByVal QuantitySpecified As Boolean)
            Dim intMyIndex As Short
            intMyIndex = Globals.GetIndex(1, 5, Index)

            Call Globals.pbPutBoolean(Me.pbNumber, vpFR_QuantitySpecified + (intMyIndex - 1), QuantitySpecified)

        End Set
    End Property

    Property PriceLevelSelected(ByVal Index As Short) As Boolean

        Get
            Dim intMyIndex As Short
            ' PriceLevelSelected takes ten one-byte flags; index 10 in version 19 is at 302 + 9 =
            ' 311.
            intMyIndex = Globals.GetIndex(1, 10, Index)

            Return Globals.pbGetBoolean(Me.pbNumber, hMainDimension + (intMyIndex - 1))

        End Get
        Set(ByVal PriceLevelSelected As Boolean)
            Dim intMyIndex As Short
            intMyIndex = Globals.GetIndex(1, 10, Index)

            Call Globals.pbPutBoolean(Me.pbNumber, hMainDimension + (intMyIndex - 1), PriceLevelSelected)

        End Set
    End Property

    Property RecordNumber() As String

        Get
            ' RecordNumber is 21 bytes, from 16 up to Description at 37, just after the 16-byte
            ' GUID at 0.
            Return Globals.pbGetString(Me.pbNumber, vpFR_RecordNumber, 21)

        End Get
        Set(ByVal RecordNumber As String)
            Call Globals.pbPutString(Me.pbNumber, vpFR_RecordNumber, RecordNumber, 21)

        End Set
    End Property

    Property RoundingCents() As Double

        Get
            Return Globals.pbGetDouble(Me.pbNumber, vpFR_RoundingCents)

        End Get
        Set(ByVal RoundingCents As Double)
            Call Globals.pbPutDouble(Me.pbNumber, vpFR_RoundingCents, RoundingCents)

        End Set
    End Property

    Property RoundingMethod() As Short

        Get
            Return Globals.pbGetShort(Me.pbNumber, vpFR_RoundingMethod)

        End Get
        Set(ByVal RoundingMethod As Short)
            Call Globals.pbPutShort(Me.pbNumber, vpFR_RoundingMethod, RoundingMethod)

        End Set
    End Property

    Private Sub subLoadFieldNumbers()

        ' Fields through RoundingCents are the same in every layout; only the block after them
        ' moves. QuantitySpecified starts one stride past RoundingCents: 77 + 20 = 97, 77 + 12 =
        ' 89, 77 + 8 = 85. A fractional version such as 18.5 takes the version 13 branch.
        If (dVersionNumber >= 19) Then
            vpFR_GUID = 0
            vpFR_RecordNumber = 16
            vpFR_Description = 37
            vpFR_LastUpdateCounter = 68
            vpFR_Inactive = 72
            vpFR_CalcMethod = 73
            vpFR_RoundingMethod = 75
            vpFR_RoundingCents = 77
            vpFR_QuantitySpecified = 97
            vpFR_MinQuantity = 102
            hTotalSize = 202
            hMainDimension = 302
            hSubDimension = 20
        Else
            vpFR_GUID = 0
            vpFR_RecordNumber = 16
            vpFR_Description = 37
            vpFR_LastUpdateCounter = 68
            vpFR_Inactive = 72
            vpFR_CalcMethod = 73
            vpFR_RoundingMethod = 75
            vpFR_RoundingCents = 77

            If (dVersionNumber >= 13) Then
                vpFR_QuantitySpecified = 89
                vpFR_MinQuantity = 94
                hTotalSize = 154
                hMainDimension = 214
                hSubDimension = 12

            Else ' version 12 and below
                vpFR_QuantitySpecified = 85
                vpFR_MinQuantity = 90
                hTotalSize = 130
                hMainDimension = 170
                hSubDimension = 8

            End If
        End If

    End Sub

End Class
