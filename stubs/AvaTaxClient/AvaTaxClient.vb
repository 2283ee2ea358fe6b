' Stand-in for the sales-tax service's REST client library (Avalara.AvaTax.RestClient) and its web
' service, not the real one. AvaTaxClient has the calls AvaTax for Sage 50 makes; each call goes to
' the local service (LocalService.vb), which checks the credentials against the account in its data
' file, does the work, records the call for the account's audit and raises AvaTaxError on failure.

Public Class AvaTaxClient
    Public Const API_VERSION As String = "1.0-standin"

    Private ReadOnly mAppName As String, mAppVersion As String, mMachineName As String
    Private ReadOnly mEnvironment As AvaTaxEnvironment
    Private mUserName As String, mPassword As String
    Private mAccountId As Integer?, mLicenseKey As String

    Public Sub New(appName As String, appVersion As String, machineName As String, environment As AvaTaxEnvironment)
        mAppName = appName
        mAppVersion = appVersion
        mMachineName = machineName
        mEnvironment = environment
    End Sub

    ''' <summary>A custom address is served by the local sandbox.</summary>
    Public Sub New(appName As String, appVersion As String, machineName As String, customEnvironment As Uri)
        ' In this stub the custom address is ignored and every call goes to the local service's
        ' sandbox store; the real client sends its requests to the given address.
        Me.New(appName, appVersion, machineName, AvaTaxEnvironment.Sandbox)
    End Sub

    Public Function WithSecurity(username As String, password As String) As AvaTaxClient
        mUserName = username
        mPassword = password
        mAccountId = Nothing
        Return Me
    End Function

    Public Function WithSecurity(accountId As Integer, licenseKey As String) As AvaTaxClient
        mAccountId = accountId
        mLicenseKey = licenseKey
        mUserName = Nothing
        Return Me
    End Function

    ' ---- the calls ----

    Public Function Ping() As PingResultModel
        Return Run("GET /api/v2/utilities/ping", True,
            Function(d, s)
                Dim ok = Authenticated(d)
                Return New PingResultModel With {.version = A(d, "serverVersion"), .authenticated = ok,
                    .authenticationType = If(Not ok, AuthenticationTypeId.None, If(mUserName IsNot Nothing, AuthenticationTypeId.UsernamePassword, AuthenticationTypeId.AccountIdLicenseKey)),
                    .authenticatedUserName = If(ok AndAlso mUserName IsNot Nothing, A(d.Element("Account"), "userName"), ""),
                    .authenticatedAccountId = If(ok, CInt(A(d.Element("Account"), "id")), CType(Nothing, Integer?))}
            End Function)
    End Function

    ''' <summary>
    ''' The include argument is ignored in this stub, here and in every other call that takes one;
    ''' the real client passes it to the service as $include. The list also holds only the data
    ''' file's single account.
    ''' </summary>
    Public Function QueryAccounts(include As String, filter As String, top As Integer?, skip As Integer?, orderBy As String) As FetchResult(Of AccountModel)
        Return Run("GET /api/v2/accounts", False,
            Function(d, s)
                Dim e = d.Element("Account")
                Dim status As AccountStatusId
                If Not [Enum].TryParse(A(e, "status"), True, status) Then status = AccountStatusId.Active
                Dim acct As New AccountModel With {.id = CInt(A(e, "id")), .name = A(e, "name"), .accountStatusId = status,
                    .createdDate = DateAttr(e, "created"), .createdUserId = CInt(A(e, "userId")), .effectiveDate = DateAttr(e, "effective"),
                    .endDate = DateAttr(e, "end"), .modifiedDate = DateAttr(e, "modified"), .modifiedUserId = CInt(A(e, "userId"))}
                Return Page({acct}, filter, top, skip, orderBy)
            End Function)
    End Function

    Public Function QueryCompanies(include As String, filter As String, top As Integer?, skip As Integer?, orderBy As String) As FetchResult(Of CompanyModel)
        Return Run("GET /api/v2/companies", False,
            Function(d, s) Page(d.Elements("Company").Select(Function(e) ToCompany(d, e)), filter, top, skip, orderBy))
    End Function

    ''' <summary>The service's own tax codes (those of no company).</summary>
    Public Function ListTaxCodes(filter As String, top As Integer?, skip As Integer?, orderBy As String) As FetchResult(Of TaxCodeModel)
        Return Run("GET /api/v2/definitions/taxcodes", False,
            Function(d, s) Page(d.Elements("TaxCode").Where(Function(e) A(e, "company") = "").Select(Function(e) ToTaxCode(d, e)), filter, top, skip, orderBy))
    End Function

    ''' <summary>The tax codes a company defines for itself.</summary>
    Public Function ListTaxCodesByCompany(companyId As Integer, filter As String, include As String, top As Integer?, skip As Integer?, orderBy As String) As FetchResult(Of TaxCodeModel)
        Return Run("GET /api/v2/companies/" & companyId & "/taxcodes", False,
            Function(d, s)
                Dim code = A(Company(d, companyId.ToString, "id"), "code")
                Return Page(d.Elements("TaxCode").Where(Function(e) Same(A(e, "company"), code)).Select(Function(e) ToTaxCode(d, e)), filter, top, skip, orderBy)
            End Function)
    End Function

    ''' <summary>All tax codes, the service's own and the companies'.</summary>
    Public Function QueryTaxCodes(filter As String, include As String, top As Integer?, skip As Integer?, orderBy As String) As FetchResult(Of TaxCodeModel)
        Return Run("GET /api/v2/taxcodes", False,
            Function(d, s) Page(d.Elements("TaxCode").Select(Function(e) ToTaxCode(d, e)), filter, top, skip, orderBy))
    End Function

    Public Function ListEntityUseCodes(filter As String, top As Integer?, skip As Integer?, orderBy As String) As FetchResult(Of EntityUseCodeModel)
        Return Run("GET /api/v2/definitions/entityusecodes", False,
            Function(d, s) Page(d.Elements("EntityUseCode").Select(Function(e) New EntityUseCodeModel With {.code = A(e, "code"), .name = A(e, "name")}), filter, top, skip, orderBy))
    End Function

    Public Function CreateTransaction(include As String, model As CreateTransactionModel) As TransactionModel
        Return Run("POST /api/v2/transactions/create", False, Function(d, s) Create(d, s, model))
    End Function

    Public Function GetTransactionById(id As Long, Optional include As String = Nothing) As TransactionModel
        Return Run("GET /api/v2/transactions/" & id, False,
            Function(d, s)
                Dim t = s.Docs.FirstOrDefault(Function(x) x.id = id)
                If t Is Nothing Then Throw Fail(ErrorCodeId.EntityNotFoundError, 4, "Document not found.", "No document has the id " & id & ".", "id")
                Return t
            End Function)
    End Function

    Public Function GetTransactionByCode(companyCode As String, transactionCode As String, documentType As DocumentType?, include As String) As TransactionModel
        Return Run("GET " & DocPath(companyCode, transactionCode, ""), False, Function(d, s) Required(d, s, companyCode, transactionCode, documentType))
    End Function

    Public Function CommitTransaction(companyCode As String, transactionCode As String, documentType As DocumentType?, model As CommitTransactionModel) As TransactionModel
        Return Run("POST " & DocPath(companyCode, transactionCode, "/commit"), False,
            Function(d, s)
                Dim t = Required(d, s, companyCode, transactionCode, documentType)
                If t.status = DocumentStatus.Cancelled Then Throw Fail(ErrorCodeId.TransactionAlreadyCancelled, 134, "The document is voided.", "Document '" & t.code & "' is cancelled.", "code")
                t.status = If(model Is Nothing OrElse model.commit.GetValueOrDefault(True), DocumentStatus.Committed, DocumentStatus.Saved)
                t.modifiedDate = Date.Now
                Return t
            End Function)
    End Function

    ''' <summary>A Committed document becomes Saved; others come back unchanged.</summary>
    Public Function UncommitTransaction(companyCode As String, transactionCode As String, documentType As DocumentType?) As TransactionModel
        Return Run("POST " & DocPath(companyCode, transactionCode, "/uncommit"), False,
            Function(d, s)
                Dim t = Required(d, s, companyCode, transactionCode, documentType)
                If t.status = DocumentStatus.Committed Then
                    t.status = DocumentStatus.Saved
                    t.modifiedDate = Date.Now
                End If
                Return t
            End Function)
    End Function

    ''' <summary>DocVoided cancels the document; DocDeleted removes it with its adjusted versions.</summary>
    Public Function VoidTransaction(companyCode As String, transactionCode As String, documentType As DocumentType?, model As VoidTransactionModel) As TransactionModel
        Return Run("POST " & DocPath(companyCode, transactionCode, "/void"), False,
            Function(d, s)
                Dim t = Required(d, s, companyCode, transactionCode, documentType)
                If model IsNot Nothing AndAlso model.code = VoidReasonCode.DocDeleted Then
                    s.Docs.RemoveAll(Function(x) x.companyId = t.companyId AndAlso Same(x.code, t.code) AndAlso x.type = t.type)
                ElseIf t.status = DocumentStatus.Cancelled Then
                    Throw Fail(ErrorCodeId.TransactionAlreadyCancelled, 134, "The document is already voided.", "Document '" & t.code & "' is cancelled.", "code")
                End If
                t.status = DocumentStatus.Cancelled
                t.modifiedDate = Date.Now
                Return t
            End Function)
    End Function

    ''' <summary>$filter as "date between a and b" or "field eq value"; all documents, adjusted ones included.</summary>
    Public Function ListTransactionsByCompany(companyCode As String, include As String, filter As String, top As Integer?, skip As Integer?, orderBy As String) As FetchResult(Of TransactionModel)
        Return Run("GET /api/v2/companies/" & companyCode & "/transactions", False,
            Function(d, s)
                Dim id = CInt(A(Company(d, companyCode), "id"))
                Return Page(s.Docs.Where(Function(t) t.companyId = id), filter, top, skip, orderBy)
            End Function)
    End Function

    Public Function ResolveAddress(line1 As String, line2 As String, line3 As String, city As String, region As String, postalCode As String, country As String, textCase As TextCase?) As AddressResolutionModel
        Return Run("GET /api/v2/addresses/resolve", False, Function(d, s) Resolve(d, {line1, line2, line3}, city, region, postalCode, country, textCase))
    End Function

    ''' <summary>Serves GET /api/v2/accounts/{id}/audit (start, end, $top, $skip).</summary>
    Public Function RestCall(Of T)(verb As String, relativePath As AvaTaxPath, Optional content As Object = Nothing) As T
        Dim request = verb & " " & relativePath.ToString
        Return Run(request, False,
            Function(d, s)
                Dim result As Object = Nothing
                ' This stub serves only the GET of an account's audit; any other verb or path
                ' fails with InvalidArgument. The real RestCall sends any request to the service.
                If Same(verb, "GET") AndAlso relativePath.Template = "/api/v2/accounts/{id}/audit" Then result = Audit(d, s, relativePath)
                If Not TypeOf result Is T Then Throw Fail(ErrorCodeId.InvalidArgument, 2, "The request is not served.", "The service does not serve " & request & " as " & GetType(T).Name & ".", "path")
                Return DirectCast(result, T)
            End Function)
    End Function

    ' ---- plumbing ----

    Private Shared Function DocPath(companyCode As String, code As String, action As String) As String
        Return "/api/v2/companies/" & companyCode & "/transactions/" & code & action
    End Function

    Private Function Authenticated(d As XElement) As Boolean
        Dim acct = d.Element("Account")
        If mUserName IsNot Nothing Then Return Same(mUserName, A(acct, "userName")) AndAlso mPassword = A(acct, "password")
        If mAccountId.HasValue Then Return mAccountId.Value.ToString = A(acct, "id") AndAlso mLicenseKey = A(acct, "licenseKey")
        Return False
    End Function

    ''' <summary>
    ''' Runs one call against the local service under a lock: loads the data file and the store,
    ''' checks the credentials (unless open), does the work, records the call and saves the store.
    ''' </summary>
    Private Function Run(Of T)(request As String, open As Boolean, work As Func(Of XElement, ServiceStore, T)) As T
        SyncLock Gate
            Dim d = LoadData()
            Dim file = StorePath(mEnvironment)
            Dim s = LoadStore(file)
            Dim ok = Authenticated(d)
            Dim entry As New AuditModel With {.transactionId = s.NewId, .serverTimestamp = Date.UtcNow, .requestUrl = request, .ipAddress = "127.0.0.1",
                .machineName = mMachineName, .clientName = mAppName, .clientVersion = mAppVersion, .adapterVersion = API_VERSION,
                .serverName = "local stand-in (" & mEnvironment.ToString & ")", .serverVersion = A(d, "serverVersion"), .severityLevelId = 0}
            If ok Then entry.accountId = CInt(A(d.Element("Account"), "id"))
            Try
                If Not open AndAlso Not ok Then
                    Throw Fail(ErrorCodeId.AuthenticationException, 30, "Authentication failed.", "The credentials do not match the service's account.", "HttpRequestHeaders")
                End If
                Return work(d, s)
            Catch ex As AvaTaxError
                entry.severityLevelId = 2
                Throw
            Finally
                s.Audit.Add(entry)
                SaveStore(file, s)
            End Try
        End SyncLock
    End Function
End Class
