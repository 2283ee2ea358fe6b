' Exposes one address record to COM callers as typed properties, each reading or writing a field
' at a fixed offset within the record selected by the stored database number. Initialize must run
' first: it stores the number, reads the record version and calls SetVersionData, which fills
' every offset the properties use. From version 26 the two address lines widen from 31 to 51
' characters, which moves every later field, and below version 14 there is no GUID or update
' counter.
Option Strict On
Option Explicit On
Option Infer Off

''' <summary>
''' The three constants below give COM the class, interface and events identities, so changing them
''' changes how COM clients find this class.
''' </summary>
<ComClass(Addresses.ClassId, Addresses.InterfaceId, Addresses.EventsId)> _
Public Class Addresses

    Public Const ClassId As String = "54bc8d95-df34-4031-bd04-50143052c703"
    Public Const InterfaceId As String = "cbf2837a-9f5f-4410-9785-3b299e2619bf"
    Public Const EventsId As String = "0f05a54d-06a3-4142-ba0a-9aee6cffbebd"

    Private mlDBNumber As Short
    Private mdVersion As Double

    ''' <summary>
    ''' Positions of fields in the record, set only by SetVersionData; -1 marks a field the current
    ''' layout lacks.
    ''' </summary>
    Private blRecNumOffset As Short
    Private blCusNumOffset As Short
    Private blVenNumOffset As Short
    Private blAddTypeNumOffset As Short
    Private blAddTypeDescOffset As Short
    Private blNameOffset As Short
    Private blAddr1Offset As Short
    Private blAddr2Offset As Short
    Private blCityOffset As Short
    Private blStateOffset As Short
    Private blZipOffset As Short
    Private blCountryOffset As Short
    Private blGUIDOffset As Short
    Private blTaxCodeOffset As Short
    Private blUpdtCounter As Short

    ''' <summary>
    ''' A negative number is stored but returns False before the version is read, so the offsets are
    ''' not recomputed; check the result before using the properties.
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
    ''' Returns 0 once bpf returns, whatever bpf did.
    ''' </summary>
    Public Function ClearRecord() As Short
        Call bpf(mlDBNumber)
        Return 0
    End Function

    Public Property AddressRecordNumber() As Integer
        Get
            Return bpt(mlDBNumber, blRecNumOffset)
        End Get
        Set(ByVal Value As Integer)
            Call bqq(mlDBNumber, blRecNumOffset, Value)
        End Set
    End Property

    Public Property CustomerRecordNumber() As Integer
        Get
            Return bpt(mlDBNumber, blCusNumOffset)
        End Get
        Set(ByVal Value As Integer)
            Call bqq(mlDBNumber, blCusNumOffset, Value)
        End Set
    End Property

    Public Property VendorRecordNumber() As Integer
        Get
            Return bpt(mlDBNumber, blVenNumOffset)
        End Get
        Set(ByVal Value As Integer)
            Call bqq(mlDBNumber, blVenNumOffset, Value)
        End Set
    End Property

    Public Property AddressTypeNumber() As Integer
        Get
            Return bpt(mlDBNumber, blAddTypeNumOffset)
        End Get
        Set(ByVal Value As Integer)
            Call bqq(mlDBNumber, blAddTypeNumOffset, Value)
        End Set
    End Property

    ''' <summary>
    ''' The last argument to bpz and bqu is the field width, and it matches the gap to the next
    ''' offset, here 37 - 16 = 21.
    ''' </summary>
    Public Property AddressTypeDesc() As String
        Get
            Return bpz(mlDBNumber, blAddTypeDescOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call bqu(mlDBNumber, blAddTypeDescOffset, Value, 21)
        End Set
    End Property

    Public Property Name() As String
        Get
            Return bpz(mlDBNumber, blNameOffset, 40)
        End Get
        Set(ByVal Value As String)
            Call bqu(mlDBNumber, blNameOffset, Value, 40)
        End Set
    End Property

    ''' <summary>
    ''' The width must agree with SetVersionData: below 26 the line holds 31 characters and
    ''' AddressLine2 starts at 77 + 31 = 108, otherwise 51 and 77 + 51 = 128.
    ''' </summary>
    Public Property AddressLine1() As String
        Get
            If mdVersion < 26 Then
                Return bpz(mlDBNumber, blAddr1Offset, 31)
            Else
                Return bpz(mlDBNumber, blAddr1Offset, 51)
            End If
        End Get
        Set(ByVal Value As String)
            If mdVersion < 26 Then
                Call bqu(mlDBNumber, blAddr1Offset, Value, 31)
            Else
                Call bqu(mlDBNumber, blAddr1Offset, Value, 51)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The chosen width also fixes where City begins: 108 + 31 = 139 or 128 + 51 = 179.
    ''' </summary>
    Public Property AddressLine2() As String
        Get
            If mdVersion < 26 Then
                Return bpz(mlDBNumber, blAddr2Offset, 31)
            Else
                Return bpz(mlDBNumber, blAddr2Offset, 51)
            End If
        End Get
        Set(ByVal Value As String)
            If mdVersion < 26 Then
                Call bqu(mlDBNumber, blAddr2Offset, Value, 31)
            Else
                Call bqu(mlDBNumber, blAddr2Offset, Value, 51)
            End If
        End Set
    End Property

    Public Property City() As String
        Get
            Return bpz(mlDBNumber, blCityOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call bqu(mlDBNumber, blCityOffset, Value, 21)
        End Set
    End Property

    Public Property State() As String
        Get
            Return bpz(mlDBNumber, blStateOffset, 3)
        End Get
        Set(ByVal Value As String)
            Call bqu(mlDBNumber, blStateOffset, Value, 3)
        End Set
    End Property

    Public Property ZIP() As String
        Get
            Return bpz(mlDBNumber, blZipOffset, 13)
        End Get
        Set(ByVal Value As String)
            Call bqu(mlDBNumber, blZipOffset, Value, 13)
        End Set
    End Property

    Public Property Country() As String
        Get
            Return bpz(mlDBNumber, blCountryOffset, 16)
        End Get
        Set(ByVal Value As String)
            Call bqu(mlDBNumber, blCountryOffset, Value, 16)
        End Set
    End Property

    ''' <summary>
    ''' Uses bpp and bqm with no width argument; the layout gives it 16 positions, 192 to 208 or 232
    ''' to 248.
    ''' </summary>
    Public Property GUID() As String
        Get
            Return bpp(mlDBNumber, blGUIDOffset)
        End Get
        Set(ByVal Value As String)
            Call bqm(mlDBNumber, blGUIDOffset, Value)
        End Set
    End Property

    ''' <summary>
    ''' Below version 14 the tax code sits at 192, the position newer short-line layouts give to the
    ''' GUID.
    ''' </summary>
    Public Property TaxCode() As String
        Get
            Return bpz(mlDBNumber, blTaxCodeOffset, 9)
        End Get
        Set(ByVal Value As String)
            Call bqu(mlDBNumber, blTaxCodeOffset, Value, 9)
        End Set
    End Property

    Public Property LastUpdateCounter() As Integer
        Get
            Return bpt(mlDBNumber, blUpdtCounter)
        End Get
        Set(ByVal Value As Integer)
            Call bqq(mlDBNumber, blUpdtCounter, Value)
        End Set
    End Property

    ''' <summary>
    ''' Each offset is the previous offset plus that field's width, with integers taking 4, e.g.
    ''' Name at 37 + 40 = AddressLine1 at 77. Fields up to AddressLine1 sit at the same positions in
    ''' every version.
    ''' </summary>
    Protected Sub SetVersionData()

        blRecNumOffset = 0
        blCusNumOffset = 4
        blVenNumOffset = 8
        blAddTypeNumOffset = 12
        blAddTypeDescOffset = 16
        blNameOffset = 37
        blAddr1Offset = 77

        ' Short address lines: City 108 + 31 = 139, State 139 + 21 = 160, ZIP 160 + 3 = 163,
        ' Country 163 + 13 = 176.
        If mdVersion < 26 Then

            blAddr2Offset = 108
            blCityOffset = 139
            blStateOffset = 160
            blZipOffset = 163
            blCountryOffset = 176

            ' Versions 14 to 25 add the GUID at 176 + 16 = 192, the tax code at 208 and the
            ' counter at 208 + 9 = 217. Older layouts have no GUID or counter.
            If mdVersion >= 14 Then
                blGUIDOffset = 192
                blTaxCodeOffset = 208
                blUpdtCounter = 217
            Else
                blGUIDOffset = -1
                blTaxCodeOffset = 192
                blUpdtCounter = -1
            End If

        Else

            ' From version 26 every field from AddressLine2 on moves, e.g. the counter to 248 + 9
            ' = 257.
            blAddr2Offset = 128
            blCityOffset = 179
            blStateOffset = 200
            blZipOffset = 203
            blCountryOffset = 216
            blGUIDOffset = 232
            blTaxCodeOffset = 248
            blUpdtCounter = 257

        End If

    End Sub

End Class
