''' <summary>
''' The three GUIDs below identify this class to COM clients. Changing any of them breaks existing
''' registrations and callers.
''' </summary>
<ComClass(cls_BankActIDMap.ClassId, cls_BankActIDMap.InterfaceId, cls_BankActIDMap.EventsId)> _
Public Class cls_BankActIDMap

    Public Const ClassId As String = "fe72553c-2c03-425d-a694-22cbaf7999c8"
    Public Const InterfaceId As String = "fffde3ae-c2d4-4165-9204-8565ebcb1114"
    Public Const EventsId As String = "bf9f2b63-5226-4566-8ff7-ff1494a98924"

    Private pm_BackByteTP As Short
    Private pm_BankSysVersion As Double  'BK_SYS_VER
    Private pm_BKAcctIDFileOffset As Short 'BK_ACCTCODE  - This value will relate to the Sage50 Account Codes file
    Private pm_S50AcctOffset As Short
    Private pm_UnknownAct As Short

    ''' <summary>
    ''' Call this before using any property, because it sets the byte area and the field offsets.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean
        '-------------------------------------------------------------------------------------------------------
        'Just initialize the localized code:
        pm_BackByteTP = pbNumber
        ' A negative area number returns False with the version and offsets left unset.
        If Not pm_BackByteTP >= 0 Then Return False
        ' The offsets depend on this area's version, so this read must come before
        ' SetOffsetsForMapTypelvl.
        pm_BankSysVersion = Globals.V2_ByteAreas(pm_BackByteTP).BankSysVer
        Call SetOffsetsForMapTypelvl()
        Return True
    End Function

    ''' <summary>
    ''' Always returns 0. FillByteArea gets the whole area number, not this record's offsets.
    ''' </summary>
    Public Function ClearRecord() As Short
        '-------------------------------------------
        Call Globals.FillByteArea(pm_BackByteTP)
        Return 0
    End Function

    Private Sub SetOffsetsForMapTypelvl()
        '-------------------------------------------------------------------------------------------------------
        'NOTE: Mapping file format can change with the BKSystem type and the Sage50 version
        '      BK_ACCTCODE  (integer): This value will relate directly to the Sage50 Account Codes file
        Select Case pm_BankSysVersion
            ' The threshold here is 25, against 24 in the Sage One maps. A version such as 24.5
            ' falls to Case Else.
            Case Is >= 25
                '------------------------------------------------------------------------------------------------------------
                'NOTE: Both 50 accounts and Sage 1 map to the same type bytes and offsets. Make sure they are different
                pm_BKAcctIDFileOffset = 0
                ' Layout: record number at 0, then the IDs at 4 (16 bytes, up to the next) and 20
                ' (17 bytes, the last field).
                pm_S50AcctOffset = 4  'Name = 20 : Everything else = 4
                pm_UnknownAct = 20

            ' Older versions get -1 offsets, which the properties still pass to the Globals
            ' helpers.
            Case Else
                pm_BKAcctIDFileOffset = -1
                pm_S50AcctOffset = -1
                pm_UnknownAct = -1

        End Select
    End Sub

#Region "Public Properties"
    Public Property RecordNumber() As Integer
        '-----------------------------------------------------------------------------------
        Get
            Return Globals.V2_IntData(pm_BackByteTP, pm_BKAcctIDFileOffset)
        End Get
        Set(value As Integer)
            Globals.V2_SetIntData(pm_BackByteTP, pm_BKAcctIDFileOffset, value)
        End Set
    End Property

    ''' <summary>
    ''' Stored at pm_S50AcctOffset (4).
    ''' </summary>
    Public Property BKAcctID() As String
        '-----------------------------------------------------------------------------------
        Get
            Return Globals.V2_SeqAccount(pm_BackByteTP, pm_S50AcctOffset, 16)
        End Get
        Set(value As String)
            Globals.V2_SetSeqAccount(pm_BackByteTP, pm_S50AcctOffset, value, 16)
        End Set
    End Property

    ''' <summary>
    ''' Stored at pm_UnknownAct (20).
    ''' </summary>
    Public Property S50AcctID() As String
        '-----------------------------------------------------------------------------------
        Get
            Return Globals.V2_SeqAccount(pm_BackByteTP, pm_UnknownAct, 17)
        End Get
        Set(value As String)
            Globals.V2_SetSeqAccount(pm_BackByteTP, pm_UnknownAct, value, 17)
        End Set
    End Property

#End Region

End Class
