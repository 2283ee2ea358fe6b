Option Strict On
Option Explicit On
Option Infer Off

''' <summary>
''' The period table of the general file: the record whose first two bytes hold 4. Periods 1
''' to 41 each have a start and an end date.
''' </summary>
<ComClass(GeneralData.ClassId, GeneralData.InterfaceId, GeneralData.EventsId)> _
Public Class GeneralData

    Public Const ClassId As String = "b73656e9-0142-4c6f-982d-609543e8f54c"
    Public Const InterfaceId As String = "98fde3e6-ef3e-4e2f-813c-adc432d025b4"
    Public Const EventsId As String = "de27657d-bbe1-46db-a513-1d04b754d704"

    Private mlDBNumber As Short
    Private mdVersion As Double

    Private blKindOffset As Short
    Private blCurrentPeriodOffset As Short
    Private blPeriodStartDateOffset As Short
    Private blPeriodEndDateOffset As Short

    ''' <summary>
    ''' Call this before using any property. A negative database number returns False and leaves
    ''' the version and offsets unset.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean

        mlDBNumber = pbNumber
        If mlDBNumber < 0 Then
            Return False
        End If

        mdVersion = FileStates(mlDBNumber).PeachtreeVersion

        Call SetVersionData()

        Return True
    End Function

    ''' <summary>
    ''' Clears the record and marks it as the period table record (4 in its first two
    ''' bytes), ready to insert. Always returns 0.
    ''' </summary>
    Public Function ClearRecord() As Short
        Call ClearRecordBuffer(mlDBNumber)
        Call SetRecordInt16(mlDBNumber, blKindOffset, 4S)
        Return 0
    End Function

    Public Property CurrentPeriod() As Short
        Get
            Return GetRecordInt16(mlDBNumber, blCurrentPeriodOffset)
        End Get
        Set(ByVal Value As Short)
            Call SetRecordInt16(mlDBNumber, blCurrentPeriodOffset, Value)
        End Set
    End Property

    Public Property PeriodStartDate(ByVal Period As Short) As Date
        Get
            Return GetRecordDate(mlDBNumber, PeriodOffset(blPeriodStartDateOffset, Period, 4))
        End Get
        Set(ByVal Value As Date)
            Call SetRecordDate(mlDBNumber, PeriodOffset(blPeriodStartDateOffset, Period, 4), Value)
        End Set
    End Property

    Public Property PeriodEndDate(ByVal Period As Short) As Date
        Get
            Return GetRecordDate(mlDBNumber, PeriodOffset(blPeriodEndDateOffset, Period, 4))
        End Get
        Set(ByVal Value As Date)
            Call SetRecordDate(mlDBNumber, PeriodOffset(blPeriodEndDateOffset, Period, 4), Value)
        End Set
    End Property

    ''' <summary>
    ''' Every record of the general file starts with its kind at 0, a GUID at 2 and an update
    ''' counter at 18. Here CurrentPeriod follows at 22, then 41 start dates and 41 end dates of 4
    ''' bytes: 352 bytes.
    ''' </summary>
    Private Sub SetVersionData()

        blKindOffset = 0
        blCurrentPeriodOffset = 22
        blPeriodStartDateOffset = 24
        blPeriodEndDateOffset = 188

    End Sub

End Class
