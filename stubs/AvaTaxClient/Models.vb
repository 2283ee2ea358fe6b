' Stand-in for the sales-tax service's REST client library (Avalara.AvaTax.RestClient) and its web
' service, not the real one. This file holds the enums, request and response models, paths and
' errors, limited to the members that AvaTax for Sage 50 uses. Fields that the callers read with
' .Value are Nullable; lists start empty so that they are never Nothing.

Public Enum AvaTaxEnvironment
    Production = 0
    Sandbox = 1
End Enum

Public Enum DocumentType
    Any = -1
    SalesOrder = 0
    SalesInvoice = 1
    ReturnInvoice = 5
End Enum

Public Enum DocumentStatus
    Temporary = 0
    Saved = 1
    Posted = 2
    Committed = 3
    Cancelled = 4
    Adjusted = 5
End Enum

Public Enum TaxOverrideType
    None = 0
    ''' <summary>
    ''' TaxDate is 1 here; in the library it is 3, after TaxAmount and Exemption, so the numeric
    ''' value does not match the real enum.
    ''' </summary>
    TaxDate = 1
End Enum

Public Enum VoidReasonCode
    ''' <summary>
    ''' DocDeleted and DocVoided are 0 and 1 here, whereas the library numbers them 2 and 3, after
    ''' Unspecified and PostFailed.
    ''' </summary>
    DocDeleted = 0
    DocVoided = 1
End Enum

Public Enum TextCase
    Mixed = 0
    Upper = 1
End Enum

Public Enum AdjustmentReason
    NotAdjusted = 0
    Other = 1
End Enum

Public Enum JurisdictionType
    Country = 0
    State = 1
End Enum

Public Enum Sourcing
    Destination = 0
End Enum

Public Enum BoundaryLevel
    Zip5 = 0
End Enum

Public Enum AuthenticationTypeId
    None = 0
    UsernamePassword = 1
    AccountIdLicenseKey = 2
End Enum

Public Enum AccountStatusId
    Inactive = 0
    Active = 1
    Test = 2
    [New] = 3
End Enum

Public Enum SeverityLevel
    Success = 0
    Warning = 1
    [Error] = 2
    Exception = 3
End Enum

''' <summary>Error codes of the local service; ErrorInfo.code carries their names as text.</summary>
Public Enum ErrorCodeId
    ServerConfiguration
    AuthenticationException
    InvalidArgument
    CompanyInvalidException
    EntityNotFoundError
    TransactionAlreadyCommitted
    TransactionAlreadyCancelled
End Enum

Public Class Constants
    ''' <summary>
    ''' Both addresses are local ones in this stub, whereas the library's constants point at the
    ''' public AvaTax sandbox and production services over HTTPS.
    ''' </summary>
    Public Const AVATAX_SANDBOX_URL As String = "local://avatax-standin/sandbox"
    Public Const AVATAX_PRODUCTION_URL As String = "local://avatax-standin/production"
End Class

''' <summary>
''' Holds only the record list here; the library's fetch result also carries the total record count
''' and a link to the next page.
''' </summary>
Public Class FetchResult(Of T)
    Public value As New List(Of T)
End Class

''' <summary>A service path: a template with {fields} and a query string.</summary>
Public Class AvaTaxPath
    Friend Template As String
    Friend Fields As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Friend Query As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(template As String)
        Me.Template = template
    End Sub

    Public Sub ApplyField(name As String, value As Object)
        Fields(name) = If(value Is Nothing, "", value.ToString)
    End Sub

    Public Sub AddQuery(name As String, value As Object)
        If value IsNot Nothing Then Query(name) = value.ToString
    End Sub

    Public Overrides Function ToString() As String
        Dim s = Template
        For Each f In Fields
            s = s.Replace("{" & f.Key & "}", Uri.EscapeDataString(f.Value))
        Next
        If Query.Count > 0 Then s &= "?" & String.Join("&", Query.Select(Function(q) q.Key & "=" & Uri.EscapeDataString(q.Value)))
        Return s
    End Function
End Class

