' Exposes one receipt-tag record as typed COM properties, read and written through Globals by
' handle and byte offset. Initialize must run first: it stores the handle, reads the version
' number and loads offsets for one of five layouts. The record embeds two journal references: the
' SP_ properties address the one at the record start, and the RP_ properties address the one at
' vpRT_JournalID. Both are reached as a base offset plus one shared set of sub-offsets. From
' version 10 on, the transaction number inside each reference is 4 bytes instead of 2, so those
' properties branch on the version at every call.
Imports System.Runtime.InteropServices

<ComClass(ReceiptTag.ClassId, ReceiptTag.InterfaceId, ReceiptTag.EventsId)> _
Public Class ReceiptTag

#Region "COM GUIDs"
    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.

    Public Const ClassId As String = "c6b3bf22-71af-41d4-a63f-5a95a780b996"
    Public Const InterfaceId As String = "6c698c9f-3905-4fa6-a843-deba461c8cd4"
    Public Const EventsId As String = "bf0e4660-e978-46f4-bf07-59a0f40cfeaa"
#End Region

    ' A creatable COM class must have a Public Sub New() 
    ' with no parameters, otherwise, the class will not be 
    ' registered in the COM registry and cannot be created 
    ' via CreateObject. 
    Private pbNumber As Short
    ''' <summary>
    ''' Record format version for this handle. subLoadFieldNumbers and both TrxNumber properties
    ''' read it.
    ''' </summary>
    Private dVersionNumber As Double

    ''' <summary>
    ''' Offsets of the tag's own fields. vpRT_JournalID is also the base of the receipt-side journal
    ''' reference.
    ''' </summary>
    Private vpRT_DateRecpt As Short
    Private vpRT_GUID As Short
    Private vpRT_JournalID As Short
    Private vpRT_LastUpdateCounter As Short
    Private vpRT_NRecordRecpt As Short
    Private vpRT_NRecordSale As Short
    Private vpRT_NumDistSale As Short
    Private vpRT_PercentSale As Short
    Private vpRT_PostedRecpt As Short
    Private vpRT_PostedSale As Short
    Private vpRT_ReceiptRowNumber As Short

    ''' <summary>
    ''' Offsets within one journal reference. The sale-side and receipt-side references share them,
    ''' each adding its own base.
    ''' </summary>
    Private vpRP_JournalID As Short
    Private vpRP_Period As Short
    Private vpRP_Subindex1 As Short
    Private vpRP_Subindex2 As Short
    Private vpRP_TrxNumber As Short

    ''' <summary>
    ''' Base of the sale-side journal reference; subLoadFieldNumbers always sets it to 0.
    ''' </summary>
    Private vpSP_JournalID As Short

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' A negative handle returns False and loads no offsets, so every property then works from
    ''' offset 0.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean
        Me.pbNumber = pbNumber

        If Me.pbNumber < 0 Then Return False

        dVersionNumber = Globals.pbArray(Me.pbNumber).dVersionNumber

        subLoadFieldNumbers()
        Return True
    End Function

    Public Function ClearRecord() As Short
        ' PercentSale, the one double field here, is zeroed through pbPutDouble after the
        ' record-wide clear. The function has no Return, so it yields 0.
        Globals.pbClearRecord(Me.pbNumber)
        Call Globals.pbPutDouble(Me.pbNumber, vpRT_PercentSale, 0)

    End Function

    Property DateRecpt() As Date

        Get
            Return Globals.pbGetDate(Me.pbNumber, vpRT_DateRecpt)

        End Get
        Set(ByVal DateRecpt As Date)
            Call Globals.pbPutDate(Me.pbNumber, vpRT_DateRecpt, DateRecpt)

        End Set
    End Property

    Property GUID() As String

        Get
            Return Globals.pbGetGUID(Me.pbNumber, vpRT_GUID)

        End Get
        Set(ByVal GUID As String)
            Call Globals.pbPutGUID(Me.pbNumber, vpRT_GUID, GUID)

        End Set
    End Property

    Property LastUpdateCounter() As Integer

        Get
            Return Globals.pbGetInteger(Me.pbNumber, vpRT_LastUpdateCounter)

        End Get
        Set(ByVal LastUpdateCounter As Integer)
            Call Globals.pbPutInteger(Me.pbNumber, vpRT_LastUpdateCounter, LastUpdateCounter)

        End Set
    End Property

    Property NRecordRecpt() As Integer

        Get
            Return Globals.pbGetInteger(Me.pbNumber, vpRT_NRecordRecpt)

        End Get
        Set(ByVal NRecordRecpt As Integer)
            Call Globals.pbPutInteger(Me.pbNumber, vpRT_NRecordRecpt, NRecordRecpt)

        End Set
    End Property

    Property NRecordSale() As Integer

        Get
            Return Globals.pbGetInteger(Me.pbNumber, vpRT_NRecordSale)

        End Get
        Set(ByVal NRecordSale As Integer)
            Call Globals.pbPutInteger(Me.pbNumber, vpRT_NRecordSale, NRecordSale)

        End Set
    End Property

    Property NumDistSale() As Short

        Get
            Return Globals.pbGetShort(Me.pbNumber, vpRT_NumDistSale)

        End Get
        Set(ByVal NumDistSale As Short)
            Call Globals.pbPutShort(Me.pbNumber, vpRT_NumDistSale, NumDistSale)

        End Set
    End Property

    Property PercentSale() As Double

        Get
            Return Globals.pbGetDouble(Me.pbNumber, vpRT_PercentSale)

        End Get
        Set(ByVal PercentSale As Double)
            Call Globals.pbPutDouble(Me.pbNumber, vpRT_PercentSale, PercentSale)

        End Set
    End Property

    Property PostedRecpt() As Boolean

        Get
            Return Globals.pbGetBoolean(Me.pbNumber, vpRT_PostedRecpt)

        End Get
        Set(ByVal PostedRecpt As Boolean)
            Call Globals.pbPutBoolean(Me.pbNumber, vpRT_PostedRecpt, PostedRecpt)

        End Set
    End Property

    Property PostedSale() As Boolean

        Get
            Return Globals.pbGetBoolean(Me.pbNumber, vpRT_PostedSale)

        End Get
        Set(ByVal PostedSale As Boolean)
            Call Globals.pbPutBoolean(Me.pbNumber, vpRT_PostedSale, PostedSale)

        End Set
    End Property

    Property ReceiptRowNumber() As Short

        Get
            Return Globals.pbGetShort(Me.pbNumber, vpRT_ReceiptRowNumber)

        End Get
        Set(ByVal ReceiptRowNumber As Short)
            Call Globals.pbPutShort(Me.pbNumber, vpRT_ReceiptRowNumber, ReceiptRowNumber)

        End Set
    End Property

    Property RP_JournalID() As Short

        Get
            ' The receipt reference sits at vpRT_JournalID, so with version 10 or later
            ' RP_JournalID is at 10 + 7 = 17. The matching SP_JournalID is at 0 + 7 = 7.
            Return Globals.pbGetShort(Me.pbNumber, vpRT_JournalID + vpRP_JournalID)

        End Get
        Set(ByVal SP_JournalID As Short)
            Call Globals.pbPutShort(Me.pbNumber, vpRT_JournalID + vpRP_JournalID, SP_JournalID)

        End Set
    End Property

    Property RP_Period() As Short

        Get
            Return Globals.pbGetShort(Me.pbNumber, vpRT_JournalID + vpRP_Period)

        End Get
        Set(ByVal SP_Period As Short)
            Call Globals.pbPutShort(Me.pbNumber, vpRT_JournalID + vpRP_Period, SP_Period)

        End Set
    End Property

    Property RP_Subindex1() As Byte

        Get
            Return Globals.pbGetByte(Me.pbNumber, vpRT_JournalID + vpRP_Subindex1)

        End Get
        Set(ByVal SP_Subindex1 As Byte)
            Call Globals.pbPutByte(Me.pbNumber, vpRT_JournalID + vpRP_Subindex1, SP_Subindex1)

        End Set
    End Property

    Property RP_Subindex2() As Byte

        Get
            Return Globals.pbGetByte(Me.pbNumber, vpRT_JournalID + vpRP_Subindex2)

        End Get
        Set(ByVal SP_Subindex2 As Byte)
            Call Globals.pbPutByte(Me.pbNumber, vpRT_JournalID + vpRP_Subindex2, SP_Subindex2)

        End Set
    End Property

    Property RP_TrxNumber() As Integer

        Get
            ' Below version 10 the field is 2 bytes, so it is read with pbGetShort and widened to
            ' Integer.
            If dVersionNumber >= 10 Then
                Return Globals.pbGetInteger(Me.pbNumber, vpRT_JournalID + vpRP_TrxNumber)
            Else
                Return Globals.pbGetShort(Me.pbNumber, vpRT_JournalID + vpRP_TrxNumber)
            End If

        End Get
        Set(ByVal SP_TrxNumber As Integer)
            If dVersionNumber >= 10 Then
                Call Globals.pbPutInteger(Me.pbNumber, vpRT_JournalID + vpRP_TrxNumber, SP_TrxNumber)
            Else
                ' For these versions the Integer value goes to the 2-byte accessor. Any exception
                ' from that call is caught and discarded, and the setter returns normally.
                Try
                    Call Globals.pbPutShort(Me.pbNumber, vpRT_JournalID + vpRP_TrxNumber, SP_TrxNumber)
                Catch

                End Try
            End If
        End Set
    End Property

    Property SP_JournalID() As Short

        Get
            Return Globals.pbGetShort(Me.pbNumber, vpSP_JournalID + vpRP_JournalID)

        End Get
        Set(ByVal SP_JournalID As Short)
            Call Globals.pbPutShort(Me.pbNumber, vpSP_JournalID + vpRP_JournalID, SP_JournalID)

        End Set
    End Property

    Property SP_Period() As Short

        Get
            Return Globals.pbGetShort(Me.pbNumber, vpSP_JournalID + vpRP_Period)

        End Get
        Set(ByVal SP_Period As Short)
            Call Globals.pbPutShort(Me.pbNumber, vpSP_JournalID + vpRP_Period, SP_Period)

        End Set
    End Property

    Property SP_Subindex1() As Byte

        Get
            Return Globals.pbGetByte(Me.pbNumber, vpSP_JournalID + vpRP_Subindex1)

        End Get
        Set(ByVal SP_Subindex1 As Byte)
            Call Globals.pbPutByte(Me.pbNumber, vpSP_JournalID + vpRP_Subindex1, SP_Subindex1)

        End Set
    End Property

    Property SP_Subindex2() As Byte

        Get
            Return Globals.pbGetByte(Me.pbNumber, vpSP_JournalID + vpRP_Subindex2)

        End Get
        Set(ByVal SP_Subindex2 As Byte)
            Call Globals.pbPutByte(Me.pbNumber, vpSP_JournalID + vpRP_Subindex2, SP_Subindex2)

        End Set
    End Property

    Property SP_TrxNumber() As Integer

        Get
            If dVersionNumber >= 10 Then
                Return Globals.pbGetInteger(Me.pbNumber, vpSP_JournalID + vpRP_TrxNumber)
            Else
                Return Globals.pbGetShort(Me.pbNumber, vpSP_JournalID + vpRP_TrxNumber)
            End If

        End Get
        Set(ByVal SP_TrxNumber As Integer)
            If dVersionNumber >= 10 Then
                Call Globals.pbPutInteger(Me.pbNumber, vpSP_JournalID + vpRP_TrxNumber, SP_TrxNumber)
            Else
                Try
                    Call Globals.pbPutShort(Me.pbNumber, vpSP_JournalID + vpRP_TrxNumber, SP_TrxNumber)
                Catch

                End Try
            End If
        End Set
    End Property

    Private Sub subLoadFieldNumbers()
        ' The sale reference starts the record; the receipt reference follows it directly at
        ' vpRT_JournalID.
        vpSP_JournalID = 0

        ' vpRT_JournalID equals the size of one reference: 10 bytes from version 10 on and 8 bytes
        ' before, matching the last sub-offset plus its 1-byte width (9 + 1, 7 + 1). NRecordSale
        ' then follows the two references at 20 or 16.
        If (dVersionNumber >= 10) Then
            vpRT_JournalID = 10
            vpRT_NRecordSale = 20
            vpRT_NRecordRecpt = 24
            vpRT_ReceiptRowNumber = 28

            ' Between layouts only PercentSale's width and the 16-byte GUID change. DateRecpt is
            ' 20 bytes after PercentSale from version 19, 12 bytes from 13 up to 19, and 8 bytes
            ' below 13. -1 marks GUID and LastUpdateCounter where the layout lacks them.
            If (dVersionNumber >= 19) Then
                vpRT_GUID = 30
                vpRT_PercentSale = 46
                vpRT_DateRecpt = 66
                vpRT_PostedSale = 70
                vpRT_PostedRecpt = 71
                vpRT_NumDistSale = 72
                vpRT_LastUpdateCounter = 74
            ElseIf (dVersionNumber >= 14) Then
                vpRT_GUID = 30
                vpRT_PercentSale = 46
                vpRT_DateRecpt = 58
                vpRT_PostedSale = 62
                vpRT_PostedRecpt = 63
                vpRT_NumDistSale = 64
                vpRT_LastUpdateCounter = 66
            ElseIf (dVersionNumber >= 13) Then
                vpRT_GUID = -1
                vpRT_PercentSale = 30
                vpRT_DateRecpt = 42
                vpRT_PostedSale = 46
                vpRT_PostedRecpt = 47
                vpRT_NumDistSale = 48
                vpRT_LastUpdateCounter = -1
            Else
                vpRT_GUID = -1
                vpRT_PercentSale = 30
                vpRT_DateRecpt = 38
                vpRT_PostedSale = 42
                vpRT_PostedRecpt = 43
                vpRT_NumDistSale = 44
                vpRT_LastUpdateCounter = -1
            End If

        Else ' version 9 and below

            ' In version 9 and below, everything after the references shifts down by 4: 2 bytes
            ' per reference from the shorter transaction number.
            vpRT_JournalID = 8
            vpRT_NRecordSale = 16
            vpRT_NRecordRecpt = 20
            vpRT_ReceiptRowNumber = 24
            vpRT_GUID = -1
            vpRT_PercentSale = 26
            vpRT_DateRecpt = 34
            vpRT_PostedSale = 38
            vpRT_PostedRecpt = 39
            vpRT_NumDistSale = 40
            vpRT_LastUpdateCounter = -1

        End If

        ' Subindex1 is 1 byte at 0 and TrxNumber follows at 1. Period therefore sits at 5 when
        ' TrxNumber is 4 bytes and at 3 when it is 2 bytes, and JournalID and Subindex2 move with
        ' it. For example, RP_Period in version 9 is at 8 + 3 = 11.
        If dVersionNumber >= 10 Then
            vpRP_Subindex1 = 0
            vpRP_TrxNumber = 1
            vpRP_Period = 5
            vpRP_JournalID = 7
            vpRP_Subindex2 = 9
        Else
            vpRP_Subindex1 = 0
            vpRP_TrxNumber = 1
            vpRP_Period = 3
            vpRP_JournalID = 5
            vpRP_Subindex2 = 7
        End If

    End Sub

End Class
