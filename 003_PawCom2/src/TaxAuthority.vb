Option Strict On
Option Explicit On
Option Infer Off

''' <summary>
''' One sales tax authority record. ID is what a sales tax code names in its Authority list, and
''' AccountIndex the Index of the authority's chart account.
''' </summary>
<ComClass(TaxAuthority.ClassId, TaxAuthority.InterfaceId, TaxAuthority.EventsId)> _
Public Class TaxAuthority

    Public Const ClassId As String = "31e47c70-cfb3-4bd4-be23-fd0095ed95d7"
    Public Const InterfaceId As String = "dbc13c68-50b1-4aad-b19c-353d466d8dd3"
    Public Const EventsId As String = "268cee1d-9ebf-40e4-ad7f-0ae76d21a989"

    Private mlDBNumber As Short
    Private mdVersion As Double

    Private blIDOffset As Short
    Private blAccountIndexOffset As Short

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
    ''' Always returns 0.
    ''' </summary>
    Public Function ClearRecord() As Short
        Call ClearRecordBuffer(mlDBNumber)
        Return 0
    End Function

    Public Property ID() As String
        Get
            Return GetRecordString(mlDBNumber, blIDOffset, 9)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blIDOffset, Value, 9)
        End Set
    End Property

    Public Property AccountIndex() As Integer
        Get
            Return GetRecordInt32(mlDBNumber, blAccountIndexOffset)
        End Get
        Set(ByVal Value As Integer)
            Call SetRecordInt32(mlDBNumber, blAccountIndexOffset, Value)
        End Set
    End Property

    ''' <summary>
    ''' The ID (9 bytes, as wide as a tax code's authority) at 0, the account index at 9: 13 bytes.
    ''' </summary>
    Private Sub SetVersionData()

        blIDOffset = 0
        blAccountIndexOffset = 9

    End Sub

End Class