' ---- errors ----

Public Class ErrorDetail
    Public code, message, description, refersTo As String
    Public number As Integer?
    Public severity As SeverityLevel?
End Class

Public Class ErrorInfo
    Public code, message, target As String
    Public details As New List(Of ErrorDetail)
End Class

Public Class ErrorResult
    Public [error] As ErrorInfo

    Public Overrides Function ToString() As String
        If [error] Is Nothing Then Return ""
        Dim s = [error].code & ": " & [error].message & " (target " & [error].target & ")"
        For Each d In [error].details
            s &= Environment.NewLine & d.number & " " & d.code & ": " & d.message & " " & d.description
        Next
        Return s
    End Function
End Class

Public Class AvaTaxError
    Inherits Exception
    Public ReadOnly Property [error] As ErrorResult

    Friend Sub New(result As ErrorResult)
        MyBase.New(result.error.message)
        [error] = result
    End Sub
End Class

' ---- requests ----

Public Class AddressLocationInfo
    Public line1, line2, line3, city, region, postalCode, country As String
    Public latitude, longitude As Decimal?
End Class

Public Class AddressesModel
    Public singleLocation, shipFrom, shipTo As AddressLocationInfo
End Class

Public Class LineItemModel
    Public number, itemCode, revenueAccount, taxCode, ref1, description As String
    Public quantity, amount As Decimal?
End Class

Public Class TaxOverrideModel
    Public type As TaxOverrideType?
    Public taxDate As Date?
    Public reason As String
End Class

Public Class CreateTransactionModel
    Public code As String
    Public lines As New List(Of LineItemModel)
    Public type As DocumentType?
    Public companyCode, salespersonCode, customerCode, customerUsageType, entityUseCode, purchaseOrderNo As String
    Public exemptionNo, referenceCode As String
    Public [date] As Date
    Public discount As Decimal?
    Public addresses As AddressesModel
    Public commit As Boolean?
    Public taxOverride As TaxOverrideModel

    Public Overrides Function ToString() As String
        Return "code=" & code & ", companyCode=" & companyCode & ", type=" & type.ToString & ", date=" & [date].ToString("yyyy-MM-dd") &
            ", lines=" & If(lines Is Nothing, 0, lines.Count) & ", commit=" & commit.ToString
    End Function
End Class

Public Class CommitTransactionModel
    Public commit As Boolean?
End Class

Public Class VoidTransactionModel
    Public code As VoidReasonCode?

    Public Overrides Function ToString() As String
        Return "code=" & code.ToString
    End Function
End Class

' ---- responses ----

Public Class TransactionLineDetailModel
    Public jurisdictionType As JurisdictionType?
    Public jurisCode, jurisName, rateTypeCode, region, taxType, taxName As String
    Public taxableAmount, nonTaxableAmount, rate, tax As Decimal?
    Public exemptReasonId As Integer?
End Class

Public Class TransactionLocationTypeModel
    Public documentLocationTypeId, documentId, documentAddressId As Long?
    Public locationTypeCode As String
End Class

Public Class TransactionLineModel
    Public id, transactionId, destinationAddressId, originAddressId As Long?
    Public lineNumber, customerUsageType, entityUseCode, description, certificateId, exemptNo, itemCode, ref1, ref2 As String
    Public revAccount, taxCode, taxEngine, businessIdentificationNo, taxOverrideReason, hsCode, vatCode As String
    Public boundaryOverrideId, discountTypeId, exemptCertId, taxCodeId, vatNumberTypeId As Integer?
    Public discountAmount, exemptAmount, lineAmount, quantity, tax, taxableAmount, taxCalculated As Decimal?
    Public taxOverrideAmount, costInsuranceFreight As Decimal?
    Public isItemTaxable, isSSTP, taxIncluded As Boolean?
    Public reportingDate, taxDate As Date?
    Public sourcing As Sourcing?
    Public taxOverrideType As TaxOverrideType?
    Public details As New List(Of TransactionLineDetailModel)
    Public nonPassthroughDetails As New List(Of TransactionLineDetailModel)
    Public lineLocationTypes As New List(Of TransactionLocationTypeModel)
    Public parameters As New List(Of String)
