''' <summary>
''' Exposes one numbered record through COM as typed properties, reading and writing each field
''' through the PB_ helper routines. Each call passes the number kept in pb and a per-field offset.
''' Call Initialize first: it stores the number, reads that record header's RevNum into RV, and has
''' LoadRev fill every offset field with the layout for that revision. Until Initialize succeeds, pb
''' and all offsets keep their default of 0, so every property would address offset 0. String
''' properties pass a maximum width that matches the gap to the next field's offset. CCNumber also
''' passes its text through Base64Codec on the way in and out.
''' </summary>
<ComClass(UPSInfo.ClassId, UPSInfo.InterfaceId, UPSInfo.EventsId)> _
Public Class UPSInfo
    ''' <summary>
    ''' ComClass uses these three GUID strings as the COM class, interface and events identities.
    ''' COM clients bind to these values, so changing any of them gives the class a new identity.
    ''' </summary>
    Public Const ClassId As String = "c8fcf7b4-089a-40e5-bde1-f4fecd949751"
    Public Const InterfaceId As String = "20c44bf7-1a20-41c0-a967-dee231965d98"
    Public Const EventsId As String = "5361d472-d8e1-4334-a010-655ccdcde5cd"

#Region "Constructor"
#Region " Constructor     "
''' <summary>
''' ComClass requires a public parameterless constructor. No setup is done here, so the object
''' cannot be used until Initialize is called.
''' </summary>
Public Sub New()
 End Sub
#End Region      ' of Constructor

#End Region      ' of Constructor

#Region " Initialize        "
''' <summary>
''' Holds the number given to Initialize and is passed as the first argument to every PB_ call in
''' this class. It is assigned before the sign check, so a rejected negative number is still kept
''' here.
''' </summary>
Dim pb As Short

