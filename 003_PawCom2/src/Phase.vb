' Wraps one phase record of an open data file for COM callers, mapping each property onto a fixed
' byte offset in the file's record. Initialize must be called first with a non-negative file
' number; it reads the file's format version from gudtFiles, and SetOffsets turns that version
' into the field layout. Strings, GUIDs, flags and integers go through the matching Get and Put
' helpers, each given mbNumber and the field's offset.
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Security
Imports System

<ComClass(Phase.ClassId, Phase.InterfaceId, Phase.EventsId)> _
Public Class Phase

    Public Const ClassId As String = "020609ed-bba7-48fa-ab65-03f161cfcd4b"
    Public Const InterfaceId As String = "ef25caea-024e-4ac9-a1a9-5775d27f19b9"
    Public Const EventsId As String = "96d71c6a-ed27-4dd2-a061-4ffe0ff788df"

    ' Default properties.
    Private mbNumber As Short
    Private mdFileDLLVersion As Double

    ' Offsets for properties.
    Private moCostType As Short
    Private moDescription As Short
    Private moGuid As Short
    Private moInactive As Short
    Private moIndex As Short
    Private moLastUpdCount As Short
    Private moPhaseId As Short
    Private moUseCostCodes As Short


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


    Public Property CostType() As String
        Get
            CostType = GetString(mbNumber, moCostType, 21)
        End Get
        Set(ByVal NewValue As String)
            ' WRITE
            PutString(mbNumber, moCostType, NewValue, 21)
        End Set
    End Property
    Public Property Description() As String
        Get
            Description = GetString(mbNumber, moDescription, 31)
        End Get
        Set(ByVal NewValue As String)
            ' WRITE
            PutString(mbNumber, moDescription, NewValue, 31)
        End Set
    End Property
    ''' <summary>
    ''' The GUID field has a position only in files of version 14 or later; on older files its
    ''' offset is -1.
    ''' </summary>
    Public Property GUID() As String
        Get
            GUID = GetGuid(mbNumber, moGuid)
        End Get
        Set(ByVal NewValue As String)
            ' WRITE
            PutGuid(mbNumber, moGuid, NewValue)
        End Set
    End Property
    ''' <summary>
    ''' Inactive is a one-byte logical at 78, directly after UseCostCodes.
    ''' </summary>
    Public Property Inactive() As Boolean
        Get
            Inactive = GetLogical(mbNumber, moInactive)
        End Get
        Set(ByVal NewValue As Boolean)
            ' WRITE
            PutLogical(mbNumber, moInactive, NewValue)
        End Set
    End Property
    Public Property Index() As Int32
        Get
            Index = GetPointer(mbNumber, moIndex)
        End Get
        Set(ByVal NewValue As Int32)
            ' WRITE
            PutPointer(mbNumber, moIndex, NewValue)
        End Set
    End Property
    Public Property LastUpdateCounter() As Int32
        Get
            LastUpdateCounter = GetPointer(mbNumber, moLastUpdCount)
        End Get
        Set(ByVal NewValue As Int32)
            ' WRITE
            PutPointer(mbNumber, moLastUpdCount, NewValue)
        End Set
    End Property
    Public Property PhaseID() As String
        Get
            PhaseID = GetString(mbNumber, moPhaseId, 21)
        End Get
        Set(ByVal NewValue As String)
            ' WRITE
            PutString(mbNumber, moPhaseId, NewValue, 21)
        End Set
    End Property
    Public Property UseCostCodes() As Boolean
        Get
            UseCostCodes = GetLogical(mbNumber, moUseCostCodes)
        End Get
        Set(ByVal NewValue As Boolean)
            ' WRITE
            PutLogical(mbNumber, moUseCostCodes, NewValue)
        End Set
    End Property


    ''' <summary>
    ''' Fields are assigned in storage order, each starting where the previous one ends. PhaseId
    ''' takes 21 bytes (0 to 21), Index 4 (to 25), Description 31 (to 56) and CostType 21 (to 77),
    ''' followed by one byte each for UseCostCodes and Inactive.
    ''' </summary>
    Private Sub SetOffsets()

        moPhaseId = 0
        moIndex = 21
        moDescription = 25
        moCostType = 56
        moUseCostCodes = 77
        moInactive = 78

        ' Files of version 14 or later carry a 16-byte GUID at 79, followed by the update counter
        ' at 95. A file at version 13.5, for example, gets -1 for both.
        If (mdFileDLLVersion >= 14) Then
            moGuid = 79
            moLastUpdCount = 95
        Else
            moGuid = -1
            moLastUpdCount = -1
        End If

    End Sub
End Class
