Option Strict On
Option Explicit On
Option Infer Off

''' <summary>
''' The ship methods of the general file: the record whose first two bytes hold 7. Methods 1 to
''' 10 each have a description, the text a journal header's ShipVia holds.
''' </summary>
<ComClass(DefaultShipMethod.ClassId, DefaultShipMethod.InterfaceId, DefaultShipMethod.EventsId)> _
Public Class DefaultShipMethod

    Public Const ClassId As String = "a0bb73d3-ad65-43e5-a299-a14c9e396b4e"
    Public Const InterfaceId As String = "0b9197e6-f45d-468a-a5c4-c3b8b0bf204f"
    Public Const EventsId As String = "cd0d2402-dbc2-4376-8980-93e2bd4caaaf"

    Private mlDBNumber As Short
    Private mdVersion As Double

    Private blKindOffset As Short
    Private blDescriptionOffset As Short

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
    ''' Clears the record and marks it as the ship method record (7 in its first two
    ''' bytes), ready to insert. Always returns 0.
    ''' </summary>
    Public Function ClearRecord() As Short
        Call ClearRecordBuffer(mlDBNumber)
        Call SetRecordInt16(mlDBNumber, blKindOffset, 7S)
        Return 0
    End Function

    Public Property Description(ByVal Index As Short) As String
        Get
            Return GetRecordString(mlDBNumber, MethodOffset(blDescriptionOffset, Index), 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, MethodOffset(blDescriptionOffset, Index), Value, 21)
        End Set
    End Property

    ''' <summary>
    ''' Where a method's description sits for methods 1 to 10; -1 (reads an empty string, writes
    ''' nothing) for any other number.
    ''' </summary>
    Private Function MethodOffset(ByVal ListOffset As Short, ByVal Index As Short) As Integer
        If Index < 1 OrElse Index > 10 Then
            Return -1
        End If
        Return ListOffset + (Index - 1) * 21
    End Function

    ''' <summary>
    ''' Every record of the general file starts with its kind at 0, a GUID at 2 and an update
    ''' counter at 18. Here ten descriptions of 21 bytes follow from 22: 232 bytes.
    ''' </summary>
    Private Sub SetVersionData()

        blKindOffset = 0
        blDescriptionOffset = 22

    End Sub

End Class
