''' <summary>
''' The three GUIDs below identify this class to COM clients. Changing any of them breaks existing
''' registrations and callers.
''' </summary>
<ComClass(cls_S1TaxMap.ClassId, cls_S1TaxMap.InterfaceId, cls_S1TaxMap.EventsId)> _
 Public Class cls_S1TaxMap

    Public Const ClassId As String = "8c1186d1-0ba4-42af-bc6f-90cb9f52f467"
    Public Const InterfaceId As String = "640b3f8d-1ee5-446a-bdcc-f917620f9ede"
    Public Const EventsId As String = "2a65ecd5-6a5b-4feb-be77-f07d41c1b09c"

    Private pm_BackByteTP As Short
    Private pm_BankSysVersion As Double 'BK_SYS_VER
    Private pm_S1BKTaxIDOffset As Short  'BK_TaxIDCODE  - This value will relate to the Sage50 Account Codes file
    Private pm_S1TaxIDOffset As Short
    Private pm_S50TaxCodeOffset As Short
    Private pm_UnknownAct As Short 'is a data of: true or false  - If this value is true a Sage50 tax code match has been deemed as appropriate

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
        SetOffsetsForMapTypelvl()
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
        '      BK_TaxIDCODE  (integer): This value will relate directly to the Sage50 Account Codes file
        Select Case pm_BankSysVersion
            ' The threshold is 24, as in cls_S1ActMap. A version such as 23.9 falls to Case Else.
            Case Is >= 24
                '------------------------------------------------------------------------------------------------------------
                'NOTE: Both 50 accounts and Sage 1 map to the same type bytes and offsets. Make sure they are different
                pm_S1BKTaxIDOffset = 0
                ' Layout: record number at 0, 16-byte IDs at 4 and 20, then the boolean flag at 36.
                pm_S1TaxIDOffset = 4  'Name = 20 : Everything else = 4
                pm_S50TaxCodeOffset = 20
                pm_UnknownAct = 36

            ' Older versions get -1 for all four offsets, which the properties still pass to the
            ' Globals helpers.
            Case Else
                pm_S1BKTaxIDOffset = -1
                pm_S1TaxIDOffset = -1
                pm_S50TaxCodeOffset = -1
                pm_UnknownAct = -1

        End Select
    End Sub

#Region "Public Properties"
    Public Property RecordNumber() As Integer
        '-----------------------------------------------------------------------------------
        Get
            Return Globals.V2_IntData(pm_BackByteTP, pm_S1BKTaxIDOffset)
        End Get
        Set(value As Integer)
            Globals.V2_SetIntData(pm_BackByteTP, pm_S1BKTaxIDOffset, value)
        End Set
    End Property

    Public Property SageOneTaxID() As String
        '-----------------------------------------------------------------------------------
        Get
            Return Globals.V2_SeqAccount(pm_BackByteTP, pm_S1TaxIDOffset, 16)
        End Get
        Set(value As String)
            Globals.V2_SetSeqAccount(pm_BackByteTP, pm_S1TaxIDOffset, value, 16)
        End Set
    End Property

    ''' <summary>
    ''' Stored at pm_S50TaxCodeOffset (20).
    ''' </summary>
    Public Property SalesTaxID() As String
        '-----------------------------------------------------------------------------------
        Get
            Return Globals.V2_SeqAccount(pm_BackByteTP, pm_S50TaxCodeOffset, 16)
        End Get
        Set(value As String)
            Globals.V2_SetSeqAccount(pm_BackByteTP, pm_S50TaxCodeOffset, value, 16)
        End Set
    End Property

    ''' <summary>
    ''' Stored at pm_UnknownAct (36), the field commented as the flag for an accepted Sage50 tax
    ''' code match.
    ''' </summary>
    Public Property IsTaxCode() As Boolean
        '----------------------------------------------
        Get
            Return Globals.V2_BooleanData(pm_BackByteTP, pm_UnknownAct)
        End Get
        Set(value As Boolean)
            Globals.V2_SetBooleanData(pm_BackByteTP, pm_UnknownAct, value)
        End Set
    End Property

#End Region

End Class
