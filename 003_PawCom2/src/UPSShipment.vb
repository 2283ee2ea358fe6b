' Exposes one shipment record of a fixed-layout binary file to COM clients as typed properties.
' Each getter and setter reads or writes bytes at a computed offset through the PB* helper
' routines, for the file number given to Initialize. Initialize must run first: it stores the file
' number, copies that file's revision from PBFiles, and then has InitializePositions choose the
' offset of every field for that revision, so one property can sit at different offsets in
' different files. Three layouts are chosen by revision (below 13, 13 up to 19, and 19 or above),
' and Boolean fields also switch between two pairs of routines at revision 21.2000202. Up to 50
' package slots are addressed as _PackageStart plus a field offset plus the zero-based slot index
' times _Recordlength, and ClearRecord blanks a record before its properties are set for a new
' write.
Option Explicit On
Imports System.Runtime.InteropServices

''' <summary>
''' The ComClass attribute registers the class for COM with the three ids below, and its public
''' methods and properties become the _UPSShipment interface that COM callers use.
''' </summary>
<ComClass(UPSShipment.ClassId, UPSShipment.InterfaceId, UPSShipment.EventsId)> _
Public Class UPSShipment

#Region "GUIDs"
    ''' <summary>
    ''' These fixed ids name the class, its interface and its events to COM, so COM callers bind to
    ''' them; changing any of them makes the class a different COM type to existing callers.
    ''' </summary>
    Public Const ClassId As String = "f0806c77-ab39-4ca0-b4ab-26967f7f48aa"
    Public Const InterfaceId As String = "e64c7747-8ff6-4061-acc6-32b720ea8d47"
    Public Const EventsId As String = "79ff4869-26f0-48fd-9f42-1ebfc822880c"
#End Region

    ''' <summary>
    ''' File number passed to every PB* call. Every property acts on whatever the PB* routines hold
    ''' for this number, so one instance serves one file at a time after Initialize.
    ''' </summary>
    Private dbNumber As Int16
    ''' <summary>
    ''' Revision copied once from PBFiles in Initialize. It selects the offsets in
    ''' InitializePositions and, at 21.2000202 or above, the newer Boolean routines. Because it is a
    ''' copied Double, a later change to the file's revision is not seen until Initialize runs
    ''' again.
    ''' </summary>
    Private fileRevision As Double

