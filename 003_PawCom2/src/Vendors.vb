Option Strict On
Option Explicit On
Option Infer Off

''' <summary>
''' One vendor record of the vendor file.
''' </summary>
<ComClass(Vendors.ClassId, Vendors.InterfaceId, Vendors.EventsId)> _
Public Class Vendors

    Public Const ClassId As String = "ee234669-5960-4768-bd7c-d6f39ffc5bf0"
    Public Const InterfaceId As String = "d75353b6-cda3-4469-baa7-f40a02fb1d32"
    Public Const EventsId As String = "e68ce765-2eff-4cbe-9c17-f330901787d0"

    Private mlDBNumber As Short
    Private mdVersion As Double

    Private blVendorIDOffset As Short
    Private blVendorIndexOffset As Short
    Private blVendorNameOffset As Short
    Private blInactiveOffset As Short

    ''' <summary>
    ''' Call this before using any property. A negative database number returns False and leaves
    ''' the version and offsets unset.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean

        mlDBNumber = pbNumber
        If mlDBNumber < 0 Then
            Return False
        End If

        mdVersion = FileStates(mlDBNumber).PeachtreeVersion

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

    Public Property VendorID() As String
        Get
            Return GetRecordString(mlDBNumber, blVendorIDOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blVendorIDOffset, Value, 21)
        End Set
    End Property

    Public Property VendorIndex() As Integer
        Get
            Return GetRecordInt32(mlDBNumber, blVendorIndexOffset)
        End Get
        Set(ByVal Value As Integer)
            Call SetRecordInt32(mlDBNumber, blVendorIndexOffset, Value)
        End Set
    End Property

    Public Property VendorName() As String
        Get
            Return GetRecordString(mlDBNumber, blVendorNameOffset, 40)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blVendorNameOffset, Value, 40)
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

    ''' <summary>
    ''' The ID (21 bytes) at 0, the index at 21, the name (40) at 25 and the flag at 65: 66 bytes.
    ''' </summary>
    Private Sub SetVersionData()

        blVendorIDOffset = 0
        blVendorIndexOffset = 21
        blVendorNameOffset = 25
        blInactiveOffset = 65

    End Sub

End Class
