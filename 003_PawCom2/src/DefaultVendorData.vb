''' <summary>
''' Gives COM clients typed read and write access to one fixed-layout record in the record buffer of
''' an open file, which is identified by a file number. Initialize stores that number, reads the
''' file's database version from pb and calls SetOffsets, which fills the byte-offset fields for
''' that version's layout, so Initialize has to run before any property is used. Each property
''' passes the file number and one stored offset to the PBEGet or PBEPut helper of matching type.
''' Indexed properties add a fixed stride to a base offset. An offset of -1 marks a field that the
''' chosen layout does not have.
''' </summary>
<ComClass(DefaultVendorData.ClassId, DefaultVendorData.InterfaceId, DefaultVendorData.EventsId)> Public Class DefaultVendorData

    ''' <summary>
    ''' The ComClass attribute on the class uses these three GUIDs as its COM class, interface and
    ''' events identifiers, so changing any of them changes the COM identity that existing clients
    ''' bind to.
    ''' </summary>
    Public Const ClassId As String = "5d06a037-1e50-4f64-9f9a-acf94b4d9746"
    Public Const InterfaceId As String = "0d5545dd-7d54-4374-909a-afa0d52da743"
    Public Const EventsId As String = "40d1346e-4b24-45df-b385-6dea068d18e8"

    ''' <summary>
    ''' File number handed to every PBE helper call; Initialize stores it before validating it, so a
    ''' rejected negative number is still kept here.
    ''' </summary>
    Private pbNum As Short
    ''' <summary>
    ''' Read once in Initialize, and SetOffsets chooses the layout from it; a later change to the
    ''' file's version is not seen until Initialize runs again.
    ''' </summary>
    Private dDBVer As Double

    'The following property variables hold the offsets within the record
    Private m_LengthOffset As Short
    ''' <summary>
    ''' Base of four consecutive 18-byte slots used by AgingDays and AgingHeading, each a Short
    ''' followed by a 16-character heading; in every layout it sits exactly 72 bytes before
    ''' m_LengthOffset, e.g. 3827 + 72 = 3899 for version 19 and later.
    ''' </summary>
    Private m_VersionOffset As Short

    ''' <summary>
    ''' All offset fields are assigned only in SetOffsets and stay 0 on a new object until
    ''' Initialize succeeds.
    ''' </summary>
    Private m_EAPAccountIndexOffset As Short
    Private m_ECashAccountIndexOffset As Short
    Private m_ECODOffset As Short
    Private m_ECreditLimitOffset As Short
    ''' <summary>
    ''' Base of five 18-byte custom-field slots, each a 17-character label at the slot start and a
    ''' flag at slot start + 17; for version 19 the slots span 4027 to 4116, ending where
    ''' PurchaseAccountIndex starts at 4117 (4027 + 5 * 18).
    ''' </summary>
    Private m_ECustomFieldEnabledOffset As Short
    Private m_EDiscountDaysOffset As Short
    Private m_EDiscountGLAccountIndexOffset As Short
    Private m_EDiscountPercentOffset As Short
    Private m_EDueAtEndOfMonthOffset As Short
    Private m_EDueOnDayOfNextMonthOffset As Short
    ''' <summary>
    ''' Set to -1 for every version below 14.
    ''' </summary>
    Private m_EGUIDOffset As Short
    Private m_EIndexOffset As Short
    Private m_EInternal2Offset As Short
    Private m_ELastPONumberOffset As Short
    Private m_ELastUpdateCounterOffset As Short
    Private m_ENetDueDaysOffset As Short
    Private m_ENextCheckOffset As Short
    Private m_ENextEmailPOOffset As Short
    Private m_ENextTicketOffset As Short
    Private m_EPrepaidOffset As Short
    Private m_EPurchaseAccountIndexOffset As Short
    ''' <summary>
    ''' Only version 21 and later give this a real offset; all other versions leave it at -1.
    ''' </summary>
    Private m_ERecentMethodOffset As Short
    ''' <summary>
    ''' The tail offset and length bound the byte region that Tail exposes one byte at a time.
    ''' </summary>
    Private m_ETailOffset As Short
    Private m_ETailLength As Short
    Private m_ETermsChargeInterestOffset As Short
    Private m_EWriteCheckCashAccountIndexOffset As Short

    ''' <summary>
    ''' A negative number returns False before pb is read, leaving dDBVer and every offset as they
    ''' were (0 on a new object); otherwise the version is read, the offsets are filled, and True is
    ''' returned.
    ''' </summary>
    Public Function Initialize(pbNumber As Short) As Boolean

        pbNum = pbNumber
        If pbNum < 0 Then Initialize = False : Exit Function '* invalid planbase file number

        ' Has to come before SetOffsets, which branches entirely on dDBVer.
        dDBVer = pb(pbNum).dbVersion

        SetOffsets()

        Initialize = True

    End Function

    ''' <summary>
    ''' Clears the buffer through PBEClearRec and then writes Double zero to the credit limit and
    ''' discount percent, so these two fields hold PBEPutDouble's encoding of 0 whatever the clear
    ''' left there.
    ''' </summary>
    Public Function ClearRecord() As Short

        PBEClearRec(pbNum)
        PBEPutDouble(pbNum, m_ECreditLimitOffset, 0)
        PBEPutDouble(pbNum, m_EDiscountPercentOffset, 0)

    End Function

    Public Property AgeByDueDate As Boolean
        Get
            ' A single Boolean read at m_LengthOffset, which every layout places right after the
            ' four aging slots and one byte before NextCheck (3899 and 3900 for version 19).
            AgeByDueDate = PBEGetBool(pbNum, m_LengthOffset)
        End Get
        Set(value As Boolean)
            PBEPutBool(pbNum, m_LengthOffset, value)
        End Set
    End Property

    Public Property AgingDays(ByVal Index As Short) As Short
        Get
            Dim IndexCopy As Short
            ' The offset is m_VersionOffset + (IndexCopy - 1) * 18, using what DimWithinBounds
            ' returns for bounds 1 and 4; for version 19, index 3 gives 3827 + 36 = 3863.
            IndexCopy = DimWithinBounds(1, 4, Index)
            AgingDays = PBEGetShort(pbNum, m_VersionOffset + ((IndexCopy - 1) * 18))
        End Get
        Set(value As Short)
            Dim IndexCopy As Short
            IndexCopy = DimWithinBounds(1, 4, Index)
            PBEPutShort(pbNum, m_VersionOffset + ((IndexCopy - 1) * 18), value)
        End Set
    End Property

    Public Property AgingHeading(ByVal Index As Short) As String
        Get
            Dim IndexCopy As Short
            IndexCopy = DimWithinBounds(1, 4, Index)
            ' The heading starts 2 bytes into its slot, after the days Short, and spans 16
            ' characters; for version 19, index 2 gives 3827 + 2 + 18 = 3847.
            AgingHeading = PBEGetString(pbNum, (m_VersionOffset + 2) + ((IndexCopy - 1) * 18), 16)
        End Get
        Set(value As String)
            Dim IndexCopy As Short
            IndexCopy = DimWithinBounds(1, 4, Index)
            PBEPutString(pbNum, (m_VersionOffset + 2) + ((IndexCopy - 1) * 18), value, 16)
        End Set
    End Property

    ''' <summary>
    ''' The offset is -1 for versions below 11, as it is for the cash, write-check cash and discount
    ''' GL account indexes.
    ''' </summary>
    Public Property APAccountIndex As Integer
        Get
            APAccountIndex = PBEGetInt(pbNum, m_EAPAccountIndexOffset)
        End Get
        Set(value As Integer)
            PBEPutInt(pbNum, m_EAPAccountIndexOffset, value)
        End Set
    End Property

    Public Property CashAccountIndex As Integer
        Get
            CashAccountIndex = PBEGetInt(pbNum, m_ECashAccountIndexOffset)
        End Get
        Set(value As Integer)
            PBEPutInt(pbNum, m_ECashAccountIndexOffset, value)
        End Set
    End Property

    Public Property COD As Boolean
        Get
            COD = PBEGetBool(pbNum, m_ECODOffset)
        End Get
        Set(value As Boolean)
            PBEPutBool(pbNum, m_ECODOffset, value)
        End Set
    End Property

    Public Property CreditLimit As Double
        Get
            CreditLimit = PBEGetDouble(pbNum, m_ECreditLimitOffset)
        End Get
        Set(value As Double)
            PBEPutDouble(pbNum, m_ECreditLimitOffset, value)
        End Set
    End Property

    Public Property CustomFieldEnabled(ByVal Index As Short) As Boolean
        Get
            Dim IndexCopy As Short
            IndexCopy = DimWithinBounds(1, 5, Index)
            ' The flag is the byte after the 17-character label; for version 19, slot 1 reads 4027
            ' + 17 = 4044 and slot 5 reads 4027 + 17 + 72 = 4116.
            CustomFieldEnabled = PBEGetBool(pbNum, (m_ECustomFieldEnabledOffset + 17) + ((IndexCopy - 1) * 18))
        End Get
        Set(value As Boolean)
            Dim IndexCopy As Short
            IndexCopy = DimWithinBounds(1, 5, Index)
            PBEPutBool(pbNum, (m_ECustomFieldEnabledOffset + 17) + ((IndexCopy - 1) * 18), value)
        End Set
    End Property

    Public Property CustomFieldLabel(ByVal Index As Short) As String
        Get
            Dim IndexCopy As Short
            IndexCopy = DimWithinBounds(1, 5, Index)
            ' The label occupies the first 17 bytes of the slot that it shares with the
            ' CustomFieldEnabled flag; for version 17, index 4 gives 8121 + 54 = 8175.
            CustomFieldLabel = PBEGetString(pbNum, m_ECustomFieldEnabledOffset + ((IndexCopy - 1) * 18), 17)
        End Get
        Set(value As String)
            Dim IndexCopy As Short
            IndexCopy = DimWithinBounds(1, 5, Index)
            PBEPutString(pbNum, m_ECustomFieldEnabledOffset + ((IndexCopy - 1) * 18), value, 17)
        End Set
    End Property

    Public Property DiscountDays As Short
        Get
            DiscountDays = PBEGetShort(pbNum, m_EDiscountDaysOffset)
        End Get
        Set(value As Short)
            PBEPutShort(pbNum, m_EDiscountDaysOffset, value)
        End Set
    End Property

    Public Property DiscountGLAccountIndex As Integer
        Get
            DiscountGLAccountIndex = PBEGetInt(pbNum, m_EDiscountGLAccountIndexOffset)
        End Get
        Set(value As Integer)
            PBEPutInt(pbNum, m_EDiscountGLAccountIndexOffset, value)
        End Set
    End Property

    Public Property DiscountPercent As Double
        Get
            DiscountPercent = PBEGetDouble(pbNum, m_EDiscountPercentOffset)
        End Get
        Set(value As Double)
            PBEPutDouble(pbNum, m_EDiscountPercentOffset, value)
        End Set
    End Property

    Public Property DueAtEndOfMonth As Boolean
        Get
            DueAtEndOfMonth = PBEGetBool(pbNum, m_EDueAtEndOfMonthOffset)
        End Get
        Set(value As Boolean)
            PBEPutBool(pbNum, m_EDueAtEndOfMonthOffset, value)
        End Set
    End Property

    Public Property DueOnDayOfNextMonth As Boolean
        Get
            DueOnDayOfNextMonth = PBEGetBool(pbNum, m_EDueOnDayOfNextMonthOffset)
        End Get
        Set(value As Boolean)
            PBEPutBool(pbNum, m_EDueOnDayOfNextMonthOffset, value)
        End Set
    End Property

    ''' <summary>
    ''' Present from version 14 on; at offset 2 it follows the Short Index at 0, and
    ''' LastUpdateCounter starts 16 bytes later at 18.
    ''' </summary>
    Public Property GUID As String
        Get
            GUID = PBEGetGUID(pbNum, m_EGUIDOffset)
        End Get
        Set(value As String)
            PBEPutGUID(pbNum, m_EGUIDOffset, value)
        End Set
    End Property

    ''' <summary>
    ''' Offset 0 in every layout.
    ''' </summary>
    Public Property Index As Short
        Get
            Index = PBEGetShort(pbNum, m_EIndexOffset)
        End Get
        Set(value As Short)
            PBEPutShort(pbNum, m_EIndexOffset, value)
        End Set
    End Property

    ''' <summary>
    ''' Read and written as 9 characters; versions 8 to 10 are the only ones that give it -1.
    ''' </summary>
    Public Property Internal2 As String
        Get
            Internal2 = PBEGetString(pbNum, m_EInternal2Offset, 9)
        End Get
        Set(value As String)
            PBEPutString(pbNum, m_EInternal2Offset, value, 9)
        End Set
    End Property

    Public Property LastPONumber As String
        Get
            LastPONumber = PBEGetString(pbNum, m_ELastPONumberOffset, 21)
        End Get
        Set(value As String)
            PBEPutString(pbNum, m_ELastPONumberOffset, value, 21)
        End Set
    End Property

    Public Property LastUpdateCounter As Integer
        Get
            LastUpdateCounter = PBEGetInt(pbNum, m_ELastUpdateCounterOffset)
        End Get
        Set(value As Integer)
            PBEPutInt(pbNum, m_ELastUpdateCounterOffset, value)
        End Set
    End Property

    Public Property NetDueDays As Short
        Get
            NetDueDays = PBEGetShort(pbNum, m_ENetDueDaysOffset)
        End Get
        Set(value As Short)
            PBEPutShort(pbNum, m_ENetDueDaysOffset, value)
        End Set
    End Property

    Public Property NextCheck As String
        Get
            NextCheck = PBEGetString(pbNum, m_ENextCheckOffset, 21)
        End Get
        Set(value As String)
            PBEPutString(pbNum, m_ENextCheckOffset, value, 21)
        End Set
    End Property

    Public Property NextEmailPO As String
        Get
            NextEmailPO = PBEGetString(pbNum, m_ENextEmailPOOffset, 21)
        End Get
        Set(value As String)
            PBEPutString(pbNum, m_ENextEmailPOOffset, value, 21)
        End Set
    End Property

    ''' <summary>
    ''' Present only from version 15; version 14 and below set this offset and NextEmailPO's to -1.
    ''' </summary>
    Public Property NextTicket As String
        Get
            NextTicket = PBEGetString(pbNum, m_ENextTicketOffset, 21)
        End Get
        Set(value As String)
            PBEPutString(pbNum, m_ENextTicketOffset, value, 21)
        End Set
    End Property

    ''' <summary>
    ''' Counts how many of the five 18-byte custom-field slots give True from PBEGetBool read at the
    ''' slot's first byte, i.e. at m_ECustomFieldEnabledOffset + 0, 18, 36, 54 and 72, so the result
    ''' lies between 0 and 5.
    ''' </summary>
    Public ReadOnly Property NLabels As Short
        Get
            Dim N, n2 As Short
            n2 = 0
            For N = 1 To 5
                If PBEGetBool(pbNum, m_ECustomFieldEnabledOffset + ((N - 1) * 18)) Then n2 = n2 + 1
            Next N
            NLabels = n2
        End Get
    End Property

    Public Property Prepaid As Boolean
        Get
            Prepaid = PBEGetBool(pbNum, m_EPrepaidOffset)
        End Get
        Set(value As Boolean)
            PBEPutBool(pbNum, m_EPrepaidOffset, value)
        End Set
    End Property

    ''' <summary>
    ''' Its offset is -1 below version 21; that value comes from the Select Case at the top of
    ''' SetOffsets.
    ''' </summary>
    Public Property RecentMethod As Integer
        Get
            RecentMethod = PBEGetInt(pbNum, m_ERecentMethodOffset)
        End Get
        Set(value As Integer)
            PBEPutInt(pbNum, m_ERecentMethodOffset, value)
        End Set
    End Property

    Public Property PurchaseAccountIndex As Integer
        Get
            PurchaseAccountIndex = PBEGetInt(pbNum, m_EPurchaseAccountIndexOffset)
        End Get
        Set(value As Integer)
            PBEPutInt(pbNum, m_EPurchaseAccountIndexOffset, value)
        End Set
    End Property

    ''' <summary>
    ''' DimWithinBounds is called with bounds 1 and m_ETailLength and then 1 is subtracted, so index
    ''' 1 maps to m_ETailOffset itself; for version 21, index 3949 reads 4167 + 3948 = 8115.
    ''' </summary>
    Public Property Tail(ByVal Index As Short) As Byte
        Get
            Dim IndexCopy As Short
            IndexCopy = DimWithinBounds(1, m_ETailLength, Index) - 1
            Tail = PBEGetByte(pbNum, m_ETailOffset + IndexCopy)
        End Get
        Set(value As Byte)
            Dim IndexCopy As Short
            IndexCopy = DimWithinBounds(1, m_ETailLength, Index) - 1
            PBEPutByte(pbNum, m_ETailOffset + IndexCopy, value)
        End Set
    End Property

    Public Property TermsChargeInterest As Boolean
        Get
            TermsChargeInterest = PBEGetBool(pbNum, m_ETermsChargeInterestOffset)
        End Get
        Set(value As Boolean)
            PBEPutBool(pbNum, m_ETermsChargeInterestOffset, value)
        End Set
    End Property

    Public Property WriteCheckCashAccountIndex As Integer
        Get
            WriteCheckCashAccountIndex = PBEGetInt(pbNum, m_EWriteCheckCashAccountIndexOffset)
        End Get
        Set(value As Integer)
            PBEPutInt(pbNum, m_EWriteCheckCashAccountIndexOffset, value)
        End Set
    End Property

    ''' <summary>
    ''' Picks a layout by descending version thresholds (19, 17, 16, 14, 13, 11, 8, then everything
    ''' lower), and each branch assigns every offset field except m_ERecentMethodOffset; versions
    ''' between thresholds, such as 18 or 20, use the layout of the next lower threshold.
    ''' </summary>
    Private Sub SetOffsets()
        ' Runs before the If chain because only the version 19 branch assigns
        ' m_ERecentMethodOffset, and only for 21 and later; every lower version keeps the -1 set
        ' here, while version 21 takes the empty Case and gets 4163 below.
        Select Case dDBVer
            Case Is >= 21
            Case Else
                m_ERecentMethodOffset = -1
        End Select

        If dDBVer >= 19 Then
            m_EIndexOffset = 0
            m_EGUIDOffset = 2
            m_ELastUpdateCounterOffset = 18
            m_EAPAccountIndexOffset = 3811
            m_ECashAccountIndexOffset = 3815
            m_EWriteCheckCashAccountIndexOffset = 3819
            m_EDiscountGLAccountIndexOffset = 3823
            m_VersionOffset = 3827
            m_LengthOffset = 3899
            m_ENextCheckOffset = 3900
            m_ENetDueDaysOffset = 3941
            m_EDiscountDaysOffset = 3943
            m_EDiscountPercentOffset = 3945
            m_ECreditLimitOffset = 3965
            m_ETermsChargeInterestOffset = 3985
            m_ECODOffset = 3986
            m_EPrepaidOffset = 3987
            m_EDueOnDayOfNextMonthOffset = 3988
            m_EDueAtEndOfMonthOffset = 3989
            m_EInternal2Offset = 3990
            m_ELastPONumberOffset = 4006
            m_ECustomFieldEnabledOffset = 4027
            m_EPurchaseAccountIndexOffset = 4117
            m_ENextTicketOffset = 4121
            m_ENextEmailPOOffset = 4142
            ' Version 21 places the Integer RecentMethod at 4163, so the tail starts 4 bytes later
            ' at 4167 and its length changes from 3698 to 3949.
            If dDBVer >= 21 Then
                m_ERecentMethodOffset = 4163
                m_ETailOffset = 4167
                m_ETailLength = 3949
            Else
                m_ETailOffset = 4163
                m_ETailLength = 3698
            End If
        ElseIf dDBVer >= 17 Then
            ' From the AP account index through the tail, each offset here is the version 14 value
            ' plus 3108, e.g. 4813 becomes 7921 and 5149 becomes 8257.
            m_EIndexOffset = 0
            m_EGUIDOffset = 2
            m_ELastUpdateCounterOffset = 18
            m_EAPAccountIndexOffset = 7921
            m_ECashAccountIndexOffset = 7925
            m_EWriteCheckCashAccountIndexOffset = 7929
            m_EDiscountGLAccountIndexOffset = 7933
            m_VersionOffset = 7937
            m_LengthOffset = 8009
            m_ENextCheckOffset = 8010
            m_ENetDueDaysOffset = 8051
            m_EDiscountDaysOffset = 8053
            m_EDiscountPercentOffset = 8055
            m_ECreditLimitOffset = 8067
            m_ETermsChargeInterestOffset = 8079
            m_ECODOffset = 8080
            m_EPrepaidOffset = 8081
            m_EDueOnDayOfNextMonthOffset = 8082
            m_EDueAtEndOfMonthOffset = 8083
            m_EInternal2Offset = 8091
            m_ELastPONumberOffset = 8100
            m_ECustomFieldEnabledOffset = 8121
            m_EPurchaseAccountIndexOffset = 8211
            m_ENextTicketOffset = 8215
            m_ENextEmailPOOffset = 8236
            m_ETailOffset = 8257
            m_ETailLength = 3306
        ElseIf dDBVer >= 16 Then
            ' From the AP account index through the tail, each offset is the version 14 value plus
            ' 2088, e.g. 5149 becomes 7237, and the tail length stays 3389.
            m_EIndexOffset = 0
            m_EGUIDOffset = 2
            m_ELastUpdateCounterOffset = 18
            m_EAPAccountIndexOffset = 6901
            m_ECashAccountIndexOffset = 6905
            m_EWriteCheckCashAccountIndexOffset = 6909
            m_EDiscountGLAccountIndexOffset = 6913
            m_VersionOffset = 6917
            m_LengthOffset = 6989
            m_ENextCheckOffset = 6990
            m_ENetDueDaysOffset = 7031
            m_EDiscountDaysOffset = 7033
            m_EDiscountPercentOffset = 7035
            m_ECreditLimitOffset = 7047
            m_ETermsChargeInterestOffset = 7059
            m_ECODOffset = 7060
            m_EPrepaidOffset = 7061
            m_EDueOnDayOfNextMonthOffset = 7062
            m_EDueAtEndOfMonthOffset = 7063
            m_EInternal2Offset = 7071
            m_ELastPONumberOffset = 7080
            m_ECustomFieldEnabledOffset = 7101
            m_EPurchaseAccountIndexOffset = 7191
            m_ENextTicketOffset = 7195
            m_ENextEmailPOOffset = 7216
            m_ETailOffset = 7237
            m_ETailLength = 3389
        ElseIf dDBVer >= 14 Then
            ' From the AP account index through PurchaseAccountIndex, each offset is 20 higher
            ' than in the version 13 layout (e.g. 4793 becomes 4813), because this layout adds the
            ' GUID at 2 and LastUpdateCounter at 18.
            m_EIndexOffset = 0
            m_EGUIDOffset = 2
            m_ELastUpdateCounterOffset = 18
            m_EAPAccountIndexOffset = 4813
            m_ECashAccountIndexOffset = 4817
            m_EWriteCheckCashAccountIndexOffset = 4821
            m_EDiscountGLAccountIndexOffset = 4825
            m_VersionOffset = 4829
            m_LengthOffset = 4901
            m_ENextCheckOffset = 4902
            m_ENetDueDaysOffset = 4943
            m_EDiscountDaysOffset = 4945
            m_EDiscountPercentOffset = 4947
            m_ECreditLimitOffset = 4959
            m_ETermsChargeInterestOffset = 4971
            m_ECODOffset = 4972
            m_EPrepaidOffset = 4973
            m_EDueOnDayOfNextMonthOffset = 4974
            m_EDueAtEndOfMonthOffset = 4975
            m_EInternal2Offset = 4983
            m_ELastPONumberOffset = 4992
            m_ECustomFieldEnabledOffset = 5013
            m_EPurchaseAccountIndexOffset = 5103
            ' Version 14 leaves the two 21-character fields at -1 but still starts the tail at
            ' 5149 = 5107 + 21 + 21, the same place as version 15.
            If dDBVer >= 15 Then
                m_ENextTicketOffset = 5107
                m_ENextEmailPOOffset = 5128
            Else
                m_ENextTicketOffset = -1
                m_ENextEmailPOOffset = -1
            End If
            m_ETailOffset = 5149
            m_ETailLength = 3389
        ElseIf dDBVer >= 13 Then
            m_EIndexOffset = 0
            m_EGUIDOffset = -1
            m_ELastUpdateCounterOffset = -1
            m_EAPAccountIndexOffset = 4793
            m_ECashAccountIndexOffset = 4797
            m_EWriteCheckCashAccountIndexOffset = 4801
            m_EDiscountGLAccountIndexOffset = 4805
            m_VersionOffset = 4809
            m_LengthOffset = 4881
            m_ENextCheckOffset = 4882
            m_ENetDueDaysOffset = 4923
            m_EDiscountDaysOffset = 4925
            m_EDiscountPercentOffset = 4927
            m_ECreditLimitOffset = 4939
            m_ETermsChargeInterestOffset = 4951
            m_ECODOffset = 4952
            m_EPrepaidOffset = 4953
            m_EDueOnDayOfNextMonthOffset = 4954
            m_EDueAtEndOfMonthOffset = 4955
            m_EInternal2Offset = 4963
            m_ELastPONumberOffset = 4972
            m_ECustomFieldEnabledOffset = 4993
            m_EPurchaseAccountIndexOffset = 5083
            m_ENextTicketOffset = -1
            m_ENextEmailPOOffset = -1
            m_ETailOffset = 5087
            m_ETailLength = 3431
        ElseIf dDBVer >= 11 Then
            ' The account indexes are consecutive Integers at 2, 6, 10 and 14, directly after the
            ' Short Index at 0, and the aging slots follow at 18.
            m_EIndexOffset = 0
            m_EGUIDOffset = -1
            m_ELastUpdateCounterOffset = -1
            m_EAPAccountIndexOffset = 2
            m_ECashAccountIndexOffset = 6
            m_EWriteCheckCashAccountIndexOffset = 10
            m_EDiscountGLAccountIndexOffset = 14
            m_VersionOffset = 18
            m_LengthOffset = 90
            m_ENextCheckOffset = 91
            m_ENetDueDaysOffset = 132
            m_EDiscountDaysOffset = 134
            m_EDiscountPercentOffset = 136
            m_ECreditLimitOffset = 144
            m_ETermsChargeInterestOffset = 152
            m_ECODOffset = 153
            m_EPrepaidOffset = 154
            m_EDueOnDayOfNextMonthOffset = 155
            m_EDueAtEndOfMonthOffset = 156
            m_EInternal2Offset = 164
            m_ELastPONumberOffset = 173
            m_ECustomFieldEnabledOffset = 194
            m_EPurchaseAccountIndexOffset = 284
            m_ENextTicketOffset = -1
            m_ENextEmailPOOffset = -1
            m_ETailOffset = 288
            m_ETailLength = 2778
        ElseIf dDBVer >= 8 Then
            ' This layout covers versions 8 to 10. It has no account indexes, TermsChargeInterest,
            ' PurchaseAccountIndex or Internal2.
            m_EIndexOffset = 0
            m_EGUIDOffset = -1
            m_ELastUpdateCounterOffset = -1
            m_EAPAccountIndexOffset = -1
            m_ECashAccountIndexOffset = -1
            m_EWriteCheckCashAccountIndexOffset = -1
            m_EDiscountGLAccountIndexOffset = -1
            m_VersionOffset = 66
            m_LengthOffset = 138
            m_ENextCheckOffset = 139
            m_ENetDueDaysOffset = 180
            m_EDiscountDaysOffset = 182
            m_EDiscountPercentOffset = 184
            m_ECreditLimitOffset = 192
            m_ETermsChargeInterestOffset = -1
            m_ECODOffset = 201
            m_EPrepaidOffset = 202
            m_EDueOnDayOfNextMonthOffset = 203
            m_EDueAtEndOfMonthOffset = 204
            m_ELastPONumberOffset = 205
            m_EInternal2Offset = -1
            m_ECustomFieldEnabledOffset = 221
            m_EPurchaseAccountIndexOffset = -1
            m_ENextTicketOffset = -1
            m_ENextEmailPOOffset = -1
            ' This branch and the final Else share tail offset 348 and length 4194; only the
            ' fields from the aging slots to the custom fields move.
            m_ETailOffset = 348
            m_ETailLength = 4194
        Else
            ' Any version below 8, including 0, lands here; unlike versions 8 to 10 this layout
            ' has Internal2, at 212, and puts LastPONumber at 206 after the due flags.
            m_EIndexOffset = 0
            m_EGUIDOffset = -1
            m_ELastUpdateCounterOffset = -1
            m_EAPAccountIndexOffset = -1
            m_ECashAccountIndexOffset = -1
            m_EWriteCheckCashAccountIndexOffset = -1
            m_EDiscountGLAccountIndexOffset = -1
            m_VersionOffset = 50
            m_LengthOffset = 122
            m_ENextCheckOffset = 123
            m_ENetDueDaysOffset = 166
            m_EDiscountDaysOffset = 168
            m_EDiscountPercentOffset = 170
            m_ECreditLimitOffset = 178
            m_ETermsChargeInterestOffset = -1
            m_ECODOffset = 187
            m_EPrepaidOffset = 188
            m_EDueOnDayOfNextMonthOffset = 189
            m_EDueAtEndOfMonthOffset = 190
            m_ELastPONumberOffset = 206
            m_EInternal2Offset = 212
            m_ECustomFieldEnabledOffset = 227
            m_EPurchaseAccountIndexOffset = -1
            m_ENextTicketOffset = -1
            m_ENextEmailPOOffset = -1
            m_ETailOffset = 348
            m_ETailLength = 4194
        End If
    End Sub

End Class