#Region "Implementation of public interface of _UPSShipment"

    ''' <summary>
    ''' Returns False for a negative file number and then leaves fileRevision and every offset as
    ''' they were. Otherwise it stores the revision before calling InitializePositions, because
    ''' every offset is chosen from it. There is no upper-bound check on the number here.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean
        ' initializes the class to point to the supplied file
        dbNumber = pbNumber         'file number passed in from the module level functions
        If dbNumber < 0 Then Return False
        ' Must come before InitializePositions, which branches on fileRevision; calling them in
        ' the other order would lay out the record for the previous or default revision.
        fileRevision = PBFiles(dbNumber).Revision
        InitializePositions()       'Initialize the recordlayout.
        Return True
    End Function
    ''' <summary>
    ''' Clears the record with PBClear, then writes 0 through PBWriteDouble into every Double field:
    ''' the six top-level amounts and the five Double fields of each of the 50 package slots. Those
    ''' fields then hold what PBWriteDouble stores for zero. Strings, integers, dates, times and
    ''' Booleans keep whatever PBClear left. The return value is always 0.
    ''' </summary>
    Public Function ClearRecord() As Short
        'Zeroises all the Varaiables of a record.
        'used in combination with the other "Write_" functins to create a new record for writing.
        PBClear(dbNumber)
        PBWriteDouble(dbNumber, _AmountPerPackage, 0)
        PBWriteDouble(dbNumber, _CODAmount, 0)
        PBWriteDouble(dbNumber, _HandlingCharge, 0)
        PBWriteDouble(dbNumber, _InvoiceLineTotal, 0)
        ' Idx 0 to 49 covers the same 50 package slots that the 1-based indexed properties reach,
        ' whose Index minus 1 equals Idx here.
        For Idx As Int16 = 0 To 49
            ' Slot address is _PackageStart + field offset + Idx * _Recordlength; at revision 19
            ' or above, Idx 2's height is at 973 + 26 + 2 * 159 = 1317.
            PBWriteDouble(dbNumber, _PackageStart + _PackageHeight + (Idx * _Recordlength), 0)
            PBWriteDouble(dbNumber, _PackageStart + _PackageLength + (Idx * _Recordlength), 0)
            PBWriteDouble(dbNumber, _PackageStart + _PackageValue + (Idx * _Recordlength), 0)
            PBWriteDouble(dbNumber, _PackageStart + _PackageWeight + (Idx * _Recordlength), 0)
            PBWriteDouble(dbNumber, _PackageStart + _PackageWidth + (Idx * _Recordlength), 0)
        Next
        PBWriteDouble(dbNumber, _PercentageOfTotal, 0)
        PBWriteDouble(dbNumber, _ShippingCharge, 0)
        Return 0
    End Function
    ''' <summary>
    ''' Offset fields like this one are set only by InitializePositions and are 0 until Initialize
    ''' succeeds, so a property used earlier reads or writes at offset 0.
    ''' </summary>
    Dim _AmountPerPackage As Int16
    ''' <summary>
    ''' The space a Double gets depends on the layout: 8 bytes below revision 13, 12 bytes from 13,
    ''' and 20 bytes from 19, as the gaps between neighbouring offsets show (692 to 712 at 19 or
    ''' above).
    ''' </summary>
    Public Property AmountPerPackage As Double
        Get
            Return PBReadDouble(dbNumber, _AmountPerPackage)
        End Get
        Set(value As Double)
            PBWriteDouble(dbNumber, _AmountPerPackage, value)
        End Set
    End Property
    Dim _BillToInvoice As Int16
    ''' <summary>
    ''' Like every top-level Boolean property here, getter and setter both use PBReadNewBoolean and
    ''' PBWriteNewBoolean when the revision is 21.2000202 or above, and the older pair otherwise.
    ''' Both sides apply the same test, so a value written is read back with the matching routine.
    ''' </summary>
    Public Property BillToInvoice() As Boolean
        Get
            If fileRevision >= 21.2000202 Then
                Return PBReadNewBoolean(dbNumber, _BillToInvoice)
            Else
                Return PBReadBoolean(dbNumber, _BillToInvoice)
            End If
        End Get
        Set(value As Boolean)
            If fileRevision >= 21.2000202 Then
                PBWriteNewBoolean(dbNumber, _BillToInvoice, value)
            Else
                PBWriteBoolean(dbNumber, _BillToInvoice, value)
            End If
        End Set
    End Property
    Dim _CashiersCheckOnly As Int16                                     '(Bool) Replay Ups must bbe given cashiers check or money order
    Public Property CashiersCheckOnly As Boolean
        Get
            If fileRevision >= 21.2000202 Then
                Return PBReadNewBoolean(dbNumber, _CashiersCheckOnly)
            Else
                Return PBReadBoolean(dbNumber, _CashiersCheckOnly)
            End If
        End Get
        Set(value As Boolean)
            If fileRevision >= 21.2000202 Then
                PBWriteNewBoolean(dbNumber, _CashiersCheckOnly, value)
            Else
                PBWriteBoolean(dbNumber, _CashiersCheckOnly, value)
            End If
        End Set
    End Property
    Dim _CloseAMPM As Int16
    ''' <summary>
    ''' The ready and close time parts are each a Short kept with PBReadTime and PBWriteTime, and
    ''' their offsets are 2 bytes apart in every layout.
    ''' </summary>
    Public Property CloseAMPM As Short
        Get
            Return PBReadTime(dbNumber, _CloseAMPM)
        End Get
        Set(value As Short)
            PBWriteTime(dbNumber, _CloseAMPM, value)
        End Set
    End Property
    Dim _CloseHour As Int16
    Public Property CloseHour As Short
        Get
            Return PBReadTime(dbNumber, _CloseHour)
        End Get
        Set(value As Short)
            PBWriteTime(dbNumber, _CloseHour, value)
        End Set
    End Property
    Dim _CloseMinute As Int16
    Public Property CloseMinute As Short
        Get
            Return PBReadTime(dbNumber, _CloseMinute)
        End Get
        Set(value As Short)
            PBWriteTime(dbNumber, _CloseMinute, value)
        End Set
    End Property
    Dim _CloseSecond As Int16
    Public Property CloseSecond As Short
        Get
            Return PBReadTime(dbNumber, _CloseSecond)
        End Get
        Set(value As Short)
            PBWriteTime(dbNumber, _CloseSecond, value)
        End Set
    End Property
    Dim _CODAmount As Int16                                             'Cash on delivery amount
    '(Curr) Cash on  delivery
    Public Property CODAmount As Double
        Get
            Return PBReadDouble(dbNumber, _CODAmount)
        End Get
        Set(value As Double)
            PBWriteDouble(dbNumber, _CODAmount, value)
        End Set
    End Property
    Dim _ContactName As Int16                                           'Name of the pickup contact that is at the location
    '(Str35)Pickup Contact Name
    Public Property ContactName As String
        Get
            ' The length 36 is the full gap from 885 to 921 at revision 19 or above, so the name
            ' fills its slot right up to ContactPhone.
            Return PBReadString(dbNumber, _ContactName, 36)
        End Get
        Set(value As String)
            PBWriteString(dbNumber, _ContactName, value, 36)
        End Set
    End Property
    Dim _ContactPhone As Int16                                          'Phone number of the pickup contact
    '(Str20)Pickup Contact Phone
    Public Property ContactPhone As String
        Get
            ' 921 + 21 = 942 is where this phone field ends at revision 19 or above.
            Return PBReadString(dbNumber, _ContactPhone, 21)
        End Get
        Set(value As String)
            PBWriteString(dbNumber, _ContactPhone, value, 21)
        End Set
    End Property
    Dim _DeliveryConfirmation As Int16
    ''' <summary>
    ''' Int32 fields use PBReadInt and PBWriteInt and take 4 bytes, as in 389 to 393 here.
    ''' </summary>
    Public Property DeliveryConfirmation As Int32
        Get
            Return PBReadInt(dbNumber, _DeliveryConfirmation)
        End Get
        Set(value As Int32)
            PBWriteInt(dbNumber, _DeliveryConfirmation, value)
        End Set
    End Property
    Dim _EmailOther As Int16
    Public Property EmailOther As Boolean
        Get
            If fileRevision >= 21.2000202 Then
                Return PBReadNewBoolean(dbNumber, _EmailOther)
            Else
                Return PBReadBoolean(dbNumber, _EmailOther)
            End If
        End Get
        Set(value As Boolean)
            If fileRevision >= 21.2000202 Then
                PBWriteNewBoolean(dbNumber, _EmailOther, value)
            Else
                PBWriteBoolean(dbNumber, _EmailOther, value)
            End If
        End Set
    End Property
    Dim _EmailReceiver As Int16
    Public Property EmailReceiver As Boolean
        Get
            If fileRevision >= 21.2000202 Then
                Return PBReadNewBoolean(dbNumber, _EmailReceiver)
            Else
                Return PBReadBoolean(dbNumber, _EmailReceiver)
            End If
        End Get
        Set(value As Boolean)
            If fileRevision >= 21.2000202 Then
                PBWriteNewBoolean(dbNumber, _EmailReceiver, value)
            Else
                PBWriteBoolean(dbNumber, _EmailReceiver, value)
            End If
        End Set
    End Property
    Dim _EmailShipper As Int16
    Public Property EmailShipper As Boolean
        Get
            If fileRevision >= 21.2000202 Then
                Return PBReadNewBoolean(dbNumber, _EmailShipper)
            Else
                Return PBReadBoolean(dbNumber, _EmailShipper)
            End If
        End Get
        Set(value As Boolean)
            If fileRevision >= 21.2000202 Then
                PBWriteNewBoolean(dbNumber, _EmailShipper, value)
            Else
                PBWriteBoolean(dbNumber, _EmailShipper, value)
            End If
        End Set
    End Property
    Dim _GUID As Int16
    ''' <summary>
    ''' Kept with PBReadUnique and PBWriteUnique in the 16 bytes from 369 to 385, the same place in
    ''' both layouts, and handed to COM callers as a String.
    ''' </summary>
    Public Property GUID As String
        Get
            Return PBReadUnique(dbNumber, _GUID)
        End Get
        Set(value As String)
            PBWriteUnique(dbNumber, _GUID, value)
        End Set
    End Property
    Dim _HandlingCharge As Int16                                        '(Curr) Handling charges for this shipment
    Public Property HandlingCharge As Double
        Get
            Return PBReadDouble(dbNumber, _HandlingCharge)
        End Get
        Set(value As Double)
            PBWriteDouble(dbNumber, _HandlingCharge, value)
        End Set
    End Property
    Dim _HasAmountPerPackage As Int16
    Public Property HasAmountPerPackage As Boolean
        Get
            If fileRevision >= 21.2000202 Then
                Return PBReadNewBoolean(dbNumber, _HasAmountPerPackage)
            Else
                Return PBReadBoolean(dbNumber, _HasAmountPerPackage)
            End If
        End Get
        Set(value As Boolean)
            If fileRevision >= 21.2000202 Then
                PBWriteNewBoolean(dbNumber, _HasAmountPerPackage, value)
            Else
                PBWriteBoolean(dbNumber, _HasAmountPerPackage, value)
            End If
        End Set
    End Property
    Dim _HasHandlingCharge As Int16
    Public Property HasHandlingCharge As Boolean
        Get
            If fileRevision >= 21.2000202 Then
                Return PBReadNewBoolean(dbNumber, _HasHandlingCharge)
            Else
                Return PBReadBoolean(dbNumber, _HasHandlingCharge)
            End If
        End Get
        Set(value As Boolean)
            If fileRevision >= 21.2000202 Then
                PBWriteNewBoolean(dbNumber, _HasHandlingCharge, value)
            Else
                PBWriteBoolean(dbNumber, _HasHandlingCharge, value)
            End If
        End Set
    End Property
    Dim _HasInvoiceLineTotal As Int16                                   'True only if a shipment has the origional invoice, their could be one in each shipment
    '(Bool)  This shipment has the origional invoice (Only if all lines are in this shipment)
    Public Property HasInvoiceLineTotal As Boolean
        Get
            If fileRevision >= 21.2000202 Then
                Return PBReadNewBoolean(dbNumber, _HasInvoiceLineTotal)
            Else
                Return PBReadBoolean(dbNumber, _HasInvoiceLineTotal)
            End If
        End Get
        Set(value As Boolean)
            If fileRevision >= 21.2000202 Then
                PBWriteNewBoolean(dbNumber, _HasInvoiceLineTotal, value)
            Else
                PBWriteBoolean(dbNumber, _HasInvoiceLineTotal, value)
            End If
        End Set
    End Property
    Dim _InvoiceLineTotal As Int16                                      '(Curr) The charge for the lines on the invoice
    Public Property InvoiceLineTotal As Double
        Get
            Return PBReadDouble(dbNumber, _InvoiceLineTotal)
        End Get
        Set(value As Double)
            PBWriteDouble(dbNumber, _InvoiceLineTotal, value)
        End Set
    End Property
    Dim _InvoiceNum As Int16                                            '(Str21)The Origional invoice number
    Public Property InvoiceNum As String
        Get
            ' The 21 bytes run from 319 to 340 at revision 19 or above. Below 19 the field starts
            ' at 323 but still ends at 344, because PostOrder comes before it there.
            Return PBReadString(dbNumber, _InvoiceNum, 21)
        End Get
        Set(value As String)
            PBWriteString(dbNumber, _InvoiceNum, value, 21)
        End Set
    End Property
    Dim _IsCOD As Int16
    Public Property IsCOD() As Boolean
        Get
            If fileRevision >= 21.2000202 Then
                Return PBReadNewBoolean(dbNumber, _IsCOD)
            Else
                Return PBReadBoolean(dbNumber, _IsCOD)
            End If
        End Get
        Set(value As Boolean)
            If fileRevision >= 21.2000202 Then
                PBWriteNewBoolean(dbNumber, _IsCOD, value)
            Else
                PBWriteBoolean(dbNumber, _IsCOD, value)
            End If
        End Set
    End Property
    Dim _LastUpdateCounter As Int16
    Public Property LastUpdateCounter As Int32
        Get
            Return PBReadInt(dbNumber, _LastUpdateCounter)
        End Get
        Set(value As Int32)
            PBWriteInt(dbNumber, _LastUpdateCounter, value)
        End Set
    End Property
    Dim _MorePackages As Int16
    ''' <summary>
    ''' ComVisible(False) keeps this indexed property out of the COM interface, so only .NET callers
    ''' reach the 150 extra 160-byte text slots. Index is 1-based and goes through PBArrayCheck
    ''' before use.
    ''' </summary>
    <ComVisible(False)> _
    Public Property MorePackages(ByVal Index As Int16) As String
        Get
            Const ArrayMin As Int16 = 1
            Const ArrayMax As Int16 = 150
            Dim mIdx = PBArrayCheck(ArrayMin, ArrayMax, Index)
            ' Slot n starts (n - 1) * 160 bytes after _MorePackages. Slot 150 starts 23840 bytes
            ' in, so the whole block spans 24000 bytes.
            Return PBReadString(dbNumber, (_MorePackages + ((mIdx - 1) * 160)), 160)
        End Get
        Set(value As String)
            Const ArrayMin As Int16 = 1
            Const ArrayMax As Int16 = 150
            Dim mIdx = PBArrayCheck(ArrayMin, ArrayMax, Index)
            PBWriteString(dbNumber, (_MorePackages + ((mIdx - 1) * 160)), value, 160)
        End Set
    End Property
    Dim _NumberOfEmailAddrs As Int16
    Public Property NumberOfEmailAddrs As Int32
        Get
            Return PBReadInt(dbNumber, _NumberOfEmailAddrs)
        End Get
        Set(value As Int32)
            PBWriteInt(dbNumber, _NumberOfEmailAddrs, value)
        End Set
    End Property
    Dim _NumberOfPackages As Int16
    ''' <summary>
    ''' Nothing in this class ties this count to the 50 package slots; it is stored and returned
    ''' like any other Int32.
    ''' </summary>
    Public Property NumberOfPackages As Int32
        Get
            Return PBReadInt(dbNumber, _NumberOfPackages)
        End Get
        Set(value As Int32)
            PBWriteInt(dbNumber, _NumberOfPackages, value)
        End Set
    End Property
    Dim _OtherEmailAddress As Int16
    ''' <summary>
    ''' Five 1-based slots of 51 bytes each, 255 bytes in all. Index 3 gives mIdx 2, and at revision
    ''' 19 or above that is offset 429 + 2 * 51 = 531. Unlike MorePackages, this property stays
    ''' visible to COM.
    ''' </summary>
    Public Property OtherEmailAddress(ByVal Index As Int16) As String
        Get
            Const ArrayMin As Int16 = 1
            Const ArrayMax As Int16 = 5
            Dim mIdx As Int16 = PBArrayCheck(ArrayMin, ArrayMax, Index) - 1
            Return PBReadString(dbNumber, (_OtherEmailAddress + (mIdx * 51)), 51)
        End Get
        Set(value As String)
            Const ArrayMin As Int16 = 1
            Const ArrayMax As Int16 = 5
            Dim mIdx As Int16 = PBArrayCheck(ArrayMin, ArrayMax, Index) - 1
            PBWriteString(dbNumber, (_OtherEmailAddress + (mIdx * 51)), value, 51)
        End Set
    End Property
    Dim _PackageCaseNum As Int16
    ''' <summary>
    ''' Each package slot begins with this Short, kept with the time routines in 2 bytes at field
    ''' offset 0 in every layout.
    ''' </summary>
    Public Property PackageCaseNum(ByVal Index As Int16) As Short
        Get
            Const ArrayMin As Int16 = 1
            Const ArrayMax As Int16 = 50
            Dim mIdx As Int16 = PBArrayCheck(ArrayMin, ArrayMax, Index) - 1
            Return PBReadTime(dbNumber, (_PackageStart + _PackageCaseNum + (mIdx * _Recordlength)))
        End Get
        Set(value As Short)
            Const ArrayMin As Int16 = 1
            Const ArrayMax As Int16 = 50
            Dim mIdx As Int16 = PBArrayCheck(ArrayMin, ArrayMax, Index) - 1
            PBWriteTime(dbNumber, (_PackageStart + _PackageCaseNum + (mIdx * _Recordlength)), value)
        End Set
    End Property
    Dim _PackageHasHandling As Int16
    ''' <summary>
    ''' Unlike the top-level flags, this per-package flag always uses PBReadBoolean and
    ''' PBWriteBoolean, whatever the revision. Its space is 4 bytes at revision 19 or above (106 to
    ''' 110) and 1 byte below.
    ''' </summary>
    Public Property PackageHasHandling(ByVal Index As Int16) As Boolean
        Get
            Const ArrayMin As Int16 = 1
            Const ArrayMax As Int16 = 50
            Dim mIdx As Int16 = PBArrayCheck(ArrayMin, ArrayMax, Index) - 1
            Return PBReadBoolean(dbNumber, (_PackageStart + _PackageHasHandling + (mIdx * _Recordlength)))
        End Get
        Set(value As Boolean)
            Const ArrayMin As Int16 = 1
            Const ArrayMax As Int16 = 50
            Dim mIdx As Int16 = PBArrayCheck(ArrayMin, ArrayMax, Index) - 1
            PBWriteBoolean(dbNumber, (_PackageStart + _PackageHasHandling + (mIdx * _Recordlength)), value)
        End Set
    End Property
    Dim _PackageHeight As Int16
    Public Property PackageHeight(ByVal Index As Int16) As Double
        Get
            Const ArrayMin As Int16 = 1
            Const ArrayMax As Int16 = 50
            Dim mIdx As Int16 = PBArrayCheck(ArrayMin, ArrayMax, Index) - 1
            Return PBReadDouble(dbNumber, (_PackageStart + _PackageHeight + (mIdx * _Recordlength)))
        End Get
        Set(value As Double)
            Const ArrayMin As Int16 = 1
            Const ArrayMax As Int16 = 50
            Dim mIdx As Int16 = PBArrayCheck(ArrayMin, ArrayMax, Index) - 1
            PBWriteDouble(dbNumber, (_PackageStart + _PackageHeight + (mIdx * _Recordlength)), value)
        End Set
    End Property
    Dim _PackageLength As Int16
    Public Property PackageLength(ByVal Index As Int16) As Double
        Get
            Const ArrayMin As Int16 = 1
            Const ArrayMax As Int16 = 50
            Dim mIdx As Int16 = PBArrayCheck(ArrayMin, ArrayMax, Index) - 1
            Return PBReadDouble(dbNumber, (_PackageStart + _PackageLength + (mIdx * _Recordlength)))
        End Get
        Set(value As Double)
            Const ArrayMin As Int16 = 1
            Const ArrayMax As Int16 = 50
            Dim mIdx As Int16 = PBArrayCheck(ArrayMin, ArrayMax, Index) - 1
            PBWriteDouble(dbNumber, (_PackageStart + _PackageLength + (mIdx * _Recordlength)), value)
        End Set
    End Property
    Dim _PackageTrackNum As Int16
    ''' <summary>
    ''' 19-byte text near the end of each package slot. Below revision 19 it ends exactly at
    ''' _Recordlength (67 + 19 = 86, 47 + 19 = 66), while at 19 or above it ends at 129 of a
    ''' 159-byte slot.
    ''' </summary>
    Public Property PackageTrackNum(ByVal Index As Int16) As String
        Get
            Const ArrayMin As Int16 = 1
            Const ArrayMax As Int16 = 50
            Dim mIdx As Int16 = PBArrayCheck(ArrayMin, ArrayMax, Index) - 1
            Return PBReadString(dbNumber, (_PackageStart + _PackageTrackNum + (mIdx * _Recordlength)), 19)
        End Get
        Set(value As String)
            Const ArrayMin As Int16 = 1
            Const ArrayMax As Int16 = 50
            Dim mIdx As Int16 = PBArrayCheck(ArrayMin, ArrayMax, Index) - 1
            PBWriteString(dbNumber, (_PackageStart + _PackageTrackNum + (mIdx * _Recordlength)), value, 19)
        End Set
    End Property
    Dim _PackageType As Int16
    Public Property PackageType(ByVal Index As Int16) As Int32
        Get
            Const ArrayMin As Int16 = 1
            Const ArrayMax As Int16 = 50
            Dim mIdx As Int16 = PBArrayCheck(ArrayMin, ArrayMax, Index) - 1
            Return PBReadInt(dbNumber, (_PackageStart + _PackageType + (mIdx * _Recordlength)))
        End Get
        Set(value As Int32)
            Const ArrayMin As Int16 = 1
            Const ArrayMax As Int16 = 50
            Dim mIdx As Int16 = PBArrayCheck(ArrayMin, ArrayMax, Index) - 1
            PBWriteInt(dbNumber, (_PackageStart + _PackageType + (mIdx * _Recordlength)), value)
        End Set
    End Property
    Dim _PackageValue As Int16
    Public Property PackageValue(ByVal Index As Int16) As Double
        Get
            Const ArrayMin As Int16 = 1
            Const ArrayMax As Int16 = 50
            Dim mIdx As Int16 = PBArrayCheck(ArrayMin, ArrayMax, Index) - 1
            Return PBReadDouble(dbNumber, (_PackageStart + _PackageValue + (mIdx * _Recordlength)))
        End Get
        Set(value As Double)
            Const ArrayMin As Int16 = 1
            Const ArrayMax As Int16 = 50
            Dim mIdx As Int16 = PBArrayCheck(ArrayMin, ArrayMax, Index) - 1
            PBWriteDouble(dbNumber, (_PackageStart + _PackageValue + (mIdx * _Recordlength)), value)
        End Set
    End Property
    Dim _PackageWeight As Int16
    ''' <summary>
    ''' Worked case: PackageWeight(3) at revision 19 or above gives mIdx 2 and reads 973 + 6 + 2 *
    ''' 159 = 1297.
    ''' </summary>
    Public Property PackageWeight(ByVal Index As Int16) As Double
        Get
            Const ArrayMin As Int16 = 1
            Const ArrayMax As Int16 = 50
            Dim mIdx As Int16 = PBArrayCheck(ArrayMin, ArrayMax, Index) - 1
            Return PBReadDouble(dbNumber, (_PackageStart + _PackageWeight + (mIdx * _Recordlength)))
        End Get
        Set(value As Double)
            Const ArrayMin As Int16 = 1
            Const ArrayMax As Int16 = 50
            Dim mIdx As Int16 = PBArrayCheck(ArrayMin, ArrayMax, Index) - 1
            PBWriteDouble(dbNumber, (_PackageStart + _PackageWeight + (mIdx * _Recordlength)), value)
        End Set
    End Property
    Dim _PackageWidth As Int16
    Public Property PackageWidth(ByVal Index As Int16) As Double
        Get
            Const ArrayMin As Int16 = 1
            Const ArrayMax As Int16 = 50
            Dim mIdx As Int16 = PBArrayCheck(ArrayMin, ArrayMax, Index) - 1
            Return PBReadDouble(dbNumber, (_PackageStart + _PackageWidth + (mIdx * _Recordlength)))
        End Get
        Set(value As Double)
            Const ArrayMin As Int16 = 1
            Const ArrayMax As Int16 = 50
            Dim mIdx As Int16 = PBArrayCheck(ArrayMin, ArrayMax, Index) - 1
            PBWriteDouble(dbNumber, (_PackageStart + _PackageWidth + (mIdx * _Recordlength)), value)
        End Set
    End Property
    Dim _PercentageOfTotal As Int16
    Public Property PercentageOfTotal As Double
        Get
            Return PBReadDouble(dbNumber, _PercentageOfTotal)
        End Get
        Set(value As Double)
            PBWriteDouble(dbNumber, _PercentageOfTotal, value)
        End Set
    End Property
    Dim _PickupDate As Int16
    ''' <summary>
    ''' Dates take 4 bytes here, 865 to 869 at revision 19 or above.
    ''' </summary>
    Public Property PickupDate As Date
        Get
            Return PBReadDate(dbNumber, _PickupDate)
        End Get
        Set(value As Date)
            PBWriteDate(dbNumber, _PickupDate, value)
        End Set
    End Property
    Dim _PickupFloor As Int16
    Public Property PickupFloor As String
        Get
            Return PBReadString(dbNumber, _PickupFloor, 4)
        End Get
        Set(value As String)
            PBWriteString(dbNumber, _PickupFloor, value, 4)
        End Set
    End Property
    Dim _PickupRoom As Int16
    Public Property PickupRoom As String
        Get
            Return PBReadString(dbNumber, _PickupRoom, 9)
        End Get
        Set(value As String)
            PBWriteString(dbNumber, _PickupRoom, value, 9)
        End Set
    End Property
    Dim _PickupService As Int16
    Public Property PickupService As Boolean
        Get
            If fileRevision >= 21.2000202 Then
                Return PBReadNewBoolean(dbNumber, _PickupService)
            Else
                Return PBReadBoolean(dbNumber, _PickupService)
            End If
        End Get
        Set(value As Boolean)
            If fileRevision >= 21.2000202 Then
                PBWriteNewBoolean(dbNumber, _PickupService, value)
            Else
                PBWriteBoolean(dbNumber, _PickupService, value)
            End If
        End Set
    End Property
    Dim _PostOrder As Int16
    Public Property PostOrder As Int32
        Get
            Return PBReadInt(dbNumber, _PostOrder)
        End Get
        Set(value As Int32)
            PBWriteInt(dbNumber, _PostOrder, value)
        End Set
    End Property
    Dim _ReadyAMPM As Int16
    Public Property ReadyAMPM As Short
        Get
            Return PBReadTime(dbNumber, _ReadyAMPM)
        End Get
        Set(value As Short)
            PBWriteTime(dbNumber, _ReadyAMPM, value)
        End Set
    End Property
    Dim _ReadyHour As Int16
    Public Property ReadyHour As Short
        Get
            Return PBReadTime(dbNumber, _ReadyHour)
        End Get
        Set(value As Short)
            PBWriteTime(dbNumber, _ReadyHour, value)
        End Set
    End Property
    Dim _ReadyMinute As Int16
    Public Property ReadyMinute As Short
        Get
            Return PBReadTime(dbNumber, _ReadyMinute)
        End Get
        Set(value As Short)
            PBWriteTime(dbNumber, _ReadyMinute, value)
        End Set
    End Property
    Dim _ReadySecond As Int16
    Public Property ReadySecond As Short
        Get
            Return PBReadTime(dbNumber, _ReadySecond)
        End Get
        Set(value As Short)
            PBWriteTime(dbNumber, _ReadySecond, value)
        End Set
    End Property
    Dim _ResidentialDelivery As Int16
    Public Property ResidentialDelivery As Boolean
        Get
            If fileRevision >= 21.2000202 Then
                Return PBReadNewBoolean(dbNumber, _ResidentialDelivery)
            Else
                Return PBReadBoolean(dbNumber, _ResidentialDelivery)
            End If
        End Get
        Set(value As Boolean)
            If fileRevision >= 21.2000202 Then
                PBWriteNewBoolean(dbNumber, _ResidentialDelivery, value)
            Else
                PBWriteBoolean(dbNumber, _ResidentialDelivery, value)
            End If
        End Set
    End Property
    Dim _SaturdayDelivery As Int16
    Public Property SaturdayDelivery As Boolean
        Get
            If fileRevision >= 21.2000202 Then
                Return PBReadNewBoolean(dbNumber, _SaturdayDelivery)
            Else
                Return PBReadBoolean(dbNumber, _SaturdayDelivery)
            End If
        End Get
        Set(value As Boolean)
            If fileRevision >= 21.2000202 Then
                PBWriteNewBoolean(dbNumber, _SaturdayDelivery, value)
            Else
                PBWriteBoolean(dbNumber, _SaturdayDelivery, value)
            End If
        End Set
    End Property
    Dim _SaturdayPickup As Int16
    Public Property SaturdayPickup As Boolean
        Get
            If fileRevision >= 21.2000202 Then
                Return PBReadNewBoolean(dbNumber, _SaturdayPickup)
            Else
                Return PBReadBoolean(dbNumber, _SaturdayPickup)
            End If
        End Get
        Set(value As Boolean)
            If fileRevision >= 21.2000202 Then
                PBWriteNewBoolean(dbNumber, _SaturdayPickup, value)
            Else
                PBWriteBoolean(dbNumber, _SaturdayPickup, value)
            End If
        End Set
    End Property
    Dim _ServiceLevel As Int16
    Public Property ServiceLevel As Int32
        Get
            Return PBReadInt(dbNumber, _ServiceLevel)
        End Get
        Set(value As Int32)
            PBWriteInt(dbNumber, _ServiceLevel, value)
        End Set
    End Property
    Dim _ShipmentDate As Int16
    Public Property ShipmentDate As Date
        Get
            Return PBReadDate(dbNumber, _ShipmentDate)
        End Get
        Set(value As Date)
            PBWriteDate(dbNumber, _ShipmentDate, value)
        End Set
    End Property
    Dim _ShipmentDescription As Int16
    Public Property ShipmentDescription As String
        Get
            Return PBReadString(dbNumber, _ShipmentDescription, 36)
        End Get
        Set(value As String)
            PBWriteString(dbNumber, _ShipmentDescription, value, 36)
        End Set
    End Property
    Dim _ShipmentIDNumber As Int16
    Public Property ShipmentIDNumber As String
        Get
            Return PBReadString(dbNumber, _ShipmentIDNumber, 19)
        End Get
        Set(value As String)
            PBWriteString(dbNumber, _ShipmentIDNumber, value, 19)
        End Set
    End Property
    Dim _ShipmentNumber As Int16
    Public Property ShipmentNumber As String
        Get
            Return PBReadString(dbNumber, _ShipmentNumber, 21)
        End Get
        Set(value As String)
            PBWriteString(dbNumber, _ShipmentNumber, value, 21)
        End Set
    End Property
    Dim _ShipmentRecordNumber As Int16
    Public Property ShipmentRecordNumber As Int32
        Get
            Return PBReadInt(dbNumber, _ShipmentRecordNumber)
        End Get
        Set(value As Int32)
            PBWriteInt(dbNumber, _ShipmentRecordNumber, value)
        End Set
    End Property
    Dim _ShipmentStatus As Int16
    Public Property ShipmentStatus As Int32
        Get
            Return PBReadInt(dbNumber, _ShipmentStatus)
        End Get
        Set(value As Int32)
            PBWriteInt(dbNumber, _ShipmentStatus, value)
        End Set
    End Property
    Dim _ShipperAttnName As Int16
    Public Property ShipperAttnName As String
        Get
            Return PBReadString(dbNumber, _ShipperAttnName, 35)
        End Get
        Set(value As String)
            PBWriteString(dbNumber, _ShipperAttnName, value, 35)
        End Set
    End Property
    Dim _ShippingCharge As Int16
    Public Property ShippingCharge As Double
        Get
            Return PBReadDouble(dbNumber, _ShippingCharge)
        End Get
        Set(value As Double)
            PBWriteDouble(dbNumber, _ShippingCharge, value)
        End Set
    End Property
    Dim _ShipToAddress1 As Int16
    Public Property ShipToAddress1 As String
        Get
            Return PBReadString(dbNumber, _ShipToAddress1, 36)
        End Get
        Set(value As String)
            PBWriteString(dbNumber, _ShipToAddress1, value, 36)
        End Set
    End Property
    Dim _ShipToAddress2 As Int16
    Public Property ShipToAddress2 As String
        Get
            Return PBReadString(dbNumber, _ShipToAddress2, 36)
        End Get
        Set(value As String)
            PBWriteString(dbNumber, _ShipToAddress2, value, 36)
        End Set
    End Property
    Dim _ShipToAttention As Int16
    Public Property ShipToAttention As String
        Get
            Return PBReadString(dbNumber, _ShipToAttention, 36)
        End Get
        Set(value As String)
            PBWriteString(dbNumber, _ShipToAttention, value, 36)
        End Set
    End Property
    Dim _ShipToCity As Int16
    Public Property ShipToCity As String
        Get
            Return PBReadString(dbNumber, _ShipToCity, 31)
        End Get
        Set(value As String)
            PBWriteString(dbNumber, _ShipToCity, value, 31)
        End Set
    End Property
    Dim _ShipToCountry As Int16
    Public Property ShipToCountry As String
        Get
            Return PBReadString(dbNumber, _ShipToCountry, 4)
        End Get
        Set(value As String)
            PBWriteString(dbNumber, _ShipToCountry, value, 4)
        End Set
    End Property
    Dim _ShipToEmail As Int16
    Public Property ShipToEmail As String
        Get
            Return PBReadString(dbNumber, _ShipToEmail, 51)
        End Get
        Set(value As String)
            PBWriteString(dbNumber, _ShipToEmail, value, 51)
        End Set
    End Property
    Dim _ShipToName As Int16
    Public Property ShipToName As String
        Get
            Return PBReadString(dbNumber, _ShipToName, 36)
        End Get
        Set(value As String)
            PBWriteString(dbNumber, _ShipToName, value, 36)
        End Set
    End Property
    Dim _ShipToPhoneNumber As Int16
    Public Property ShipToPhoneNumber As String
        Get
            Return PBReadString(dbNumber, _ShipToPhoneNumber, 21)
        End Get
        Set(value As String)
            PBWriteString(dbNumber, _ShipToPhoneNumber, value, 21)
        End Set
    End Property
    Dim _ShipToRecipientType As Int16
    ''' <summary>
    ''' A second spelling of ShipToRecipientType. Both properties use _ShipToRecipientType, so COM
    ''' callers using either name reach the same 4 bytes at offset 39.
    ''' </summary>
    Public Property ShipToReceipientType As Int32
        Get
            Return PBReadInt(dbNumber, _ShipToRecipientType)
        End Get
        Set(value As Int32)
            PBWriteInt(dbNumber, _ShipToRecipientType, value)
        End Set
    End Property
    Public Property ShipToRecipientType As Int32
        Get
            Return PBReadInt(dbNumber, _ShipToRecipientType)
        End Get
        Set(value As Int32)
            PBWriteInt(dbNumber, _ShipToRecipientType, value)
        End Set
    End Property
    Dim _ShipToRecNum As Int16
    Public Property ShipToRecNum As Int32
        Get
            Return PBReadInt(dbNumber, _ShipToRecNum)
        End Get
        Set(value As Int32)
            PBWriteInt(dbNumber, _ShipToRecNum, value)
        End Set
    End Property
    Dim _ShipToState As Int16
    Public Property ShipToState As String
        Get
            Return PBReadString(dbNumber, _ShipToState, 6)
        End Get
        Set(value As String)
            PBWriteString(dbNumber, _ShipToState, value, 6)
        End Set
    End Property
    Dim _ShipToZIP As Int16
    Public Property ShipToZIP As String
        Get
            Return PBReadString(dbNumber, _ShipToZIP, 11)
        End Get
        Set(value As String)
            PBWriteString(dbNumber, _ShipToZIP, value, 11)
        End Set
    End Property
#End Region

#Region "Other initialize Routines"
    'Private to the class and callable only by the class routines.
    Private _PackageStart As Int16
    Private _Recordlength As Int16
    ''' <summary>
    ''' Sets every offset from fileRevision, so Initialize must have stored the revision first. Each
    ''' offset equals the previous field's offset plus that field's width, so moving or resizing one
    ''' field means shifting every later offset in the same layout. Fields up to ShipmentStatus are
    ''' shared by all layouts.
    ''' </summary>
    Private Sub InitializePositions()
        'This initialization must be called in the class constructor OR initialize call
        'It initializes the class to the postions for all records in this file.

        _ShipmentRecordNumber = 0

        ' ShipmentRecordNumber fills bytes 0 to 3, then the 35-byte attention name runs from 4 to
        ' 39, followed by two 4-byte Int32 fields.
        _ShipperAttnName = 4
        _ShipToRecipientType = 39
        _ShipToRecNum = 43

        ' The ship-to strings follow each other with no gap, each offset being the last plus its
        ' read length: 47 + 36 = 83, 155 + 31 = 186, 186 + 6 = 192, 192 + 11 = 203, 207 + 21 =
        ' 228.
        _ShipToName = 47
        _ShipToAddress1 = 83
        _ShipToAddress2 = 119
        _ShipToCity = 155
        _ShipToState = 186
        _ShipToZIP = 192
        _ShipToCountry = 203
        _ShipToPhoneNumber = 207

        _ShipToAttention = 228

        ' 264 + 51 = 315, where ShipmentStatus begins. Its 4 bytes end at 319, the first offset
        ' that differs between layouts.
        _ShipToEmail = 264

        _ShipmentStatus = 315

        ' From revision 19 the flags below are 4 bytes apart (393, 397, 401 and on), while the
        ' older branch packs them 1 byte apart (393, 394, 395 and on). This spacing is set by the
        ' 19 test, apart from the 21.2000202 test that picks the Boolean routines.
        If fileRevision >= 19 Then

            _InvoiceNum = 319

            _PostOrder = 340

            _ShipmentDate = 344

            _ShipmentNumber = 348

            _GUID = 369

            _ServiceLevel = 385
            _DeliveryConfirmation = 389

            _ResidentialDelivery = 393
            _SaturdayDelivery = 397
            _SaturdayPickup = 401
            _EmailReceiver = 405
            _EmailShipper = 409
            _EmailOther = 413
            _BillToInvoice = 417
            _PickupService = 421
            _NumberOfEmailAddrs = 425
            ' Five 51-byte addresses take 255 bytes: 429 + 255 = 684, the next offset. In the
            ' older branch 405 + 255 = 660.
            _OtherEmailAddress = 429
            _HasHandlingCharge = 684
            _HasAmountPerPackage = 688
            ' 692 to 712 leaves 20 bytes for this Double at revision 19 or above.
            _AmountPerPackage = 692
        Else
            ' PostOrder and InvoiceNum swap places here, but both orders reach ShipmentDate at
            ' 344. ShipmentDate, ShipmentNumber, GUID, ServiceLevel and DeliveryConfirmation
            ' therefore keep the same offsets in both layouts.
            _PostOrder = 319

            _InvoiceNum = 323

            _ShipmentDate = 344

            _ShipmentNumber = 348

            _GUID = 369
            _ServiceLevel = 385
            _DeliveryConfirmation = 389
            _ResidentialDelivery = 393
            _SaturdayDelivery = 394
            _SaturdayPickup = 395
            _EmailReceiver = 396
            _EmailShipper = 397
            _EmailOther = 398
            _BillToInvoice = 399
            _PickupService = 400
            _NumberOfEmailAddrs = 401
            _OtherEmailAddress = 405
            _HasHandlingCharge = 660
            _HasAmountPerPackage = 661
            ' Below 19 this Double starts at 662. The next block puts PercentageOfTotal at 670
            ' below revision 13, leaving 8 bytes, or at 674 from 13, leaving 12.
            _AmountPerPackage = 662
        End If

        ' This is a second, three-way split: 19 or above, 13 up to 19, and below 13. Each branch
        ' has its own run of offsets from PercentageOfTotal to the package area, and the
        ' package-slot branches further down use the same limits.
        If fileRevision >= 19 Then
            ' At 19 or above, Doubles are 20 bytes apart (712, 732, 752), and the 19-byte
            ' ShipmentIDNumber runs from 772 to 791.
            _PercentageOfTotal = 712

            _HandlingCharge = 732
            _ShippingCharge = 752
            _ShipmentIDNumber = 772

            ' IsCOD gets 4 bytes before CODAmount, whose 20 bytes end at 815. CashiersCheckOnly
            ' has only 1 byte there, since ShipmentDescription starts at 816.
            _IsCOD = 791
            _CODAmount = 795
            _CashiersCheckOnly = 815

            _ShipmentDescription = 816

            _PickupRoom = 852
            _PickupFloor = 861
            _PickupDate = 865

            ' Eight 2-byte time parts run from 869 to 885, where ContactName starts.
            _ReadyHour = 869
            _ReadyMinute = 871
            _ReadySecond = 873
            _ReadyAMPM = 875
            _CloseHour = 877
            _CloseMinute = 879
            _CloseSecond = 881
            _CloseAMPM = 883

            _ContactName = 885

            _ContactPhone = 921

            ' The flag sits 4 before InvoiceLineTotal, as IsCOD does before CODAmount, and past
            ' ContactPhone (921 + 21 = 942).
            _HasInvoiceLineTotal = 945
            _InvoiceLineTotal = 949

            ' InvoiceLineTotal's 20 bytes end at 969; this Int32 then ends at 973, the start of
            ' the package area.
            _NumberOfPackages = 969

            ' 50 slots of 159 bytes take 7950 bytes, so the package area ends at 973 + 7950 =
            ' 8923, where MorePackages begins.
            _PackageStart = 973

            ' 150 slots of 160 bytes make 24000 bytes from 8923.
            _MorePackages = 8923
            _LastUpdateCounter = -1

        ElseIf fileRevision >= 13 Then
            ' From 13 up to 19, Doubles are 12 bytes apart (674, 686, 698), and flags such as
            ' IsCOD take 1 byte (729 to 730).
            _PercentageOfTotal = 674

            _HandlingCharge = 686
            _ShippingCharge = 698
            _ShipmentIDNumber = 710

            _IsCOD = 729
            _CODAmount = 730
            _CashiersCheckOnly = 742

            _ShipmentDescription = 743

            _PickupRoom = 779
            _PickupFloor = 788
            _PickupDate = 792
            _ReadyHour = 796
            _ReadyMinute = 798
            _ReadySecond = 800
            _ReadyAMPM = 802
            _CloseHour = 804
            _CloseMinute = 806
            _CloseSecond = 808
            _CloseAMPM = 810
            _ContactName = 812

            _ContactPhone = 848


            ' 848 + 21 = 869: the flag follows ContactPhone directly, with 1 byte before
            ' InvoiceLineTotal.
            _HasInvoiceLineTotal = 869
            _InvoiceLineTotal = 870

            ' 870 + 12 = 882 for this Int32, then 4 bytes up to the package area at 886.
            _NumberOfPackages = 882

            _PackageStart = 886

            ' 886 + 50 * 86 = 5186 is where MorePackages starts, and 5186 + 24000 = 29186 is where
            ' LastUpdateCounter sits.
            _MorePackages = 5186
            _LastUpdateCounter = 29186
        Else
            ' Below revision 13, Doubles are 8 bytes apart (670, 678, 686, 694).
            _PercentageOfTotal = 670

            _HandlingCharge = 678
            _ShippingCharge = 686
            _ShipmentIDNumber = 694

            _IsCOD = 713
            _CODAmount = 714
            _CashiersCheckOnly = 722

            _ShipmentDescription = 723

            _PickupRoom = 759
            _PickupFloor = 768
            _PickupDate = 772
            _ReadyHour = 776
            _ReadyMinute = 778
            _ReadySecond = 780
            _ReadyAMPM = 782
            _CloseHour = 784
            _CloseMinute = 786
            _CloseSecond = 788
            _CloseAMPM = 790
            _ContactName = 792

            _ContactPhone = 828


            ' 828 + 21 = 849, and 850 + 8 = 858 for NumberOfPackages, then 4 more bytes to 862.
            _HasInvoiceLineTotal = 849
            _InvoiceLineTotal = 850

            _NumberOfPackages = 858

            _PackageStart = 862

            ' 862 + 50 * 66 = 4162 and 4162 + 24000 = 28162, matching the two offsets set here.
            _MorePackages = 4162
            _LastUpdateCounter = 28162
        End If

        ' Offsets inside one package slot, added to _PackageStart + (Index - 1) * _Recordlength.
        ' The limits 19 and 13 must match the branch above that chose _PackageStart and
        ' _MorePackages, or the slots would overrun or fall short of those offsets.
        If fileRevision >= 19 Then
            _PackageCaseNum = 0
            _PackageType = 2
            ' Five Doubles follow the 2-byte case number and 4-byte type. They are 20 bytes apart
            ' here (6, 26, 46, 66, 86), 12 apart from revision 13 and 8 apart below it, the same
            ' spacing as the top-level Doubles.
            _PackageWeight = 6
            _PackageHeight = 26
            _PackageWidth = 46
            _PackageLength = 66
            _PackageValue = 86
            _PackageHasHandling = 106
            _PackageTrackNum = 110
            ' The slot is 159 bytes although the tracking number ends at 129, and 50 slots fill
            ' 7950 bytes up to MorePackages.
            _Recordlength = 159
        ElseIf fileRevision >= 13 Then
            _PackageCaseNum = 0
            _PackageType = 2
            _PackageWeight = 6
            _PackageHeight = 18
            _PackageWidth = 30
            _PackageLength = 42
            _PackageValue = 54
            _PackageHasHandling = 66
            _PackageTrackNum = 67
            ' 67 + 19 = 86: each slot ends where its tracking number ends, and 50 of them fill
            ' 4300 bytes.
            _Recordlength = 86
        Else
            _PackageCaseNum = 0
            _PackageType = 2
            _PackageWeight = 6
            _PackageHeight = 14
            _PackageWidth = 22
            _PackageLength = 30
            _PackageValue = 38
            _PackageHasHandling = 46
            _PackageTrackNum = 47
            ' 47 + 19 = 66, the same rule as the revision-13 layout, and 50 slots fill 3300 bytes
            ' from 862 to 4162.
            _Recordlength = 66
        End If

    End Sub
#End Region

End Class
