' Wraps an AvaTax REST client so the program's calls to the tax service pass through one place
' that logs, times and absorbs service errors. One of the two constructors creates myClient, and
' the other methods delegate to it. Most public methods follow one pattern. When gblEventLogging
' is set, the method writes an entry and stores a start time in T1. It then calls the matching
' myClient method. On success it overwrites T1 with the elapsed milliseconds and logs that. A
' service error is logged, usually handed to ShowAvataxError, and turned into a Nothing result, so
' callers test for Nothing instead of catching. AuditAccount builds its request by hand and does
' no logging or catching.
Imports Avalara.AvaTax.RestClient

Public Class LocalClient
    ''' <summary>
    ''' The library client that every method except LogError delegates to. It is assigned only in
    ''' the constructors and stays Nothing if AvaTaxClient's constructor raised AvaTaxError.
    ''' </summary>
    Private myClient As AvaTaxClient
    ''' <summary>
    ''' One field serves every method as a stopwatch. Each method sets it to the current time in
    ''' whole milliseconds at entry, then replaces it with the elapsed time before logging. The
    ''' field therefore holds a start time between those points and a duration afterwards.
    ''' </summary>
    Private T1 As Long

    ''' <summary>
    ''' Creates the client for one of the library's named environments and, when logging is on,
    ''' records how long construction took.
    ''' </summary>
    Public Sub New(appName As String, appVersion As String, machineName As String, environment As AvaTaxEnvironment)
        If gblEventLogging Then
            Try
                ' A tick is 100 nanoseconds, so integer division by 10000 gives whole milliseconds
                ' and drops the remainder. For example, 5,250,000 ticks becomes 525.
                T1 = System.DateTime.UtcNow.Ticks \ 10000
                gblLocalEventLog.WriteEntry("Create AvaTaxClient instance(" + environment.ToString() + ")", EventLogEntryType.Information)
            Catch ex As Exception
                ShowEventLogError("create instance entry", ex)
            End Try
        End If
        Try
            myClient = New AvaTaxClient(appName, appVersion, machineName, environment)
        Catch ex As AvaTaxError
            If gblEventLogging Then
                Try
                    ' The raw data holds the whole exception text, while the entry's message holds
                    ' only ex.Message.
                    Dim data As Byte() = UnicodeStringToBytes(ex.ToString)
                    gblLocalEventLog.WriteEntry("Creation of AvaTaxClient instance failed " + ex.Message, EventLogEntryType.Error, 0, 0, data)
                Catch ex1 As Exception
                    ShowEventLogError("creation error", ex1)
                End Try
            End If
            ShowAvataxError("Creating AvaTaxClient instance", ex)
        End Try
        ' This block runs whether or not construction failed, because the Catch does not leave the
        ' constructor. A failed creation is therefore still reported as created with a time.
        If gblEventLogging Then
            Try
                ' Subtracts the entry time from the current time. For example, a start of 525 and
                ' an end of 537 leave T1 at 12, which is logged as 12 ms.
                T1 = (System.DateTime.UtcNow.Ticks \ 10000) - T1
                gblLocalEventLog.WriteEntry("AvaTaxClient instance created in " & T1 & " ms.", EventLogEntryType.Information)
            Catch ex As Exception
                ShowEventLogError("create instance exit", ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the other constructor, but it targets a caller-given service address instead of
    ''' a named environment.
    ''' </summary>
    Public Sub New(appName As String, appVersion As String, machineName As String, customEnvironment As Uri)
        If gblEventLogging Then
            Try
                T1 = System.DateTime.UtcNow.Ticks \ 10000
                gblLocalEventLog.WriteEntry("Create AvaTaxClient instance(" + customEnvironment.ToString() + ")", EventLogEntryType.Information)
            Catch ex As Exception
                ShowEventLogError("create instance entry", ex)
            End Try
        End If
        Try
            myClient = New AvaTaxClient(appName, appVersion, machineName, customEnvironment)
        Catch ex As AvaTaxError
            If gblEventLogging Then
                ' Here the error entry carries only the message, with no raw data. The write is
                ' not wrapped in its own Try, so an exception from WriteEntry would leave the
                ' constructor.
                gblLocalEventLog.WriteEntry("Creation Of AvaTaxClient instance failed: " + ex.Message, EventLogEntryType.Error)
            End If
            ShowAvataxError("Creating AvaTaxClient instance", ex)
        End Try
        If gblEventLogging Then
            Try
                T1 = (System.DateTime.UtcNow.Ticks \ 10000) - T1
                gblLocalEventLog.WriteEntry("AvaTaxClient instance created in " & T1 & " ms.", EventLogEntryType.Information)
            Catch ex As Exception
                ShowEventLogError("create instance exit", ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Passes a user name and password to the library client and returns the library's
    ''' AvaTaxClient, not this wrapper. It returns Nothing after an AvaTaxError. The call is not
    ''' timed.
    ''' </summary>
    Public Function WithSecurity(username As String, password As String) As AvaTaxClient
        If gblEventLogging Then
            Try
                ' The password is never written; the entry shows a fixed run of asterisks in its
                ' place.
                gblLocalEventLog.WriteEntry("   With (" + username + ", ********)", EventLogEntryType.Information)
            Catch ex As Exception
                ShowEventLogError("WithSecurity", ex)
            End Try
        End If
        Try
            Return myClient.WithSecurity(username, password)
        Catch ex As AvaTaxError
            If gblEventLogging Then
                Try
                    gblLocalEventLog.WriteEntry("   With failed: " + ex.Message, EventLogEntryType.Error)
                Catch ex1 As Exception
                    ShowEventLogError("WithSecurity", ex1)
                End Try
            End If
            ShowAvataxError("WithSecurity", ex)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Account-number and license-key form of WithSecurity, with the same logging, masking and
    ''' Nothing-on-failure handling.
    ''' </summary>
    Public Function WithSecurity(accountId As Integer, licenseKey As String) As AvaTaxClient
        If gblEventLogging Then
            Try
                gblLocalEventLog.WriteEntry("   With (" + CStr(accountId) + ", ********)", EventLogEntryType.Information)
            Catch ex As Exception
                ShowEventLogError("WithSecurity", ex)
            End Try
        End If
        Try
            Return myClient.WithSecurity(accountId, licenseKey)
        Catch ex As AvaTaxError
            If gblEventLogging Then
                Try
                    gblLocalEventLog.WriteEntry("   With failed: " + ex.Message, EventLogEntryType.Error)
                Catch ex1 As Exception
                    ShowEventLogError("WithSecurity", ex1)
                End Try
            End If
            ShowAvataxError("WithSecurity", ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Commits a transaction identified by company code, transaction code and document type, and
    ''' returns the updated TransactionModel or Nothing.
    ''' </summary>
    Public Function CommitTransaction(CompanyCode As String, TransactionCode As String, myDocumentType As DocumentType, Model As CommitTransactionModel) As TransactionModel
        If gblEventLogging Then
            Try
                ' Reads Model.commit for the entry. If Model is Nothing, the exception is caught
                ' below, and T1 is not reset for this call.
                gblLocalEventLog.WriteEntry("CommitTransaction('" + CompanyCode + "' , '" + TransactionCode + "' , '" + myDocumentType.ToString + "' , '" + Model.commit.ToString + "')")
                T1 = System.DateTime.UtcNow.Ticks \ 10000
            Catch ex As Exception
                ShowEventLogError("CommitTransaction entry", ex)
            End Try
        End If
        Try
            ' Assigning to the function name sets the return value without leaving the function,
            ' so the exit logging below still runs and the value is returned when the function
            ' ends.
            CommitTransaction = myClient.CommitTransaction(CompanyCode, TransactionCode, myDocumentType, Model)
        Catch ex As AvaTaxError
            If gblEventLogging Then
                LogError("CommitTransaction error: " + ex.Message, ex)
            End If
            ShowAvataxError("Commit Transaction", ex)
            ' An early Return skips the exit timing. A failed call therefore leaves T1 holding its
            ' start time rather than a duration.
            Return Nothing
        End Try
        If gblEventLogging Then
            Try
                T1 = (System.DateTime.UtcNow.Ticks \ 10000) - T1
                gblLocalEventLog.WriteEntry("CommitTransaction returned TransactionModel in " & T1 & " milliseconds.")
            Catch ex As Exception
                ShowEventLogError("CommittTransaction exit", ex)
            End Try
        End If
    End Function

    ''' <summary>
    ''' Creates a transaction from the given model and returns the service's TransactionModel, or
    ''' Nothing on a service error.
    ''' </summary>
    Public Function CreateTransaction(include As String, model As CreateTransactionModel) As TransactionModel
        If gblEventLogging Then
            Try
                gblLocalEventLog.WriteEntry("CreateTransaction('" + include + "','" + model.ToString + "')")
                T1 = System.DateTime.UtcNow.Ticks \ 10000
            Catch ex As Exception
                ShowEventLogError("CreateTransaction entry", ex)
            End Try
        End If
        Try
            CreateTransaction = myClient.CreateTransaction(include, model)
        Catch ex As AvaTaxError
            If gblEventLogging Then
                LogError("CreateTransaction error: " + ex.Message, ex)
            End If
            ' The model's code is added to the label passed with the error, so the failing
            ' document can be told apart.
            ShowAvataxError("Create Transaction " + model.code, ex)
            Return Nothing
        End Try
        If gblEventLogging Then
            Try
                T1 = (System.DateTime.UtcNow.Ticks \ 10000) - T1
                gblLocalEventLog.WriteEntry("CreateTransaction returned TransactionModel in " + CStr(T1) + " milliseconds.")
            Catch ex As Exception
                ShowEventLogError("CreateTransaction exit", ex)
            End Try
        End If
    End Function

    ''' <summary>
    ''' Fetches one transaction by company code, transaction code and document type. Every service
    ''' error is passed to ShowAvataxError and yields Nothing.
    ''' </summary>
    Public Function GetTransactionByCode(companyCode As String, transactionCode As String, myDocumentType As DocumentType, include As String) As TransactionModel
        If gblEventLogging Then
            Try
                gblLocalEventLog.WriteEntry("GetTransactionByCode('" + companyCode + "','" + transactionCode + "','" + myDocumentType.ToString + "','" + include + "')")
                T1 = System.DateTime.UtcNow.Ticks \ 10000
            Catch ex As Exception
                ShowEventLogError("GetTransactionByCode entry", ex)
            End Try
        End If
        Try
            GetTransactionByCode = myClient.GetTransactionByCode(companyCode, transactionCode, myDocumentType, include)
        Catch ex As AvaTaxError
            If gblEventLogging Then
                LogError("GetTransactionByCode error: " + ex.Message, ex)
            End If
            ShowAvataxError("GetTransactionByCode", ex)
            Return Nothing
        End Try
        If gblEventLogging Then
            Try
                T1 = (System.DateTime.UtcNow.Ticks \ 10000) - T1
                gblLocalEventLog.WriteEntry("GetTransactionByCode returned transaction record in " + CStr(T1) + " milliseconds.")
            Catch ex As Exception
                ShowEventLogError("GetTransactionByCode exit", ex)
            End Try
        End If
    End Function

    ''' <summary>
    ''' Fetches a transaction by its numeric id. include is optional, and when it is omitted,
    ''' concatenating Nothing into the log entry adds empty text.
    ''' </summary>
    Public Function GetTransactionById(id As Long, Optional include As String = Nothing) As TransactionModel
        ' This placeholder is replaced by the service result on success. Unlike the other methods,
        ' the value is returned explicitly at the end.
        Dim myTM As New TransactionModel
        If gblEventLogging Then
            Try
                gblLocalEventLog.WriteEntry("GetTransactionById('" + CStr(id) + "','" + include + "')")
                T1 = System.DateTime.UtcNow.Ticks \ 10000
            Catch ex As Exception
                ShowEventLogError("GetTransactionById entry", ex)
            End Try
        End If
        Try
            myTM = myClient.GetTransactionById(id, include)
        Catch ex As AvaTaxError
            If gblEventLogging Then
                LogError("GetTransactionById error: " + ex.Message, ex)
            End If
            ' The handler reads the first entry of error.error.details, so it expects that list to
            ' be present and non-empty. Number 4 returns Nothing without being passed on. Because
            ' number is nullable, a missing number makes the comparison Nothing, which If treats
            ' as False, so that case is not passed on either.
            If ex.error.error.details(0).number <> 4 Then
                ShowAvataxError("GetTransactionByID", ex)
            End If
            Return Nothing
        End Try
        If gblEventLogging Then
            Try
                T1 = (System.DateTime.UtcNow.Ticks \ 10000) - T1
                gblLocalEventLog.WriteEntry("GetTransactionById returned transaction record in " + CStr(T1) + " milliseconds.")
            Catch ex As Exception
                ShowEventLogError("GetTransactionById exit", ex)
            End Try
        End If
        Return myTM
    End Function

    ''' <summary>
    ''' stop is bracketed because Stop is a Visual Basic keyword. The arguments go to the library in
    ''' the order received.
    ''' </summary>
    Public Function ListTaxCodes(filter As String, [stop] As Integer, skip As Integer, orderBy As String) As FetchResult(Of TaxCodeModel)
        If gblEventLogging Then
            Try
                gblLocalEventLog.WriteEntry("ListTaxCodes('" + filter + "'," + CStr([stop]) + "," + CStr(skip) + ".'" + orderBy + "')")
                T1 = System.DateTime.UtcNow.Ticks \ 10000
            Catch ex As Exception
                ShowEventLogError("ListTaxCodes entry", ex)
            End Try
        End If
        Try
            ListTaxCodes = myClient.ListTaxCodes(filter, [stop], skip, orderBy)
        Catch ex As AvaTaxError
            If gblEventLogging Then
                LogError("ListTaxCodes error: " + ex.Message, ex)
            End If
            ' Number 30 returns Nothing without going to ShowAvataxError, and every other number
            ' is passed on first. A missing number is also not passed on, because the nullable
            ' comparison yields Nothing.
            If ex.error.error.details(0).number <> 30 Then
                ShowAvataxError("List Tax Codes", ex)
            End If
            Return Nothing
        End Try
        If gblEventLogging Then
            Try
                T1 = (System.DateTime.UtcNow.Ticks \ 10000) - T1
                ' ListTaxCodes here reads the function's own return variable. If the result's
                ' value list is Nothing, the exception is caught below and the result is still
                ' returned.
                gblLocalEventLog.WriteEntry("ListTaxCodes returned " + CStr(ListTaxCodes.value.Count) + " TaxCode records in " + CStr(T1) + " milliseconds.")
            Catch ex As Exception
                ShowEventLogError("ListTaxCodes exit", ex)
            End Try
        End If
    End Function

    ''' <summary>
    ''' Lists tax codes for a single company. The company arrives as text and is converted to the
    ''' integer the library expects.
    ''' </summary>
    Public Function ListTaxCodesByCompany(Company As String, filter As String, include As String, [stop] As Integer, skip As Integer, orderBy As String) As FetchResult(Of TaxCodeModel)
        If gblEventLogging Then
            Try
                gblLocalEventLog.WriteEntry("ListTaxCodesByCompany('" + Company + "','" + filter + "'," + CStr([stop]) + "," + CStr(skip) + ".'" + orderBy + "')")
                T1 = System.DateTime.UtcNow.Ticks \ 10000
            Catch ex As Exception
                ShowEventLogError("ListTaxCodesByCompany entry", ex)
            End Try
        End If
        Try
            ' CInt turns text such as "12" into 12. Text that is not a number raises
            ' InvalidCastException before the service is called, and the AvaTaxError handler does
            ' not catch it.
            ListTaxCodesByCompany = myClient.ListTaxCodesByCompany(CInt(Company), filter, include, [stop], skip, orderBy)
        Catch ex As AvaTaxError
            If gblEventLogging Then
                LogError("ListTaxCodesByCompany error: " + ex.Message, ex)
            End If
            ' As in ListTaxCodes and QueryCompanies, one number is kept from the user. Number 3
            ' returns Nothing without a message, and every other number is shown first.
            If ex.error.error.details(0).number <> 3 Then ShowAvataxError("ListTaxCodesByCompany", ex)
            Return Nothing
        End Try
        If gblEventLogging Then
            Try
                T1 = (System.DateTime.UtcNow.Ticks \ 10000) - T1
                gblLocalEventLog.WriteEntry("ListTaxCodesByCompany returned " + CStr(ListTaxCodesByCompany.value.Count) + " TaxCode records in " + CStr(T1) + " milliseconds.")
            Catch ex As Exception
                ShowEventLogError("ListTaxCodesByCompany exit", ex)
            End Try
        End If
    End Function

    ''' <summary>
    ''' Lists entity use codes. Unlike the tax-code lists, every service error here is passed to
    ''' ShowAvataxError before Nothing is returned.
    ''' </summary>
    Public Function ListEntityUseCodes(filter As String, [stop] As Integer, skip As Integer, orderBy As String) As FetchResult(Of EntityUseCodeModel)
        If gblEventLogging Then
            Try
                gblLocalEventLog.WriteEntry("ListEntityUsexCodes('" + filter + "'," + CStr([stop]) + "," + CStr(skip) + ".'" + orderBy + "')")
                T1 = System.DateTime.UtcNow.Ticks \ 10000
            Catch ex As Exception
                ShowEventLogError("ListEntityUseCodes entry", ex)
            End Try
        End If
        Try
            ListEntityUseCodes = myClient.ListEntityUseCodes(filter, [stop], skip, orderBy)
        Catch ex As AvaTaxError
            If gblEventLogging Then
                LogError("ListEntityUseCodes error: " + ex.Message, ex)
            End If
            ShowAvataxError("List Entity Use Codes", ex)
            Return Nothing
        End Try
        If gblEventLogging Then
            Try
                T1 = (System.DateTime.UtcNow.Ticks \ 10000) - T1
                gblLocalEventLog.WriteEntry("ListEntityUseCodes returned " + CStr(ListEntityUseCodes.value.Count) + " EntityUseCode records in " + CStr(T1) + " milliseconds.")
            Catch ex As Exception
                ShowEventLogError("ListEntityUseCodes", ex)
            End Try
        End If

    End Function


    ''' <summary>
    ''' Lists a company's transactions. The company is passed on as its code string, not converted
    ''' to a number as in ListTaxCodesByCompany.
    ''' </summary>
    Public Function ListTransactionsByCompany(companyCode As String, include As String, filter As String, [stop] As Integer, skip As Integer, OrderBy As String) As FetchResult(Of TransactionModel)
        If gblEventLogging Then
            Try
                gblLocalEventLog.WriteEntry("ListTransactionsByCompany('" + companyCode + "','" + include + "','" + filter + "'," + CStr([stop]) + "," + CStr(skip) + ".'" + OrderBy + "')")
                T1 = System.DateTime.UtcNow.Ticks \ 10000
            Catch ex As Exception
                ShowEventLogError("ListTransactionsByCompany entry", ex)
            End Try
        End If
        Try
            ListTransactionsByCompany = myClient.ListTransactionsByCompany(companyCode, include, filter, [stop], skip, OrderBy)
        Catch ex As AvaTaxError
            If gblEventLogging Then
                LogError("ListTransactionsByCompany error: " + ex.Message, ex)
            End If
            ShowAvataxError("List Transactions by Company", ex)
            Return Nothing
        End Try
        If gblEventLogging Then
            Try
                T1 = (System.DateTime.UtcNow.Ticks \ 10000) - T1
                gblLocalEventLog.WriteEntry("ListTransactionsByCompany returned " + CStr(ListTransactionsByCompany.value.Count) + "  TransactionModel records in " + CStr(T1) + " milliseconds.")
            Catch ex As Exception
                ShowEventLogError("ListTrainsactionByCompany exit", ex)
            End Try
        End If
    End Function

    ''' <summary>
    ''' Checks that the service answers and returns the ping result, or Nothing.
    ''' </summary>
    Public Function Ping() As PingResultModel
        If gblEventLogging Then
            Try
                gblLocalEventLog.WriteEntry("Ping")
                T1 = System.DateTime.UtcNow.Ticks \ 10000
            Catch ex As Exception
                ShowEventLogError("Ping entry", ex)
            End Try
        End If
        Try
            Ping = myClient.Ping()
        Catch ex As Exception
            ' This error entry is written outside a Try, so an exception from WriteEntry here
            ' would leave Ping.
            If gblEventLogging Then gblLocalEventLog.WriteEntry("Ping returned an unknown error: " + ex.Message)
            MsgBox("Ping error:" + ex.Message)
            Return Nothing
        End Try
        If gblEventLogging Then
            Try
                T1 = (System.DateTime.UtcNow.Ticks \ 10000) - T1
                gblLocalEventLog.WriteEntry("Ping returned in " + CStr(T1) + " ms.")
            Catch ex As Exception
                ShowEventLogError("Ping exit", ex)
            End Try
        End If
    End Function

    ''' <summary>
    ''' Queries accounts. top and skip are nullable, so a caller can leave either unset, and they
    ''' are passed on unchanged.
    ''' </summary>
    Public Function QueryAccounts(include As String, filter As String, top As Integer?, skip As Integer?, OrderBy As String) As FetchResult(Of AccountModel)
        If gblEventLogging Then
            Try
                gblLocalEventLog.WriteEntry("QueryAccounts('" + CStr(include) + "','" + CStr(filter) + "'," + CStr(top) + "." + CStr(skip) + ",'" + OrderBy + "')")
                T1 = System.DateTime.UtcNow.Ticks \ 10000
            Catch ex As Exception
                ShowEventLogError("QueryAccounts entry", ex)
            End Try
        End If
        Try
            QueryAccounts = myClient.QueryAccounts(include, filter, top, skip, OrderBy)
        Catch ex As AvaTaxError
            If gblEventLogging Then
                LogError("QuesryAccounts  error: " + ex.Message, ex)
            End If
            ShowAvataxError("Query Accounts", ex)
            Return Nothing
        End Try

        If gblEventLogging Then
            Try
                T1 = (System.DateTime.UtcNow.Ticks \ 10000) - T1
                gblLocalEventLog.WriteEntry("QueryAccounts returned " + CStr(QueryAccounts.value.Count) + " Account records in " + CStr(T1) + " milliseconds.")
            Catch ex As Exception
                ShowEventLogError("QueryAccounts exit", ex)
            End Try
        End If

    End Function

    ''' <summary>
    ''' Queries companies. As in ListTaxCodes, number 30 returns Nothing without going to
    ''' ShowAvataxError, and every other number is passed on first.
    ''' </summary>
    Public Function QueryCompanies(Include As String, Filter As String, top As Integer?, skip As Integer?, OrderBy As String) As FetchResult(Of CompanyModel)
        If gblEventLogging Then
            Try
                gblLocalEventLog.WriteEntry("QueryCompanies('" + CStr(Include) + "','" + CStr(Filter) + "'," + CStr(top) + "." + CStr(skip) + ",'" + OrderBy + "')")
                T1 = System.DateTime.UtcNow.Ticks \ 10000
            Catch ex As Exception
                ShowEventLogError("QueryCompanies entry", ex)
            End Try
        End If
        Try
            QueryCompanies = myClient.QueryCompanies(Include, Filter, top, skip, OrderBy)
        Catch ex As AvaTaxError
            If gblEventLogging Then
                LogError("QuesryCompanies  error: " + ex.Message, ex)
            End If
            If ex.error.error.details(0).number <> 30 Then
                ShowAvataxError("Query Companies", ex)
            End If
            Return Nothing
        End Try

        If gblEventLogging Then
            Try
                T1 = (System.DateTime.UtcNow.Ticks \ 10000) - T1
                gblLocalEventLog.WriteEntry("QueryCompanies returned " + CStr(QueryCompanies.value.Count) + " Company records in " + CStr(T1) + " milliseconds.")
            Catch ex As Exception
                ShowEventLogError("QueryCompanies exit", ex)
            End Try
        End If

    End Function

    ''' <summary>
    ''' Queries tax codes. The argument named stop is passed in the position after top, and every
    ''' service error is passed to ShowAvataxError.
    ''' </summary>
    Public Function QueryTaxCodes(Filter As String, include As String, top As Integer?, [stop] As Integer, OrderBy As String) As FetchResult(Of TaxCodeModel)
        If gblEventLogging Then
            Try
                gblLocalEventLog.WriteEntry("QueryTaxCodes('" + CStr(Filter) + "','" + CStr(include) + "'," + CStr(top) + "." + CStr([stop]) + ",'" + OrderBy + "')")
                T1 = System.DateTime.UtcNow.Ticks \ 10000
            Catch ex As Exception
                ShowEventLogError("QueryTaxCodes entry", ex)
            End Try
        End If
        Try
            QueryTaxCodes = myClient.QueryTaxCodes(Filter, include, top, [stop], OrderBy)
        Catch ex As AvaTaxError
            If gblEventLogging Then
                LogError("QuesryTaxCodes error: " + ex.Message, ex)
            End If
            ShowAvataxError("Query Tax Codes", ex)
            Return Nothing
        End Try

        If gblEventLogging Then
            Try
                T1 = (System.DateTime.UtcNow.Ticks \ 10000) - T1
                gblLocalEventLog.WriteEntry("QueryTaxCodes returned " + CStr(QueryTaxCodes.value.Count) + " TaxCode records in " + CStr(T1) + " milliseconds.")
            Catch ex As Exception
                ShowEventLogError("QueryTaxCodes exit", ex)
            End Try
        End If
    End Function

    ''' <summary>
    ''' Resolves a postal address field by field. myTestCase is nullable and passed through
    ''' unchanged.
    ''' </summary>
    Public Function ResolveAddress(Line1 As String, line2 As String, line3 As String, city As String, region As String, postalCode As String, country As String, myTestCase As TextCase?) As AddressResolutionModel
        If gblEventLogging Then
            Try
                gblLocalEventLog.WriteEntry("ResolveAddress('" + CStr(Line1) + "','" + CStr(line2) + "','" + CStr(line3) + "'.'" + CStr(city) + "','" + CStr(region) + "','" + CStr(postalCode) + "','" + CStr(country) + "')")
                T1 = System.DateTime.UtcNow.Ticks \ 10000
            Catch ex As Exception
                ShowEventLogError("ResolveAddress entry", ex)
            End Try
        End If
        Try
            ResolveAddress = myClient.ResolveAddress(Line1, line2, line3, city, region, postalCode, country, myTestCase)
        Catch ex As AvaTaxError
            If gblEventLogging Then
                LogError("Resolve Address error: " + ex.Message, ex)
            End If
            ' Errors here are only logged, never passed to ShowAvataxError, so the caller just
            ' receives Nothing and must handle an unresolved address itself.
            Return Nothing
        End Try
        If gblEventLogging Then
            Try
                T1 = (System.DateTime.UtcNow.Ticks \ 10000) - T1
                gblLocalEventLog.WriteEntry("ResolveAddress returned resolved address in " & T1 & " milliseconds.")
            Catch ex As Exception
                ShowEventLogError("ResolveAddress exit", ex)
            End Try
        End If
    End Function

    ''' <summary>
    ''' Reverses a commit on the identified transaction and returns the updated TransactionModel, or
    ''' Nothing after a service error.
    ''' </summary>
    Public Function UncommitTransaction(CompanyCode As String, TransactionCode As String, myDocumentType As DocumentType) As TransactionModel
        If gblEventLogging Then
            Try
                gblLocalEventLog.WriteEntry("UncommitTransaction('" + CStr(CompanyCode) + "','" + CStr(TransactionCode) + "','" + CStr(myDocumentType.ToString) + "')")
                T1 = System.DateTime.UtcNow.Ticks \ 10000
            Catch ex As Exception
                ShowEventLogError("UncommitTransaction entry", ex)
            End Try
        End If
        Try
            UncommitTransaction = myClient.UncommitTransaction(CompanyCode, TransactionCode, myDocumentType)
        Catch ex As AvaTaxError
            If gblEventLogging Then
                LogError("UncommitTransaction error: " + ex.Message, ex)
            End If
            ShowAvataxError("Uncimmit Transaction", ex)
            Return Nothing
        End Try
        If gblEventLogging Then
            Try
                T1 = (System.DateTime.UtcNow.Ticks \ 10000) - T1
                gblLocalEventLog.WriteEntry("UncommitTransaction returned with success in " + CStr(T1) + " milliseconds.")
            Catch ex As Exception
                ShowEventLogError("UncommitTransaction exit", ex)
            End Try
        End If
    End Function

    ''' <summary>
    ''' Voids the identified transaction using the given VoidTransactionModel. It returns the
    ''' updated TransactionModel, or Nothing after a service error.
    ''' </summary>
    Public Function VoidTransaction(CompanyCode As String, TransactionCode As String, myDocumentType As DocumentType, Model As VoidTransactionModel) As TransactionModel
        If gblEventLogging Then
            Try
                gblLocalEventLog.WriteEntry("VoidTransaction('" + CStr(CompanyCode) + "','" + CStr(TransactionCode) + "','" + CStr(myDocumentType.ToString) + "'.'" + CStr(Model.ToString) + "')")
                T1 = System.DateTime.UtcNow.Ticks \ 10000
            Catch ex As Exception
                ShowEventLogError("VoidTransaction entry", ex)
            End Try
        End If
        Try
            VoidTransaction = myClient.VoidTransaction(CompanyCode, TransactionCode, myDocumentType, Model)
        Catch ex As AvaTaxError
            If gblEventLogging Then
                LogError("VoidTransaction error: " + ex.Message, ex)
            End If
            ' Both branches return Nothing; the only difference is whether the error is passed on.
            ' Numbers 134 and 3 end silently. Calling Value on a missing number raises
            ' InvalidOperationException from inside this handler, and that exception leaves the
            ' method.
            Select Case ex.error.error.details(0).number.Value
                Case 134, 3
                    Return Nothing
                Case Else
                    ShowAvataxError("Void Transaction", ex)
                    Return Nothing
            End Select
        End Try
        If gblEventLogging Then
            Try
                T1 = (System.DateTime.UtcNow.Ticks \ 10000) - T1
                gblLocalEventLog.WriteEntry("VoidTransaction returned with success in " + CStr(T1) + " milliseconds.")
            Catch ex As Exception
                ShowEventLogError("VoidTransaction exit", ex)
            End Try
        End If
    End Function

    ''' <summary>
    ''' Writes an error entry whose raw data is the text of Err.error, the service's error body,
    ''' rather than the whole exception. The constructor's failure entry uses the whole exception
    ''' instead. Callers check gblEventLogging before calling this.
    ''' </summary>
    Private Sub LogError(Title As String, Err As AvaTaxError)
        Dim data As Byte()
        ' The conversion runs outside the Try, so only a failure to write the entry is caught and
        ' passed to ShowEventLogError.
        data = UnicodeStringToBytes(Err.error.ToString)
        Try
            gblLocalEventLog.WriteEntry(Title, EventLogEntryType.Error, 0, 0, data)
        Catch ex1 As Exception
            ShowEventLogError(Title, ex1)
        End Try
    End Sub

    ''' <summary>
    ''' Fetches an account's audit records for a start and end range, with optional paging. It goes
    ''' through the library's generic RestCall and skips the wrapper's logging, timing and error
    ''' handling, so an AvaTaxError reaches the caller.
    ''' </summary>
    Public Function AuditAccount(id As Integer, start As String, [end] As String, top As Integer?, skip As Integer?) As FetchResult(Of AuditModel)
        ' The {id} placeholder in the route is filled by the ApplyField call that follows.
        Dim path = New AvaTaxPath("/api/v2/accounts/{id}/audit")
        path.ApplyField("id", id)
        path.AddQuery("start", start)
        path.AddQuery("end", [end])
        ' Paging uses the $top and $skip query names, and the nullable values are handed to
        ' AddQuery as received.
        path.AddQuery("$top", top)
        path.AddQuery("$skip", skip)
        ' A GET with no request body. The response is read as a FetchResult of AuditModel records.
        Return myClient.RestCall(Of FetchResult(Of AuditModel))("GET", path, Nothing)
    End Function
End Class