''' <summary>
''' Returns False without loading offsets when pbNumber is negative; otherwise it returns True after
''' RV and the offset table are set. Offsets are computed once, from the revision read during this
''' call.
''' </summary>
Public Function Initialize(pbNumber As Short) As Boolean
    pb = pbNumber

    If pb < 0 Then Return False

    ' The revision must be read before LoadRev, because LoadRev branches on RV to choose the
    ' layout.
    RV = PB_Header(pb).RevNum

    Call LoadRev()

    Return True
End Function
#End Region      ' of Initialize

#Region " Clear Record Method"
''' <summary>
''' Delegates entirely to PB_ClearRecord for the current pb. No value is assigned to the Short
''' result, so it comes back as 0.
''' </summary>
Public Function ClearRecord() As Short
    Call PB_ClearRecord(pb)
End Function
#End Region      ' of Clear Record Method

#Region "Account Number"
    ''' <summary>
    ''' Width 19 matches the layout's slot for this field. In the revision 14 layout, AC is 545 and
    ''' UseBAddr is 564, a gap of 19.
    ''' </summary>
    Public Property AccountNumber() As String
        Get
            Return(PB_GetAString(pb,AC,19))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,AC,value,19)
    End Set
    End Property
#End Region ' of Account Number

#Region "Billing Address 1"
    Public Property BillingAddress1() As String
        Get
            Return(PB_GetAString(pb,BA1,36))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,BA1,value,36)
    End Set
    End Property
#End Region ' of Billing Address 1

#Region "Billing Address 2"
    Public Property BillingAddress2() As String
        Get
            Return(PB_GetAString(pb,BA2,36))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,BA2,value,36)
    End Set
    End Property
#End Region ' of Billing Address 2

#Region "Billing City"
    Public Property BillingCity() As String
        Get
            Return(PB_GetAString(pb,BCity,31))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,BCity,value,31)
    End Set
    End Property
#End Region ' of Billing City

#Region "Billing Country"
    Public Property BillingCountry() As String
        Get
            ' Width 4 matches the country slot. For example, CoCtry is 156 and CoEmail is 160.
            Return(PB_GetAString(pb,BCtry,4))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,BCtry,value,4)
    End Set
    End Property
#End Region ' of Billing Country

#Region "Billing Fax Number"
    Public Property BillingFaxNumber() As String
        Get
            Return(PB_GetAString(pb,BFax,21))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,BFax,value,21)
    End Set
    End Property
#End Region ' of Billing Fax Number

#Region "Billing Name"
    Public Property BillingName() As String
        Get
            Return(PB_GetAString(pb,BName,36))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,BName,value,36)
    End Set
    End Property
#End Region ' of Billing Name

#Region "Billing Phone Number"
    Public Property BillingPhoneNumber() As String
        Get
            Return(PB_GetAString(pb,BPhone,21))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,BPhone,value,21)
    End Set
    End Property
#End Region ' of Billing Phone Number

#Region "Billing State"
    Public Property BillingState() As String
        Get
            Return(PB_GetAString(pb,BState,6))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,BState,value,6)
    End Set
    End Property
#End Region ' of Billing State

#Region "Billing ZIP Code"
    Public Property BillingZIP() As String
        Get
            Return(PB_GetAString(pb,BZIP,11))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,BZIP,value,11)
    End Set
    End Property
#End Region ' of Billing ZIP Code

#Region "Credit Card Expire"
    ''' <summary>
    ''' At revision 18 and above, CCExp is set to -1, so this property has no slot assigned in that
    ''' layout.
    ''' </summary>
    Public Property CCExpireDate() As DateTime
        Get
            Return PB_GetDateTime(pb,CCExp)
        End Get
        Set(value as DateTime)
            Call PB_SetDateTime(pb,CCExp,value)
        End Set
    End property
#End Region ' of Credit Card Expire

#Region "Credit Card Num"
    ''' <summary>
    ''' The stored text is the Base64Codec encoding, so the 31 width applies to the encoded string,
    ''' not to the card number the caller passes. At revision 18 and above, CCNum is -1.
    ''' </summary>
    Public Property CCNumber() As String
        Get
            Return(Base64Codec.Decode(PB_GetAString(pb,CCNum,31)))
            End Get
                Set(value as string)
                Call PB_SetAString(pb,CCNum,Base64Codec.Encode(value),31)
            End Set
    End Property
#End Region ' of Credit Card Number

#Region "Credit Card Type"
    ''' <summary>
    ''' Integer fields take four offset units. In the revision 14 layout, CCTypeOfs is 770 and CCNum
    ''' is 774.
    ''' </summary>
    Public Property CCType() As Integer
        Get
            Return(PB_GetInteger(pb,CCTypeOfs))
            End Get
            Set(value As Integer)
            Call PB_SetInteger(pb,CCTypeOfs,value)
            End Set
    End Property
#End Region ' of Credit Card Type

#Region "Close AMPM"
    ''' <summary>
    ''' Short fields take two offset units each. In the revision 18 layout, CloHr, CloMin, CloSec
    ''' and CloAMPM sit at 937, 939, 941 and 943.
    ''' </summary>
    Public Property CloseAMPM() As Short
        Get
            Return(PB_GetShort(pb,CloAMPM))
            End Get
                Set(value As Short)
                Call PB_SetShort(pb,CloAMPM,value)
            End Set
    End Property
#End Region ' of Close AMPM

#Region "Close Hour"
    Public Property CloseHour() As Short
        Get
            Return(PB_GetShort(pb,CloHr))
            End Get
                Set(value As Short)
                Call PB_SetShort(pb,CloHr,value)
            End Set
    End Property
#End Region ' of Close Hour

#Region "Close Minute"
    Public Property CloseMinute() As Short
        Get
            Return(PB_GetShort(pb,CloMin))
            End Get
                Set(value As Short)
                Call PB_SetShort(pb,CloMin,value)
            End Set
    End Property
#End Region ' of Close Minute

#Region "Close Second"
    Public Property CloseSecond() As Short
        Get
            Return(PB_GetShort(pb,CloSec))
            End Get
                Set(value As Short)
                Call PB_SetShort(pb,CloSec,value)
            End Set
    End Property
#End Region ' of Close Second

#Region "Company Address 1"
    Public Property CompanyAddress1() As String
        Get
            Return(PB_GetAString(pb,CoAddr1,36))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,CoAddr1,value,36)
    End Set
    End Property
#End Region ' of Company Address 1

#Region "Company Address 2"
    Public Property CompanyAddress2() As String
        Get
            Return(PB_GetAString(pb,CoAddr2,36))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,CoAddr2,value,36)
    End Set
    End Property
#End Region ' of Company Address 2

#Region "Company City"
    Public Property CompanyCity() As String
        Get
            Return(PB_GetAString(pb,CoCity,31))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,CoCity,value,31)
    End Set
    End Property
#End Region ' of Company City

#Region "Company Country"
    Public Property CompanyCountry() As String
        Get
            Return(PB_GetAString(pb,CoCtry,4))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,CoCtry,value,4)
    End Set
    End Property
#End Region ' of Company Country

#Region "Company Email"
    Public Property CompanyEmail() As String
        Get
            Return(PB_GetAString(pb,CoEmail,51))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,CoEmail,value,51)
    End Set
    End Property
#End Region ' of Company Email

#Region "Company Fax Number"
    Public Property CompanyFaxNumber() As String
        Get
            Return(PB_GetAString(pb,CoFax,21))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,CoFax,value,21)
    End Set
    End Property
#End Region ' of Company Fax Number

#Region "Company Name"
    Public Property CompanyName() As String
        Get
            Return(PB_GetAString(pb,CoName,36))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,CoName,value,36)
    End Set
    End Property
#End Region ' of Company Name

#Region "Company Phone Number"
    Public Property CompanyPhoneNumber() As String
        Get
            Return(PB_GetAString(pb,CoPhone,21))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,CoPhone,value,21)
    End Set
    End Property
#End Region ' of Company Phone Number

#Region "Company State"
    Public Property CompanyState() As String
        Get
            Return(PB_GetAString(pb,CoState,6))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,CoState,value,6)
    End Set
    End Property
#End Region ' of Company State

#Region "Company ZIP Code"
    Public Property CompanyZIP() As String
        Get
            Return(PB_GetAString(pb,CoZIP,11))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,CoZIP,value,11)
    End Set
    End Property
#End Region ' of Company ZIP Code

#Region "Contact Record Number"
    Public Property ContactRecNum() As Integer
        Get
            Return(PB_GetInteger(pb,ContactRecNumOfs))
            End Get
            Set(value As Integer)
            Call PB_SetInteger(pb,ContactRecNumOfs,value)
            End Set
    End Property
#End Region ' of Contact Record Number

#Region "Customer Class"
    Public Property CustomerClass() As Integer
        Get
            Return(PB_GetInteger(pb,CustClass))
            End Get
            Set(value As Integer)
            Call PB_SetInteger(pb,CustClass,value)
            End Set
    End Property
#End Region ' of Customer Class

#Region "Employee Record Number"
    Public Property EmployeeRecNum() As Integer
        Get
            Return(PB_GetInteger(pb,EmpRecNum))
            End Get
            Set(value As Integer)
            Call PB_SetInteger(pb,EmpRecNum,value)
            End Set
    End Property
#End Region ' of Employee Record Number

#Region "FEIN"
    Public Property FEIN() As String
        Get
            Return(PB_GetAString(pb,FEINOfs,16))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,FEINOfs,value,16)
    End Set
    End Property
#End Region ' of FEIN

#Region "GUID"
    ''' <summary>
    ''' GUIDOfs is 525 at revision 14 and above, which gives a 16-unit slot before 541. Below
    ''' revision 14 it is -2, and no GUID slot exists in that layout.
    ''' </summary>
    Public Property GUID() As String
        Get
            Return(PB_GetGUID(pb,GUIDOfs))
            End Get
    Set(value As String)
        Call PB_SetGUID(pb,GUIDOfs,value)
    End Set
    End Property
#End Region ' of GUID

#Region "Last Update Counter"
    ''' <summary>
    ''' Below revision 14, UpCnt is -1, so this counter has a slot only in the revision 14 and 18
    ''' layouts.
    ''' </summary>
    Public Property LastUpdateCounter() As Integer
        Get
            Return(PB_GetInteger(pb,UpCnt))
            End Get
                Set(value As Integer)
                Call PB_SetInteger(pb,UpCnt,value)
            End Set
    End Property
#End Region ' of Last Update Counter

#Region "License Number"
    Public Property LicenseNumber() As String
        Get
            Return(PB_GetAString(pb,LicNum,50))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,LicNum,value,50)
    End Set
    End Property
#End Region ' of License Number

#Region "Next Shipment Number"
    Public Property NextShipmentNumber() As String
        Get
            Return(PB_GetAString(pb,NxtShipNum,21))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,NxtShipNum,value,21)
    End Set
    End Property
#End Region ' of Next Shipment Number

#Region "Password"
    Public Property Password() As String
        Get
            Return(PB_GetAString(pb,Pswd,50))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,Pswd,value,50)
    End Set
    End Property
#End Region ' of Password

#Region "Pickup Floor"
    Public Property PickupFloor() As String
        Get
            Return(PB_GetAString(pb,PickupFloorOfs,4))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,PickupFloorOfs,value,4)
    End Set
    End Property
#End Region ' of Pickup Floor

#Region "Pickup Room"
    Public Property PickupRoom() As String
        Get
            Return(PB_GetAString(pb,PickupRoomOfs,9))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,PickupRoomOfs,value,9)
    End Set
    End Property
#End Region ' of Pickup Room

#Region "Pickup Type"
    Public Property PickupType() As Integer
        Get
            Return(PB_GetInteger(pb,PickupTypeOfs))
            End Get
            Set(value As Integer)
            Call PB_SetInteger(pb,PickupTypeOfs,value)
            End Set
    End Property
#End Region ' of Pickup Type

#Region "Ready AMPM"
    Public Property ReadyAMPM() As Short
        Get
            Return(PB_GetShort(pb,ReadyAMPMOfs))
            End Get
                Set(value As Short)
                Call PB_SetShort(pb,ReadyAMPMOfs,value)
            End Set
    End Property
#End Region ' of Ready AMPM

#Region "Ready Hour"
    Public Property ReadyHour() As Short
        Get
            Return(PB_GetShort(pb,ReadyHr))
            End Get
                Set(value As Short)
                Call PB_SetShort(pb,ReadyHr,value)
            End Set
    End Property
#End Region ' of Ready Hour

#Region "Ready Minute"
    Public Property ReadyMinute() As Short
        Get
            Return(PB_GetShort(pb,ReadyMin))
            End Get
                Set(value As Short)
                Call PB_SetShort(pb,ReadyMin,value)
            End Set
    End Property
#End Region ' of Ready Minute

#Region "Ready Second"
    Public Property ReadySecond() As Short
        Get
            Return(PB_GetShort(pb,ReadySec))
            End Get
                Set(value As Short)
                Call PB_SetShort(pb,ReadySec,value)
            End Set
    End Property
#End Region ' of Ready Second

#Region "Use Account"
    ''' <summary>
    ''' At revision 18 and above, UseAcct is -1. In that layout AC starts at 541, where the flag
    ''' sits in the older layouts.
    ''' </summary>
    Public Property UseAccount() As Boolean
        Get
            Return(PB_GetBoolean(pb,UseAcct))
            End Get
                Set(value As Boolean)
                Call PB_SetBoolean(pb,UseAcct,value)
            End Set
    End Property
#End Region ' of Use Account

#Region "Use Billing Address"
    Public Property UseBillingAddress() As Boolean
        Get
            Return(PB_GetBoolean(pb,UseBAddr))
            End Get
                Set(value As Boolean)
                Call PB_SetBoolean(pb,UseBAddr,value)
            End Set
    End Property
#End Region ' of Use Billing Address

#Region "User ID"
    Public Property UserID() As String
        Get
            Return(PB_GetAString(pb,UID,50))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,UID,value,50)
    End Set
    End Property
#End Region ' of User ID

#Region "WebAddr"
    ''' <summary>
    ''' WebAddr is the last field in the shared prefix. Its 256-unit slot runs from 269 to 525,
    ''' where the revision-specific part of the layout begins.
    ''' </summary>
    Public Property WebAddr() As String
        Get
            Return(PB_GetAString(pb,WebAddrOfs,256))
            End Get
    Set(value As String)
        Call PB_SetAString(pb,WebAddrOfs,value,256)
    End Set
    End Property
#End Region ' of WebAddr

#Region "Macros and Offsets"
' ************************************************************************************
'                            offsets into PB record
' ************************************************************************************
Dim AC As Short
''' <summary>
''' Each offset field starts at 0 and is only meaningful after LoadRev has run.
''' </summary>
Dim BA1 As Short
Dim BA2 As Short
Dim BCity As Short
Dim BCtry As Short
Dim BFax As Short
Dim BName As Short
Dim BPhone As Short
Dim BState As Short
Dim BZIP As Short
Dim CCExp As Short
Dim CCNum As Short
Dim CCTypeOfs As Short
Dim CloAMPM As Short
Dim CloHr As Short
Dim CloMin As Short
Dim CloSec As Short
Dim CoAddr1 As Short
Dim CoAddr2 As Short
Dim CoCity As Short
Dim CoCtry As Short
Dim CoEmail As Short
Dim CoFax As Short
Dim CoName As Short
Dim CoPhone As Short
Dim CoState As Short
Dim CoZIP As Short
Dim ContactRecNumOfs As Short
Dim CustClass As Short
Dim EmpRecNum As Short
Dim FEINOfs As Short
Dim GUIDOfs As Short
Dim UpCnt As Short
Dim LicNum As Short
Dim NxtShipNum As Short
Dim Pswd As Short
Dim PickupFloorOfs As Short
Dim PickupRoomOfs As Short
Dim PickupTypeOfs As Short
Dim ReadyAMPMOfs As Short
Dim ReadyHr As Short
Dim ReadyMin As Short
Dim ReadySec As Short
Dim UseAcctPad As Short
Dim UseBAddrPad As Short
Dim UseAcct As Short
Dim UseBAddr As Short
Dim UID As Short
Dim WebAddrOfs As Short
#End Region ' of Macros and offsets

