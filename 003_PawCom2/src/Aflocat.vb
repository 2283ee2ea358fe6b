' Exposes a two-field record to COM callers, an integer location type at offset 0 and a
' 31-character description at offset 4, both reached through the database number stored by
' Initialize.
Option Strict On
Option Explicit On
Option Infer Off

<ComClass(Aflocat.ClassId, Aflocat.InterfaceId, Aflocat.EventsId)> _
Public Class Aflocat

    Public Const ClassId As String = "a8304ea1-0a8a-48ee-b5bb-b69e25decf31"
    Public Const InterfaceId As String = "f7215755-17d8-4705-9ec7-546550314408"
    Public Const EventsId As String = "13e0601b-a266-4796-b904-9388f5aaf969"

    Private mlDBNumber As Short
    Private mdVersion As Double

    Private blDesOffset As Short
    Private blMemosAlocatOffset As Short

    ''' <summary>
    ''' A negative number returns False and leaves the offsets unset; the version is read, but
    ''' SetVersionData does not use it.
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

    Public Function ClearRecord() As Short
        Call bpf(mlDBNumber)
        Return 0
    End Function

    Public Property Description() As String
        Get
            Return bpz(mlDBNumber, blDesOffset, 31)
        End Get
        Set(ByVal Value As String)
            Call bqu(mlDBNumber, blDesOffset, Value, 31)
        End Set
    End Property

    Public Property LocationType() As Integer
        Get
            Return bpt(mlDBNumber, blMemosAlocatOffset)
        End Get
        Set(ByVal Value As Integer)
            Call bqq(mlDBNumber, blMemosAlocatOffset, Value)
        End Set
    End Property

    ''' <summary>
    ''' The same layout applies in every version, with the 4-wide integer before the description.
    ''' </summary>
    Private Sub SetVersionData()

        blMemosAlocatOffset = 0
        blDesOffset = 4

    End Sub

End Class
