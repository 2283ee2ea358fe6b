' Exposes one recurring-transaction record to COM clients as typed properties over record data
' kept by Globals. The record is chosen by the number passed to Initialize. Initialize must run
' first: it reads that record's version from Globals.gaPBInfo and calls SetAddresses, which fixes
' the offset of every field for that version. Each getter and setter then passes the record number
' and its field's offset to the matching Globals accessor for booleans, 16-bit integers, longs,
' dates or strings, so this class caches no field values.
Imports System.Runtime.InteropServices

<ComClass(RecurringTransaction.ClassId, RecurringTransaction.InterfaceId, RecurringTransaction.EventsId)> _
Public Class RecurringTransaction

#Region "COM GUIDs"
    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no  longer be able to access the class.
    Public Const ClassId As String = "6beb6b25-366e-4498-9503-6f644de2567d"
    Public Const InterfaceId As String = "7480a082-f071-4c16-a119-d8d863bd73e7"
    Public Const EventsId As String = "522a9dfd-177b-4789-82e4-c99e91b6f703"
#End Region

#Region "Class Variable Declarations"
    ''' <summary>
    ''' Record number given to Initialize; every property passes it to Globals to pick the record it
    ''' reads or writes.
    ''' </summary>
    Dim iCurrentPBNumber As Int16
    ''' <summary>
    ''' Version read for that record in Initialize; SetAddresses compares it with 15 to choose
    ''' between the two layouts.
    ''' </summary>
    Dim dblMWBACKVer As Double

    ''' <summary>
    ''' Field offsets filled in by SetAddresses, each passed with the record number to a Globals
    ''' accessor; until Initialize succeeds they all keep their default of zero.
    ''' </summary>
    Dim piCODTerms As Int16
    Dim piDayIsActual As Int16
    Dim piDiscDays As Int16
    Dim piDueDays As Int16
    Dim piDueMonthEnd As Int16
    Dim psGUID As Int16
    Dim piJournalType As Int16
    Dim piJournalTypeEx As Int16
    Dim piLastUpdateCounter As Int16
    Dim piNextDate As Int16
    Dim piOccurrences As Int16
    Dim piPrepayTerms As Int16
    Dim psReference As Int16
    Dim piRecurNum As Int16
    Dim piRecurrence As Int16


    ''' <summary>
    ''' Length given to the fixed-string accessors for Reference: 22 from version 15 on, 21 before.
    ''' </summary>
    Dim piSizeOfAB As Int16
#End Region

#Region "Class Property Procedures"
    ''' <summary>
    ''' A negative record number returns False without reading gaPBInfo or setting any offset, so
    ''' properties should only be used after a True result. The version must be read before
    ''' SetAddresses because every offset depends on it, and calling Initialize again with another
    ''' number moves this object to that record.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Int16) As Boolean
        iCurrentPBNumber = pbNumber

        ' Version for each client class module used to initialize the PB
        If iCurrentPBNumber < 0 Then
            Initialize = False
        Else
            dblMWBACKVer = Globals.gaPBInfo(iCurrentPBNumber).dblVersion

            Call SetAddresses()

            Initialize = True
        End If
    End Function

    Public Function ClearRecord() As Int16
        Call Globals.ClearRecord(iCurrentPBNumber)
    End Function

    Public Property CODTerms() As Boolean
        Get
            Return Globals.GetBooleanValue(iCurrentPBNumber, piCODTerms)
        End Get
        Set(ByVal piCall As Boolean)
            Call Globals.SetBooleanValue(iCurrentPBNumber, piCODTerms, piCall)
        End Set
    End Property

    Public Property DayIsActual() As Boolean
        Get
            Return Globals.GetBooleanValue(iCurrentPBNumber, piDayIsActual)
        End Get
        Set(ByVal piCall As Boolean)
            Call Globals.SetBooleanValue(iCurrentPBNumber, piDayIsActual, piCall)
        End Set
    End Property

    Public Property DiscDays() As System.Int16
        Get
            Return Globals.GetIntegerValue(iCurrentPBNumber, piDiscDays)
        End Get
        Set(ByVal piCall As System.Int16)
            Call Globals.SetIntegerValue(iCurrentPBNumber, piDiscDays, piCall)
        End Set
    End Property

    Public Property DueDays() As System.Int16
        Get
            Return Globals.GetIntegerValue(iCurrentPBNumber, piDueDays)
        End Get
        Set(ByVal piCall As System.Int16)
            Call Globals.SetIntegerValue(iCurrentPBNumber, piDueDays, piCall)
        End Set
    End Property

    Public Property DueMonthEnd() As Boolean
        Get
            Return Globals.GetBooleanValue(iCurrentPBNumber, piDueMonthEnd)
        End Get
        Set(ByVal piCall As Boolean)
            Call Globals.SetBooleanValue(iCurrentPBNumber, piDueMonthEnd, piCall)
        End Set
    End Property

    ''' <summary>
    ''' GUID is read and written as a string at offset 0, with the next field, RecurNum, starting at
    ''' 16.
    ''' </summary>
    Public Property GUID() As String
        Get
            Return Globals.GetStringValue(iCurrentPBNumber, psGUID)
        End Get
        Set(ByVal psCall As String)
            Call Globals.SetStringValue(iCurrentPBNumber, psGUID, psCall)
        End Set
    End Property

    ''' <summary>
    ''' JournalType, JournalTypeEx, LastUpdateCounter and RecurNum use the long accessors and
    ''' surface as Integer, while DiscDays, DueDays, Occurrences and Recur use the 16-bit integer
    ''' accessors.
    ''' </summary>
    Public Property JournalType() As Integer
        Get
            Return Globals.GetLongValue(iCurrentPBNumber, piJournalType)
        End Get
        Set(ByVal piCall As Integer)
            Call Globals.SetLongValue(iCurrentPBNumber, piJournalType, piCall)
        End Set
    End Property

    Public Property JournalTypeEx() As Integer
        Get
            Return Globals.GetLongValue(iCurrentPBNumber, piJournalTypeEx)
        End Get
        Set(ByVal piCall As Integer)
            Call Globals.SetLongValue(iCurrentPBNumber, piJournalTypeEx, piCall)
        End Set
    End Property

    Public Property LastUpdateCounter() As Integer
        Get
            Return Globals.GetLongValue(iCurrentPBNumber, piLastUpdateCounter)
        End Get
        Set(ByVal piCall As Integer)
            Call Globals.SetLongValue(iCurrentPBNumber, piLastUpdateCounter, piCall)
        End Set
    End Property

    Public Property NextDate() As System.DateTime
        Get
            Return Globals.GetDateValue(iCurrentPBNumber, piNextDate)
        End Get
        Set(ByVal piCall As System.DateTime)
            Call Globals.SetDateValue(iCurrentPBNumber, piNextDate, piCall)
        End Set
    End Property

    Public Property Occurrences() As System.Int16
        Get
            Return Globals.GetIntegerValue(iCurrentPBNumber, piOccurrences)
        End Get
        Set(ByVal piCall As System.Int16)
            Call Globals.SetIntegerValue(iCurrentPBNumber, piOccurrences, piCall)
        End Set
    End Property

    Public Property PrepayTerms() As Boolean
        Get
            Return Globals.GetBooleanValue(iCurrentPBNumber, piPrepayTerms)
        End Get
        Set(ByVal piCall As Boolean)
            Call Globals.SetBooleanValue(iCurrentPBNumber, piPrepayTerms, piCall)
        End Set
    End Property

    ''' <summary>
    ''' Reference is the only field read and written with an explicit length, because its size is
    ''' the one thing that differs between the two layouts.
    ''' </summary>
    Public Property Reference() As String
        Get
            Return Globals.GetFixedStringValue(iCurrentPBNumber, psReference, piSizeOfAB)
        End Get
        Set(ByVal psCall As String)
            Call Globals.SetFixedStringValue(iCurrentPBNumber, psReference, psCall, piSizeOfAB)
        End Set
    End Property

    Public Property RecurNum() As Integer
        Get
            Return Globals.GetLongValue(iCurrentPBNumber, piRecurNum)
        End Get
        Set(ByVal piCall As Integer)
            Call Globals.SetLongValue(iCurrentPBNumber, piRecurNum, piCall)
        End Set
    End Property

    ''' <summary>
    ''' Recur maps to the piRecurrence offset, which is 20 in both layouts.
    ''' </summary>
    Public Property Recur() As System.Int16
        Get
            Return Globals.GetIntegerValue(iCurrentPBNumber, piRecurrence)
        End Get
        Set(ByVal piCall As System.Int16)
            Call Globals.SetIntegerValue(iCurrentPBNumber, piRecurrence, piCall)
        End Set
    End Property
