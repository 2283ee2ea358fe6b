Option Strict On
Option Explicit On
Option Infer Off

''' <summary>
''' The company record, the only record of the company information file.
''' </summary>
<ComClass(CompanyInformation.ClassId, CompanyInformation.InterfaceId, CompanyInformation.EventsId)> _
Public Class CompanyInformation

    ''' <summary>
    ''' The three constants are the COM class, interface and events identifiers that the ComClass
    ''' attribute publishes; COM clients bind to them, so they must stay fixed and differ from every
    ''' other class's.
    ''' </summary>
    Public Const ClassId As String = "be011e57-e5c5-421c-99cc-5d0e0a40fb14"
    Public Const InterfaceId As String = "e8ddb29f-9450-4506-a676-e401342026d3"
    Public Const EventsId As String = "7644e9a9-7114-4f70-a00f-ae0c1a631b7d"

    ''' <summary>
    ''' The file number handed to every record helper; the fields live in that file's record buffer,
    ''' not in this object.
    ''' </summary>
    Private mlDBNumber As Short
    ''' <summary>
    ''' Captured at Initialize and returned by Version; the field layout below does not depend on
    ''' it.
    ''' </summary>
    Private mdVersion As Double

    ''' <summary>
    ''' Byte offsets of each field, set by SetVersionData; they are 0 until Initialize succeeds, so
    ''' before then every property addresses the start of the record.
    ''' </summary>
    Private blCompanyNameOffset As Short
    Private blAddress1Offset As Short
    Private blAddress2Offset As Short
    Private blCityOffset As Short
    Private blStateOffset As Short
    Private blZipcodeOffset As Short
    Private blCountryOffset As Short
    Private blPhoneNumberOffset As Short
    Private blFaxNumberOffset As Short
    Private blSEINOffset As Short
    Private blSUINOffset As Short
    Private blFEINOffset As Short
    Private blWebSiteOffset As Short
    Private blEmailOffset As Short
    Private blCompanyTypeOffset As Short
    Private blPostingTypeOffset As Short
    Private blIsCashBasisOffset As Short
    Private blLastArchiveDateOffset As Short
    Private blDBNServerOffset As Short
    Private blUseAuditTrailOffset As Short
    Private blDirDepActiveOffset As Short

    ''' <summary>
    ''' Call this before using any property. A negative database number returns False and leaves
    ''' the version and offsets unset.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean

        ' Stored before the check, so a failed call still leaves the negative number in place.
        mlDBNumber = pbNumber
        If mlDBNumber < 0 Then
            Return False
        End If

        ' FileStates is indexed by this number, so it must also be within that array's range.
        mdVersion = FileStates(mlDBNumber).PeachtreeVersion

        Call SetVersionData()

        Return True
    End Function

    ''' <summary>
    ''' Always returns 0.
    ''' </summary>
    Public Function ClearRecord() As Short
        ' The return value carries no status; the record buffer of this file number is what
        ' changes.
        Call ClearRecordBuffer(mlDBNumber)
        Return 0
    End Function

    Public Property CompanyName() As String
        Get
            ' 40 is the field's byte width and must match the gap to Address1 at 40 in
            ' SetVersionData; a change to either must be made to both, and to Name.
            Return GetRecordString(mlDBNumber, blCompanyNameOffset, 40)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blCompanyNameOffset, Value, 40)
        End Set
    End Property

    ''' <summary>
    ''' The company name under the name the address forms use: the same field as CompanyName, so a
    ''' name saved here reads back through CompanyName.
    ''' </summary>
    Public Property Name() As String
        Get
            ' Same offset and width as CompanyName, so any layout change to that field has to be
            ' repeated here.
            Return GetRecordString(mlDBNumber, blCompanyNameOffset, 40)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blCompanyNameOffset, Value, 40)
        End Set
    End Property

    Public Property Address1() As String
        Get
            ' 51 bytes from 40 reach 91, where Address2 starts.
            Return GetRecordString(mlDBNumber, blAddress1Offset, 51)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blAddress1Offset, Value, 51)
        End Set
    End Property

    Public Property Address2() As String
        Get
            ' 91 + 51 = 142, the City offset.
            Return GetRecordString(mlDBNumber, blAddress2Offset, 51)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blAddress2Offset, Value, 51)
        End Set
    End Property

    Public Property City() As String
        Get
            ' 142 + 21 = 163, the State offset.
            Return GetRecordString(mlDBNumber, blCityOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blCityOffset, Value, 21)
        End Set
    End Property

    Public Property State() As String
        Get
            ' Three bytes from 163 to 165.
            Return GetRecordString(mlDBNumber, blStateOffset, 3)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blStateOffset, Value, 3)
        End Set
    End Property

    Public Property Zipcode() As String
        Get
            ' 166 + 13 = 179, the Country offset.
            Return GetRecordString(mlDBNumber, blZipcodeOffset, 13)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blZipcodeOffset, Value, 13)
        End Set
    End Property

    Public Property Country() As String
        Get
            ' 179 + 16 = 195, the PhoneNumber offset.
            Return GetRecordString(mlDBNumber, blCountryOffset, 16)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blCountryOffset, Value, 16)
        End Set
    End Property

    Public Property PhoneNumber() As String
        Get
            ' The phone, fax and the three tax ID fields are each 21 bytes, laid end to end from
            ' 195 to 299.
            Return GetRecordString(mlDBNumber, blPhoneNumberOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blPhoneNumberOffset, Value, 21)
        End Set
    End Property

    Public Property FaxNumber() As String
        Get
            Return GetRecordString(mlDBNumber, blFaxNumberOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blFaxNumberOffset, Value, 21)
        End Set
    End Property

    Public Property SEIN() As String
        Get
            Return GetRecordString(mlDBNumber, blSEINOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blSEINOffset, Value, 21)
        End Set
    End Property

    Public Property SUIN() As String
        Get
            Return GetRecordString(mlDBNumber, blSUINOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blSUINOffset, Value, 21)
        End Set
    End Property

    Public Property FEIN() As String
        Get
            Return GetRecordString(mlDBNumber, blFEINOffset, 21)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blFEINOffset, Value, 21)
        End Set
    End Property

    Public Property WebSite() As String
        Get
            ' 300 + 51 = 351, the Email offset.
            Return GetRecordString(mlDBNumber, blWebSiteOffset, 51)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blWebSiteOffset, Value, 51)
        End Set
    End Property

    Public Property Email() As String
        Get
            ' 65 bytes from 351 reach 416, the first of the numeric fields.
            Return GetRecordString(mlDBNumber, blEmailOffset, 65)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blEmailOffset, Value, 65)
        End Set
    End Property

    Public Property CompanyType() As Short
        Get
            ' A two-byte integer at 416 and 417; CompanyTypeDescription turns the code into text.
            Return GetRecordInt16(mlDBNumber, blCompanyTypeOffset)
        End Get
        Set(ByVal Value As Short)
            Call SetRecordInt16(mlDBNumber, blCompanyTypeOffset, Value)
        End Set
    End Property

    Public Property PostingType() As Short
        Get
            ' Two bytes at 418 and 419.
            Return GetRecordInt16(mlDBNumber, blPostingTypeOffset)
        End Get
        Set(ByVal Value As Short)
            Call SetRecordInt16(mlDBNumber, blPostingTypeOffset, Value)
        End Set
    End Property

    Public Property IsCashBasis() As Boolean
        Get
            ' One byte at 420; the layout gives each flag a single byte.
            Return GetRecordBoolean(mlDBNumber, blIsCashBasisOffset)
        End Get
        Set(ByVal Value As Boolean)
            Call SetRecordBoolean(mlDBNumber, blIsCashBasisOffset, Value)
        End Set
    End Property

    Public Property LastArchiveDate() As Date
        Get
            ' The date takes the four bytes from 421 to 424; how they encode it is up to
            ' GetRecordDate and SetRecordDate.
            Return GetRecordDate(mlDBNumber, blLastArchiveDateOffset)
        End Get
        Set(ByVal Value As Date)
            Call SetRecordDate(mlDBNumber, blLastArchiveDateOffset, Value)
        End Set
    End Property

    Public Property DBNServer() As String
        Get
            ' 31 bytes from 425 reach 456, the first of the two trailing flags.
            Return GetRecordString(mlDBNumber, blDBNServerOffset, 31)
        End Get
        Set(ByVal Value As String)
            Call SetRecordString(mlDBNumber, blDBNServerOffset, Value, 31)
        End Set
    End Property

    Public Property UseAuditTrail() As Boolean
        Get
            ' One byte at 456.
            Return GetRecordBoolean(mlDBNumber, blUseAuditTrailOffset)
        End Get
        Set(ByVal Value As Boolean)
            Call SetRecordBoolean(mlDBNumber, blUseAuditTrailOffset, Value)
        End Set
    End Property

    Public Property DirDepActive() As Boolean
        Get
            ' One byte at 457, the last of the 458-byte record.
            Return GetRecordBoolean(mlDBNumber, blDirDepActiveOffset)
        End Get
        Set(ByVal Value As Boolean)
            Call SetRecordBoolean(mlDBNumber, blDirDepActiveOffset, Value)
        End Set
    End Property

    ''' <summary>
    ''' The data version of the open company, for example 27.1.
    ''' </summary>
    Public ReadOnly Property Version() As Double
        Get
            ' 0 until a successful Initialize, since nothing else sets the field.
            Return mdVersion
        End Get
    End Property

    ''' <summary>
    ''' The text of a company type code; the codes 0 to 4 are listed in this order, and any other
    ''' code gives an empty string. Nothing is read from the record.
    ''' </summary>
    Public ReadOnly Property CompanyTypeDescription(ByVal Index As Short) As String
        Get
            ' Index is the code to describe, not a record field; pass CompanyType to describe the
            ' current company.
            Select Case Index
                Case 0 : Return "Corporation"
                Case 1 : Return "S Corporation"
                Case 2 : Return "Partnership"
                Case 3 : Return "Sole Proprietorship"
                Case 4 : Return "Limited Liability Company"
                Case Else : Return String.Empty
            End Select
        End Get
    End Property

    ''' <summary>
    ''' One layout: each field starts where the one before it ends, up to DirDepActive at 457; the
    ''' record is 458 bytes.
    ''' </summary>
    Private Sub SetVersionData()

        ' Each offset is the one before plus its width, for example Email at 351 + 65 = 416 gives
        ' CompanyType; a field inserted or widened shifts every offset after it.
        blCompanyNameOffset = 0
        blAddress1Offset = 40
        blAddress2Offset = 91
        blCityOffset = 142
        blStateOffset = 163
        blZipcodeOffset = 166
        blCountryOffset = 179
        blPhoneNumberOffset = 195
        blFaxNumberOffset = 216
        blSEINOffset = 237
        blSUINOffset = 258
        blFEINOffset = 279
        blWebSiteOffset = 300
        blEmailOffset = 351
        blCompanyTypeOffset = 416
        blPostingTypeOffset = 418
        blIsCashBasisOffset = 420
        blLastArchiveDateOffset = 421
        blDBNServerOffset = 425
        blUseAuditTrailOffset = 456
        blDirDepActiveOffset = 457

    End Sub

End Class
