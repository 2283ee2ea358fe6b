' Wraps one pay-type record of an open data file for COM callers, reading and writing its fields
' at byte offsets within the record of the file identified by mbNumber. Initialize must run first:
' it stores the file number, reads the file's format version from gudtFiles and lets SetOffsets
' choose the field layout. Each property then passes mbNumber and its own offset to the shared
' GetPointer, GetString, PutPointer and PutString helpers.
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Security
Imports System


<ComClass(PayTypes.ClassId, PayTypes.InterfaceId, PayTypes.EventsId)> _
 Public Class PayTypes

    Public Const ClassId As String = "9c991c70-4170-45ff-accb-be0b6cacaf2b"
    Public Const InterfaceId As String = "32fed4fd-fabe-481c-a5f8-35a66b7776b2"
    Public Const EventsId As String = "ad901c0a-7a19-4273-997d-667bf7d28a32"

    ' Default properties.
    Private mbNumber As Short
    ''' <summary>
    ''' Format version of the opened file; SetOffsets uses it to decide whether the fields have
    ''' known positions.
    ''' </summary>
    Private mdFileDLLVersion As Double

    ' Offsets for properties.
    Private moRecno As Short
    Private moPayType As Short
    Private moPayTypeAcctRecno As Short
    Private moPayTypeWageType As Short
    Private moPayTypeRateNumber As Short
    Private moPayTypeRateOrderNumber As Short

    ''' <summary>
    ''' A negative file number makes this return False before the version is read and before
    ''' SetOffsets runs, so every offset stays at its default of zero.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean

        mbNumber = pbNumber

        If (mbNumber < 0) Then
            Initialize = False
            Exit Function
        End If

        mdFileDLLVersion = gudtFiles(mbNumber).iSdftVersion

        SetOffsets()

        Initialize = True

    End Function

    Public Function ClearRecord() As Short
        ClearMyRecord(mbNumber)
        ClearRecord = 0
    End Function

    ''' <summary>
    ''' From version 27.1 on, the record is a run of 4-byte integers plus one 16-byte name. Name
    ''' starts at 4 and ends at 20, where the account record number begins. Any older version, for
    ''' example 27.0, gets -1 for every offset.
    ''' </summary>
    Private Sub SetOffsets()

        ' Set the offsets according to the version
        If (mdFileDLLVersion >= 27.1) Then
            moRecno = 0
            moPayType = 4
            moPayTypeAcctRecno = 20
            moPayTypeWageType = 24
            moPayTypeRateNumber = 28
            moPayTypeRateOrderNumber = 32

            Exit Sub
        End If

        moRecno = -1
        moPayType = -1
        moPayTypeAcctRecno = -1
        moPayTypeWageType = -1
        moPayTypeRateNumber = -1
        moPayTypeRateOrderNumber = -1

    End Sub

    ' Properties.
    Public Property RecordNumber() As Int32
        Get
            ' READ
            RecordNumber = GetPointer(mbNumber, moRecno)
        End Get
        Set(ByVal Value As Int32)

            ' WRITE
            PutPointer(mbNumber, moRecno, Value)
        End Set
    End Property
    ''' <summary>
    ''' Name occupies 16 bytes, and the same length is passed on read and on write so both use the
    ''' same slot.
    ''' </summary>
    Public Property Name() As String
        Get
            ' READ
            Name = GetString(mbNumber, moPayType, 16)
        End Get
        Set(ByVal Value As String)

            ' WRITE
            PutString(mbNumber, moPayType, Value, 16)
        End Set
    End Property
    Public Property AccountRecordNumber() As Int32
        Get
            ' READ
            AccountRecordNumber = GetPointer(mbNumber, moPayTypeAcctRecno)
        End Get
        Set(ByVal Value As Int32)

            ' WRITE
            PutPointer(mbNumber, moPayTypeAcctRecno, Value)
        End Set
    End Property
    Public Property WageType() As Int32
        Get
            ' READ
            WageType = GetPointer(mbNumber, moPayTypeWageType)
        End Get
        Set(ByVal Value As Int32)

            ' WRITE
            PutPointer(mbNumber, moPayTypeWageType, Value)
        End Set
    End Property
    Public Property RateNumber() As Int32
        Get
            ' READ
            RateNumber = GetPointer(mbNumber, moPayTypeRateNumber)
        End Get
        Set(ByVal Value As Int32)

            ' WRITE
            PutPointer(mbNumber, moPayTypeRateNumber, Value)
        End Set
    End Property
    Public Property RateOrderNumber() As Int32
        Get
            ' READ
            RateOrderNumber = GetPointer(mbNumber, moPayTypeRateOrderNumber)
        End Get
        Set(ByVal Value As Int32)

            ' WRITE
            PutPointer(mbNumber, moPayTypeRateOrderNumber, Value)
        End Set
    End Property


End Class