#End Region

#Region "Class Functions"
    ''' <summary>
    ''' Offsets up to Reference are identical in both layouts, and the gaps match the accessor each
    ''' field uses: 4 after the long RecurNum (16 to 20), 2 after the 16-bit Recurrence (20 to 22),
    ''' 4 after the date NextDate (22 to 26) and 2 after Occurrences (26 to 28).
    ''' </summary>
    Private Sub SetAddresses()
        psGUID = 0
        piRecurNum = 16
        piRecurrence = 20
        piNextDate = 22
        piOccurrences = 26
        ' Reference is 22 long from version 15 on and 21 before it (28 + 22 = 50 and 28 + 21 = 49,
        ' where JournalType starts). The Reference get and set both pass piSizeOfAB, so the
        ' length always follows the chosen layout.
        psReference = 28
        ' Worked example: version 15.0 puts JournalType at 50 and LastUpdateCounter at 66, while
        ' version 14.9 fails this test and puts them at 49 and 65; every offset from JournalType
        ' on differs by exactly one.
        If dblMWBACKVer >= 15 Then
            piJournalType = 50
            piJournalTypeEx = 54
            ' The four Boolean flags sit one apart (58 to 61), and the two 16-bit day counts two
            ' apart (62 and 64), before the long LastUpdateCounter at 66.
            piCODTerms = 58
            piPrepayTerms = 59
            piDayIsActual = 60
            piDueMonthEnd = 61
            piDiscDays = 62
            piDueDays = 64
            piLastUpdateCounter = 66
            piSizeOfAB = 22
        Else
            ' In this layout every field after Reference moves down by one because Reference is
            ' one shorter.
            piJournalType = 49
            piJournalTypeEx = 53
            piCODTerms = 57
            piPrepayTerms = 58
            piDayIsActual = 59
            piDueMonthEnd = 60
            piDiscDays = 61
            piDueDays = 63
            piLastUpdateCounter = 65
            piSizeOfAB = 21
        End If
    End Sub

#End Region

End Class
