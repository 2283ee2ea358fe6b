' Exposes an alarm record to COM callers as typed properties that read and write fields by offset
' through the database number passed to Initialize. Initialize reads the version, and
' SetVersionData picks one of five layouts: below 10, 10, 11 to 13, 14 to 17, and 18 on. Every
' property depends on those offsets. A layout that lacks a field gives it offset -1, and the
' accessors pass that on unchanged. ApplyToDescription maps a numeric code to a resolved display
' string.
Option Strict On
Option Explicit On
Option Infer Off

<ComClass(Alarm.ClassId, Alarm.InterfaceId, Alarm.EventsId)> _
Public Class Alarm

    Public Const ClassId As String = "c5eae9a8-cc4a-4edb-bc9e-c32c2e0df9c1"
    Public Const InterfaceId As String = "1902e30f-5ae3-4f32-8338-5330fa486a05"
    Public Const EventsId As String = "f6254a97-dd56-4289-8b3d-fdbddd7893d4"

    Private mlDBNumber As Short
    Private mdVersion As Double

    ''' <summary>
    ''' Set only by SetVersionData; -1 means the field is absent in the current layout.
    ''' </summary>
    Private blIndex2Offset As Short
    Private blIndex4Offset As Short
    'new as of version 18
    Private blIndex8Offset As Short

    Private blApplyToOffset As Short
    Private blJournalIDOffset As Short
    Private blTrxNumberOffset As Short
    Private blPeriodOffset As Short
    Private blShortSubIndex1Offset As Short
    Private blShortSubIndex2Offset As Short
    Private blFromDateOffset As Short
    Private blToDateOffset As Short
    Private blGUIDOffset As Short
    Private blIndex1Offset As Short
    Private blEmailDateOffset As Short
    Private blUpdateCounterOffset As Short


    ''' <summary>
    ''' A negative number returns False before the version is read, leaving any earlier offsets in
    ''' place.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean

        mlDBNumber = pbNumber
        If mlDBNumber < 0 Then
            Return False
        End If

        mdVersion = bpe(mlDBNumber).brz

        Call SetVersionData()

        Return True

    End Function

    ''' <summary>
    ''' Returns 0 once bpf returns.
    ''' </summary>
    Public Function ClearRecord() As Short
        Call bpf(mlDBNumber)
        Return 0
    End Function

    Public Property AlarmIndex() As Integer
        Get
            Return bpt(mlDBNumber, blIndex2Offset)
        End Get
        Set(ByVal value As Integer)
            bqq(mlDBNumber, blIndex2Offset, value)
        End Set
    End Property

    ''' <summary>
    ''' Stored as a short: the getter widens bpq's result, and CShort in the setter raises an
    ''' overflow exception for values outside -32768 to 32767.
    ''' </summary>
    Public Property AlertIndex() As Integer
        Get
            Return bpq(mlDBNumber, blIndex4Offset)
        End Get
        Set(ByVal value As Integer)
            bqo(mlDBNumber, blIndex4Offset, CShort(value))
        End Set
    End Property

    Public Property ApplyTo() As Short
        Get
            Return bpq(mlDBNumber, blApplyToOffset)
        End Get
        Set(ByVal value As Short)
            bqo(mlDBNumber, blApplyToOffset, value)
        End Set
    End Property

    ''' <summary>
    ''' Index 1 and anything below it share the first string, 2 through 5 each have their own, and
    ''' larger indexes give an empty string; e.g. 0 gives the same text as 1, and 6 gives empty.
    ''' </summary>
    Public ReadOnly Property ApplyToDescription(ByVal Index As Integer) As String
        Get
            If Index <= 1 Then
                Return StringResolver.GetString(1733393061)
            ElseIf Index = 2 Then
                Return StringResolver.GetString(1733393074)
            ElseIf Index = 3 Then
                Return StringResolver.GetString(1733393025)
            ElseIf Index = 4 Then
                Return StringResolver.GetString(1733393038)
            ElseIf Index = 5 Then
                Return StringResolver.GetString(1733393125)
            Else
                Return String.Empty
            End If
        End Get
    End Property


    Public Property EmailDate() As Date
        Get
            Return bph(mlDBNumber, blEmailDateOffset)
        End Get
        Set(ByVal value As Date)
            bqg(mlDBNumber, blEmailDateOffset, value)
        End Set
    End Property

    Public Property FromDate() As Date
        Get
            Return bph(mlDBNumber, blFromDateOffset)
        End Get
        Set(ByVal value As Date)
            bqg(mlDBNumber, blFromDateOffset, value)
        End Set
    End Property

    Public Property GUID() As String
        Get
            Return bpp(mlDBNumber, blGUIDOffset)
        End Get
        Set(ByVal value As String)
            bqm(mlDBNumber, blGUIDOffset, value)
        End Set
    End Property

    Public Property IDIndex() As Integer
        Get
            Return bpt(mlDBNumber, blIndex1Offset)
        End Get
        Set(ByVal value As Integer)
            bqq(mlDBNumber, blIndex1Offset, value)
        End Set
    End Property

    Public Property JournalID() As Short
        Get
            Return bpq(mlDBNumber, blJournalIDOffset)
        End Get
        Set(ByVal value As Short)
            bqo(mlDBNumber, blJournalIDOffset, value)
        End Set
    End Property

    Public Property LastUpdateCounter() As Integer
        Get
            Return bpt(mlDBNumber, blUpdateCounterOffset)
        End Get
        Set(value As Integer)
            bqq(mlDBNumber, blUpdateCounterOffset, value)
        End Set
    End Property

    ''' <summary>
    ''' Only layouts from version 18 on have this field; earlier ones set its offset to -1.
    ''' </summary>
    Public Property NRecord() As Integer
        Get
            Return bpt(mlDBNumber, blIndex8Offset)
        End Get
        Set(value As Integer)
            bqq(mlDBNumber, blIndex8Offset, value)
        End Set
    End Property

    Public Property Period() As Short
        Get
            Return bpq(mlDBNumber, blPeriodOffset)
        End Get
        Set(ByVal value As Short)
            bqo(mlDBNumber, blPeriodOffset, value)
        End Set
    End Property

    ''' <summary>
    ''' Single-position fields read with bpi and written with bqi; version 18 and later have neither
    ''' subindex.
    ''' </summary>
    Public Property Subindex1() As Byte
        Get
            Return bpi(mlDBNumber, blShortSubIndex1Offset)
        End Get
        Set(ByVal value As Byte)
            bqi(mlDBNumber, blShortSubIndex1Offset, value)
        End Set
    End Property

    Public Property Subindex2() As Byte
        Get
            Return bpi(mlDBNumber, blShortSubIndex2Offset)
        End Get
        Set(ByVal value As Byte)
            bqi(mlDBNumber, blShortSubIndex2Offset, value)
        End Set
    End Property

    Public Property ToDate() As Date
        Get
            Return bph(mlDBNumber, blToDateOffset)
        End Get
        Set(ByVal value As Date)
            bqg(mlDBNumber, blToDateOffset, value)
        End Set
    End Property

    Public Property TrxNumber() As Short
        Get
            Return bpq(mlDBNumber, blTrxNumberOffset)
        End Get
        Set(ByVal value As Short)
            bqo(mlDBNumber, blTrxNumberOffset, value)
        End Set
    End Property

    ''' <summary>
    ''' Gaps between offsets give field widths, e.g. FromDate 12 + 4 = ToDate at 16 and GUID 20 + 16
    ''' = AlarmIndex at 36, so moving or resizing one field shifts every later offset in that
    ''' branch.
    ''' </summary>
    Protected Sub SetVersionData()

        ' From version 11 the record starts with IDIndex at 0 and ApplyTo at 4; older layouts have
        ' no IDIndex and start ApplyTo at 21.
        If mdVersion >= 11 Then

            blIndex1Offset = 0
            blApplyToOffset = 4
            blIndex4Offset = 6

            If mdVersion >= 18 Then

                ' Version 18 drops the subindex, transaction, period and journal fields and puts
                ' the dates right after NRecord, at 8 + 4 = 12.
                blIndex8Offset = 8

                blShortSubIndex1Offset = -1
                blTrxNumberOffset = -1
                blPeriodOffset = -1
                blJournalIDOffset = -1
                blShortSubIndex2Offset = -1

                blFromDateOffset = 12
                blToDateOffset = 16
                blGUIDOffset = 20

                blIndex2Offset = 36
                blEmailDateOffset = 40
                blUpdateCounterOffset = 44

            Else

                blIndex8Offset = -1

                ' Versions 11 to 17 keep the one-position subindex at 8, so TrxNumber starts at 9
                ' and the dates at 18 and 22.
                blShortSubIndex1Offset = 8
                blTrxNumberOffset = 9
                blPeriodOffset = 13
                blJournalIDOffset = 15
                blShortSubIndex2Offset = 17

                blFromDateOffset = 18
                blToDateOffset = 22

                ' The 16-position GUID at 26 pushes AlarmIndex from 26 to 42 and EmailDate from 30
                ' to 46; only version 14 and later have the update counter.
                If mdVersion >= 14 Then

                    blGUIDOffset = 26

                    blIndex2Offset = 42
                    blEmailDateOffset = 46
                    blUpdateCounterOffset = 50

                Else

                    blGUIDOffset = -1

                    blIndex2Offset = 26
                    blEmailDateOffset = 30
                    blUpdateCounterOffset = -1

                End If


            End If

        Else

            blIndex1Offset = -1

            blApplyToOffset = 21
            blIndex4Offset = 23
            blShortSubIndex1Offset = 25
            blTrxNumberOffset = 26

            ' Version 10 puts Period at 30 instead of 28, so each later field sits two positions
            ' further on than in version 9 and below, e.g. EmailDate at 47 against 45.
            If mdVersion >= 10 Then

                blPeriodOffset = 30
                blJournalIDOffset = 32
                blShortSubIndex2Offset = 34

                blFromDateOffset = 35
                blToDateOffset = 39

                blGUIDOffset = -1

                blIndex2Offset = 43

                blEmailDateOffset = 47
                blUpdateCounterOffset = -1

            Else

                blPeriodOffset = 28
                blJournalIDOffset = 30
                blShortSubIndex2Offset = 32

                blFromDateOffset = 33
                blToDateOffset = 37

                blGUIDOffset = -1

                blIndex2Offset = 41

                blEmailDateOffset = 45
                blUpdateCounterOffset = -1

            End If

        End If

    End Sub

End Class
