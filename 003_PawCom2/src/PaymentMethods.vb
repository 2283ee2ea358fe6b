' Wraps one payment-method record of an open data file for COM callers, using the same
' file-number-plus-offset access as the other record classes. Initialize stores the file number,
' rejects negative numbers with False and then fixes the offsets. Record number, key, area and
' index are read-only here, while the description and the update counter can also be written.
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Security
Imports System

<ComClass(PaymentMethods.ClassId, PaymentMethods.InterfaceId, PaymentMethods.EventsId)> _
Public Class PaymentMethods

    Public Const ClassId As String = "4c01400c-792e-47c6-bb12-498e2ca82f17"
    Public Const InterfaceId As String = "09871dfe-50c7-4560-a088-587d20221ad3"
    Public Const EventsId As String = "0bd7dc53-8429-4aac-9d0e-95e9e0badda3"

    ' Default properties.
    Dim mbNumber As Short
    Dim mdFileDLLVersion As Double

    ' Offsets for properties.
    Private moRecno As Short
    Private moPayMethodKey As Short
    Private moAreaKey As Short
    Private moPayMethodIdx As Short
    Private moPayMethodDesc As Short
    Private moLastUpdateCounter As Short

    Public Function Initialize(ByVal pbNumber As Short) As Boolean

        mbNumber = pbNumber

        If (mbNumber < 0) Then
            Initialize = False
            Exit Function
        End If

        mdFileDLLVersion = gudtFiles(mbNumber).iSdftVersion

        ' Set the offsets according to the version
        SetOffsets()

        Initialize = True

    End Function

    Public Function ClearRecord() As Short
        ClearMyRecord(mbNumber)
        ClearRecord = 0
    End Function


    ' Properties.
    Public ReadOnly Property RecordNumber() As Int32
        Get
            RecordNumber = GetPointer(mbNumber, moRecno)
        End Get
    End Property
    Public ReadOnly Property PaymentMethodKey() As String
        Get
            ' The key is 16 bytes read as a GUID string, running from offset 4 up to the area key
            ' at 20.
            PaymentMethodKey = GetGuid(mbNumber, moPayMethodKey)
        End Get
    End Property
    Public ReadOnly Property AreaKey() As Int32
        Get
            AreaKey = GetPointer(mbNumber, moAreaKey)
        End Get
    End Property
    Public ReadOnly Property PaymentMethodIndex() As Int32
        Get
            PaymentMethodIndex = GetPointer(mbNumber, moPayMethodIdx)
        End Get
    End Property
    Public Property PaymentMethodDesc() As String
        Get
            ' The description is read and written as 21 bytes; changing one length without the
            ' other would misalign what is stored.
            PaymentMethodDesc = GetString(mbNumber, moPayMethodDesc, 21)
        End Get
        Set(ByVal Value As String)
            PutString(mbNumber, moPayMethodDesc, Value, 21)
        End Set
    End Property
    Public Property LastUpdateCounter() As Int32
        Get
            LastUpdateCounter = GetPointer(mbNumber, moLastUpdateCounter)
        End Get
        Set(ByVal Value As Int32)
            PutPointer(mbNumber, moLastUpdateCounter, Value)
        End Set
    End Property

    ''' <summary>
    ''' This layout does not vary with the file version. Offsets follow the field sizes: 4-byte
    ''' integers, a 16-byte key, and a 21-byte description that starts at 28 and ends at 49, where
    ''' the update counter begins.
    ''' </summary>
    Private Sub SetOffsets()
        moRecno = 0
        moPayMethodKey = 4
        moAreaKey = 20
        moPayMethodIdx = 24
        moPayMethodDesc = 28
        moLastUpdateCounter = 49
    End Sub
End Class