#Region "Revision Section"
' ************************************************************************************
'                                Revision Section
' ************************************************************************************

Dim RV As Double

''' <summary>
''' Assigns every offset field in two stages: first a prefix that is the same in all revisions, then
''' one of three layouts chosen by RV. Offsets are never computed from one another; each is written
''' out literally.
''' </summary>
Private Sub LoadRev()


        ' Company fields occupy the same positions in every revision. Their widths follow from the
        ' gaps: for example, 36 for the name (0 to 36) and 31 for the city (108 to 139).
        CoName = 0
        CoAddr1 = 36
        CoAddr2 = 72
        CoCity = 108
        CoState = 139
        CoZIP = 145
        CoCtry = 156
        CoEmail = 160
        CoPhone = 211
        CoFax = 232
        FEINOfs = 253
        WebAddrOfs = 269

    ' RV is a Double, so the thresholds are inclusive lower bounds. For example, 18.0 selects this
    ' branch, 15.5 selects the next one, and 13.9 falls to the last.
    If(RV >= 18.0) Then

            ' This layout drops the UseAcct flag and the three credit-card fields. For example,
            ' BFax 745 plus 21 reaches UID at 766, compared with 809 at revision 14. That
            ' difference of 43 is the 4-unit flag-and-pad gap plus the 4, 31 and 4 of CCType,
            ' CCNum and CCExp.
            GUIDOfs = 525
            UseAcct = -1
            AC = 541
            UseAcctPad = -1
            UseBAddr = 560
            UseBAddrPad = 561
            BName = 564
            BA1 = 600
            BA2 = 636
            BCity = 672
            BState = 703
            BZIP = 709
            BCtry = 720
            BPhone = 724
            BFax = 745
            ' A value of -1 here marks a field with no position in the revision 18 layout. The
            ' same marker appears for UseAcct above.
            CCTypeOfs = -1
            CCNum = -1
            CCExp = -1
            UID = 766
            Pswd = 816
            LicNum = 866
            PickupRoomOfs = 916
            PickupFloorOfs = 925
            ReadyHr = 929
            ReadyMin = 931
            ReadySec = 933
            ReadyAMPMOfs = 935
            CloHr = 937
            CloMin = 939
            CloSec = 941
            CloAMPM = 943
            EmpRecNum = 945
            ContactRecNumOfs = 949
            NxtShipNum = 953
            CustClass = 974
            PickupTypeOfs = 978
            ' UpCnt at 982 follows PickupTypeOfs 978 by four, the Integer width.
            UpCnt = 982

    ElseIf(RV >= 14.0) Then
            ' This layout is the revision 13 one shifted by 16, the width of the GUID slot that
            ' starts at 525. For example, UseAcct moves from 525 to 541, and BName from 552 to
            ' 568.
            GUIDOfs = 525
            UseAcct = 541
            UseAcctPad = 542
            AC = 545
            UseBAddr = 564
            UseBAddrPad = 565
            BName = 568
            BA1 = 604
            BA2 = 640
            BCity = 676
            BState = 707
            BZIP = 713
            BCtry = 724
            BPhone = 728
            BFax = 749
            ' Credit-card fields follow BFax: 749 plus 21 gives 770. CCNum then follows at 774,
            ' and CCExp at 774 plus 31 gives 805.
            CCTypeOfs = 770
            CCNum = 774
            CCExp = 805
            UID = 809
            Pswd = 859
            LicNum = 909
            PickupRoomOfs = 959
            PickupFloorOfs = 968
            ReadyHr = 972
            ReadyMin = 974
            ReadySec = 976
            ReadyAMPMOfs = 978
            CloHr = 980
            CloMin = 982
            CloSec = 984
            CloAMPM = 986
            EmpRecNum = 988
            ContactRecNumOfs = 992
            NxtShipNum = 996
            CustClass = 1017
            PickupTypeOfs = 1021
            UpCnt = 1025

    else ' rv <14
            ' There is no GUID slot in this layout, so the account flag starts right after the web
            ' address at 525.
            GUIDOfs = -2
            UseAcct = 525
            UseAcctPad = 526
            AC = 529
            UseBAddr = 548
            UseBAddrPad = 549
            BName = 552
            BA1 = 588
            BA2 = 624
            BCity = 660
            BState = 691
            BZIP = 697
            BCtry = 708
            BPhone = 712
            BFax = 733
            CCTypeOfs = 754
            CCNum = 758
            CCExp = 789
            UID = 793
            Pswd = 843
            LicNum = 893
            PickupRoomOfs = 943
            PickupFloorOfs = 952
            ReadyHr = 956
            ReadyMin = 960
            ReadySec = 962
            ReadyAMPMOfs = 964
            CloHr = 966
            CloMin = 968
            CloSec = 970
            CloAMPM = 972
            EmpRecNum = 974
            ContactRecNumOfs = 978
            NxtShipNum = 982
            CustClass = 1003
            PickupTypeOfs = 1007
            ' This layout has no update-counter slot, so LastUpdateCounter receives -1 as its
            ' offset.
            UpCnt = -1

    End If
End Sub

#End Region     ' of Revision Section

End Class