End Class

Public Class TransactionAddressModel
    Public id, transactionId As Long?
    Public boundaryLevel As BoundaryLevel?
    Public line1, line2, line3, city, region, postalCode, country, latitude, longitude As String
    Public taxRegionId As Integer?
End Class

Public Class TransactionModel
    ''' <summary>
    ''' Not nullable here, though the library's model declares the id as a nullable 64-bit value.
    ''' </summary>
    Public id As Long
    Public code As String
    Public companyId As Integer?
    Public [date], paymentDate As Date?
    ' A property, since callers also read it as status().
    Public Property status As DocumentStatus?
    Public type As DocumentType?
    Public batchCode, currencyCode, customerUsageType, entityUseCode, customerVendorCode, customerCode, exemptNo As String
    Public locationCode, reportingLocationCode, purchaseOrderNo, referenceCode, salespersonCode, taxOverrideReason As String
    Public adjustmentDescription, region, country, softwareVersion, description, email, businessIdentificationNo As String
    Public reconciled, locked, isSellerImporterOfRecord As Boolean?
    Public taxOverrideType As TaxOverrideType?
    Public taxOverrideAmount, totalAmount, totalExempt, totalDiscount, totalTax, totalTaxable, totalTaxCalculated As Decimal?
    Public exchangeRate As Decimal?
    Public adjustmentReason As AdjustmentReason?
    Public version, modifiedUserId As Integer?
    Public originAddressId, destinationAddressId As Long?
    Public exchangeRateEffectiveDate, modifiedDate, taxDate As Date?
    Public lines As New List(Of TransactionLineModel)
    Public addresses As New List(Of TransactionAddressModel)
    Public locationTypes As New List(Of TransactionLocationTypeModel)
End Class

Public Class ValidatedAddressInfo
    ''' <summary>
    ''' Text fields start as empty strings here, while the library's model leaves them Nothing until
    ''' the service fills them.
    ''' </summary>
    Public line1 As String = "", line2 As String = "", line3 As String = "", city As String = ""
    Public region As String = "", postalCode As String = "", country As String = ""
    Public latitude, longitude As Decimal?
End Class

Public Class CoordinateInfo
    Public latitude, longitude As Decimal?
End Class

Public Class AvaTaxMessage
    Public summary, details, refersTo, severity As String

    Public Overrides Function ToString() As String
        Return summary & ": " & details
    End Function
End Class

Public Class AddressResolutionModel
    Public validatedAddresses As New List(Of ValidatedAddressInfo)
    Public coordinates As New CoordinateInfo
    Public messages As New List(Of AvaTaxMessage)
End Class

Public Class PingResultModel
    Public version, authenticatedUserName As String
    Public authenticated As Boolean?
    Public authenticationType As AuthenticationTypeId?
    Public authenticatedAccountId As Integer?
End Class

Public Class AccountModel
    Public id As Integer
    Public name As String
    Public effectiveDate, endDate, createdDate, modifiedDate As Date?
    Public accountStatusId As AccountStatusId?
    Public createdUserId, modifiedUserId As Integer?
    ''' <summary>Filled only when asked for with include; Nothing otherwise.</summary>
    Public subscriptions, users As List(Of String)
End Class

Public Class CompanyModel
    Public id As Integer
    Public accountId As Integer?
    Public companyCode, name As String
    Public isDefault, isActive As Boolean?
End Class

Public Class TaxCodeModel
    Public id As Integer
    Public companyId As Integer?
    Public taxCode, description As String
    Public isActive As Boolean?
End Class

Public Class EntityUseCodeModel
    Public code, name As String
End Class

Public Class AuditModel
    Public transactionId, referenceId As Long?
    Public accountId, severityLevelId As Integer?
    Public serverTimestamp As Date?
    Public requestUrl, ipAddress, machineName, clientName, clientVersion, adapterVersion, serverName, serverVersion As String
End Class
