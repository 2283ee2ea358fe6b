Imports Avalara.AvaTax.RestClient

''' <summary>
''' The shared routines work on gblTransactions through gblLocalClient and report errors through
''' ShowAvataxError or message boxes.
''' </summary>
Module AvalaraOperations

    Private AmountBeforeTax As Double = 0.0
    Private TaxAmount As Double = 0.0


    ' This function creates an AvaTax transaction for each selected Sage50 document and updates the tax amount on the Sage50 document.
    ' For Sales Orders, Quotes, or Proposals, the AvaTax transaction is created with NO commit statement, which calculates the tax but does not save the transaction.
    ' For documents marked Committed or Saved, the existing AvaTax transaction is retrieved.
    ' For all other documents, a previously committed AvaTax transaction is uncommitted and the tax is computed again.
    ' It updates the tax amount in the applicable Sage50 document
    Friend Function ComputeTaxes(ByRef AvataxTransactions As List(Of TransactionModel)) As String

        ' With nothing selected, the caller's list is returned untouched rather than cleared.
        If gblTransactions.Count = 0 Then
            Return "No transaction selected"
        End If

        Dim AccountSoftwareObject As New AccountingSoftwareRoutines
        Dim Commit As Boolean = False
        Dim Saved As Boolean = False
        Dim nSuccesses As Integer = 0
        Dim nFailures As Integer = 0
        Dim nUpdates As Integer = 0
        Dim ReturnValue As String = ""
        Dim TransactionCreateFailed As Boolean = False

        ' Read the config file that tells us whether to mark transactions Saved or Committed
        ReadXMLShipOptions()

        gblStatusText = "Compute Taxes:"

        ' As in CommitTaxes, one model (or Nothing) is added per kept document, so this list
        ' stays index-aligned with gblTransactions and the rows shown from it.
        AvataxTransactions.Clear()

        ' I want to save the updated Sage50 transactions here, so that I don't try to operate on them twice.
        Dim SavedTransactions As New List(Of Transaction)

        Dim TransactionIndex As Integer
        For TransactionIndex = 0 To gblTransactions.Count - 1
            Dim Transaction As Transaction = gblTransactions(TransactionIndex)
            Dim SageTransaction As Transaction = Transaction

            ' Skip this if the transaction is marked Removed
            If Not Transaction.MyStatus = "Removed" Then

                ' Creates the REST API header Class and the Addresses array
                Dim CreateTransactionModel As New CreateTransactionModel
                Dim TransactionID As Integer = Transaction.NRecord
                Dim AddressObject As New AddressesModel

                ' Validate the ship to address if called for by the Settings
                Dim ShipTo As AddressLocationInfo
                If My.Settings.AlwaysValidateAddress Then
                    ShipTo = ValidateAddress(AccountSoftwareObject.GetShipToAddress(TransactionID))
                    ' If validation returns nothing, the ship-to address is read again unchanged.
                    If ShipTo Is Nothing Then
                        ' Keep the original address if validation fails
                        ShipTo = AccountSoftwareObject.GetShipToAddress(TransactionID)
                    Else
                        ' The coordinates returned by validation are cleared, so only the
                        ' validated text fields are sent.
                        ShipTo.latitude = Nothing
                        ShipTo.longitude = Nothing
                    End If
                Else
                    ShipTo = AccountSoftwareObject.GetShipToAddress(TransactionID)
                End If
                Dim ShipFrom As AddressLocationInfo = AccountSoftwareObject.GetShipFromAddress()

                ' Without a ship-to address, the ship-from address serves as the single location
                ' for every line.
                If ShipTo Is Nothing Then
                    ' No ship to, so single location
                    AddressObject.singleLocation = ShipFrom
                Else
                    AddressObject.shipTo = ShipTo
                    AddressObject.shipFrom = AccountSoftwareObject.GetShipFromAddress
                End If
                CreateTransactionModel.addresses = AddressObject
                ' Now obtain the individual transaction lines
                Dim TransactionLines As List(Of LineItemModel) = AccountSoftwareObject.GetTransactionLines(TransactionID)
                If TransactionLines IsNot Nothing Then
                    CreateTransactionModel.lines = TransactionLines
                End If
                CreateTransactionModel.lines = TransactionLines

                ' For return transactions, we need to retrieve the original document date
                Dim OriginalDocID As Integer = 0
                If TransactionLines IsNot Nothing Then
                    ' The last line with a non-empty ref1 decides OriginalDocID. A value of 0
                    ' means no original document is referenced.
                    For Each TransactionLine As LineItemModel In TransactionLines
                        Dim t = TransactionLine.ref1
                        If Not (t = "") Then
                            OriginalDocID = CInt(TransactionLine.ref1)
                        End If
                    Next
                End If

                With CreateTransactionModel
                    ' Set the Code to the AvaTax transaction code:  Customer ID and Sage 50 Reference
                    .code = Transaction.CustomerID & ":" & Transaction.Reference

                    ' Always use the same AvaTax company
                    .companyCode = gblSage50CompanyCode
                    ' Then add the customer Id and Reference to set the reference code for an AvaTax search.
                    .referenceCode = Transaction.NRecord & ":" & Transaction.CustomerID & ":" & Transaction.MyType

                    Select Case Transaction.MyType
                        Case "Sales Credit Memo"
                            ' The tax date is overridden only when a line references the original
                            ' document. Otherwise the credit memo's own date applies.
                            If OriginalDocID <> 0 Then
                                ' Get the original invoice date and use it.
                                Dim ReturnTaxOverride As New TaxOverrideModel
                                ReturnTaxOverride.taxDate = AccountSoftwareObject.GetTrxDate(OriginalDocID)
                                ReturnTaxOverride.type = TaxOverrideType.TaxDate
                                ReturnTaxOverride.reason = "Sales Credit Memo"
                                .taxOverride = ReturnTaxOverride
                            End If
                    End Select

                    ' Set transaction date and document type
                    .date = Convert.ToDateTime(Transaction.TrxDate)
                    Select Case Transaction.MyType
                        Case "Sales Invoice", "Sales from Proposal", "Receipt"
                            ' Unposted invoices are sent as SalesOrder, so tax is calculated
                            ' without AvaTax keeping the document.
                            If Not Transaction.MyStatus = "Unposted" Then
                                .type = DocumentType.SalesInvoice
                            Else
                                .type = DocumentType.SalesOrder
                            End If
                        Case "Sales Credit Memo"
                            .type = DocumentType.ReturnInvoice
                        Case Else
                            .type = DocumentType.SalesOrder
                    End Select
                    ' Always Using Zero Discount
                    .discount = 0.0
                    .exemptionNo = Transaction.ExemptionNo
                    ' This should always be the customer ID of no Customer Re-Map is used
                    .customerCode = Transaction.CustomerID
                    .entityUseCode = ""

                    ' retrieve the entity use code for the customer

                    If gblNumberOfCustomerRecords > 0 Then
                        Dim idx As Integer
                        ' The first customer whose ID matches supplies the usage type. If no
                        ' customer matches, customerUsageType is left unset.
                        For idx = 0 To gblNumberOfCustomerRecords - 1
                            If Transaction.CustomerID = gblCustomers(idx).CustomerID Then
                                .customerUsageType = gblCustomers(idx).EntityUseCode
                                Exit For
                            End If
                        Next
                    End If

                    .salespersonCode = Transaction.SalesRepID
                    .purchaseOrderNo = Transaction.CustomerPO

                    ' Commit and Saved are declared outside the loop, so both are reassigned for
                    ' every document.
                    If Transaction.MyStatus = "Committed" Then
                        Commit = True
                    Else
                        Commit = False
                    End If

                    .commit = Commit
                End With

                If Transaction.MyStatus = "Saved" Then
                    Saved = True
                Else
                    Saved = False
                End If

                ' Use Client.CreateTransaction to send the transaction to AvaTax to compute the tax
                Dim TransactionModel As New TransactionModel

                ' Committed or Saved documents are never recalculated: the existing AvaTax copy is
                ' fetched by RestID, no counter changes and the Sage 50 document is not rewritten.
                If Commit OrElse Saved Then
                    ' If the transaction is committed or saved, retrieve it from AvaTax
                    TransactionModel = gblLocalClient.GetTransactionById(Transaction.RestID)
                Else
                    ' Transaction is not being set to Committed or Saved
                    gblTotalOriginalTax = Transaction.Tax

                    ' If the transaction was saved or committed, uncommit it here.
                    If Not (Transaction.RestStatus = "Saved" Or
                            Transaction.RestStatus = "Posted" Or
                            Transaction.MyStatus = "New" Or
                            Transaction.MyStatus = "Calculate only" Or
                            Transaction.MyStatus = "Unposted") Then

                        Try
                            Dim UncommitModel As TransactionModel = gblLocalClient.GetTransactionById(Transaction.RestID)

                            If UncommitModel IsNot Nothing Then
                                UncommitModel = gblLocalClient.UncommitTransaction(gblSage50CompanyCode, UncommitModel.code, UncommitModel.type)
                            End If
                        Catch ex As Exception
                            gblLocalEventLog.WriteEntry("UncommitTransaction error: " & ex.Message, EventLogEntryType.Error)
                        End Try
                    End If

                    Try
                        ' Cancelled documents are not sent. They are treated as failed so that the
                        ' existing AvaTax copy is fetched below, but they are not counted in
                        ' nFailures.
                        If Transaction.MyStatus = "Cancelled" Then
                            TransactionCreateFailed = True
                            Exit Try
                        End If

                        TransactionModel = gblLocalClient.CreateTransaction(Nothing, CreateTransactionModel)

                        If TransactionModel Is Nothing Then
                            TransactionCreateFailed = True
                        Else
                            TransactionCreateFailed = False
                        End If
                    Catch AvaError As AvaTaxError
                        ' Only an AvaTaxError increments nFailures. A Nothing result or any other
                        ' exception marks the document failed without counting it.
                        nFailures = nFailures + 1
                        TransactionCreateFailed = True
                        gblLocalEventLog.WriteEntry("CreateTransaction error: " & AvaError.Message, EventLogEntryType.Error)
                        ShowAvataxError("Compute Tax", AvaError)
                    Catch ex As Exception
                        MsgBox("GetTax failed for Transaction " & CreateTransactionModel.code & vbCrLf & ex.Message)
                        TransactionCreateFailed = True

                    End Try

                    ' On failure, fall back to the existing AvaTax copy so the returned list still
                    ' reflects it. A RestID of 0 means the document was never sent.
                    If TransactionCreateFailed Then
                        If Not (Transaction.RestID = 0) Then
                            TransactionModel = gblLocalClient.GetTransactionById(Transaction.RestID)
                        End If
                    Else
                        ' Get the transaction model returned by the create service, and update Sage 50 with the restID, REST status, and tax.
                        nSuccesses = nSuccesses + 1

                        ' Check if the tax has changed
                        Dim UpdateRequired As Boolean = False
                        ' An update is needed when either the gross amount or the tax differs. For
                        ' example, Amount 107.00 with totalAmount 100.00 and totalTax 7.00, and an
                        ' original tax of 7.00, needs no update. The Double values are compared
                        ' exactly.
                        If (Transaction.Amount <> TransactionModel.totalAmount + TransactionModel.totalTax) Or
                           (gblTotalOriginalTax <> TransactionModel.totalTax) Then
                            UpdateRequired = True
                        End If
                        ' Then save it to the Sage 50 object for possible update
                        SageTransaction.Amount = TransactionModel.totalAmount + TransactionModel.totalTax
                        SageTransaction.Tax = TransactionModel.totalTax

                        gblStatusText = gblStatusText & " " & TransactionModel.totalTax
                        SageTransaction.RestStatus = CInt(TransactionModel.status)

                        SageTransaction.MyType = Transaction.MyType
                        ' Posted sales documents become "Saved". Unposted ones and orders, quotes
                        ' and proposals become "Tax Computed". Other types keep their status
                        ' unless they are unposted.
                        Select Case Transaction.MyType
                            Case "Sales Invoice", "Sales from Proposal", "Sales Credit Memo", "Receipt"
                                If Not SageTransaction.MyStatus = "Unposted" Then
                                    SageTransaction.MyStatus = "Saved"
                                Else
                                    SageTransaction.MyStatus = "Tax Computed"
                                End If
                            Case "Proposal", "Quote", "Sales Order"
                                SageTransaction.MyStatus = "Tax Computed"
                            Case Else
                                If SageTransaction.MyStatus = "Unposted" Then
                                    SageTransaction.MyStatus = "Tax Computed"
                                Else
                                    SageTransaction.MyStatus = Transaction.MyStatus
                                End If
                        End Select

                        SageTransaction.RestID = TransactionModel.id
                        SageTransaction.RestStatus = TransactionModel.status.ToString()
                        SageTransaction.Amount = TransactionModel.totalAmount + TransactionModel.totalTax
                        SageTransaction.Tax = TransactionModel.totalTax
                        gblTotalTax = TransactionModel.totalTaxCalculated
                        SageTransaction.NRecord = Transaction.NRecord

                        ' Update the Sage50 transaction if the tax amount was changed
                        If UpdateRequired Then
                            ' UpdateSage50Tax takes no arguments. It is given the document through
                            ' gblSelectedTransaction, which must be set just before the call.
                            gblSelectedTransaction = SageTransaction
                            nUpdates = nUpdates + 1
                            AccountSoftwareObject.UpdateSage50Tax()
                        End If
                    End If
                End If

                ' Now update the Sage50 transaction object in my list.
                AvataxTransactions.Add(TransactionModel)
                ' Every document not marked Removed is kept, whether it succeeded or failed.
                ' Removed documents drop out when the list is replaced below.
                SavedTransactions.Add(SageTransaction)
            End If
        Next
        ' The list is replaced only after the loop, because the loop reads gblTransactions by
        ' index.
        gblTransactions = SavedTransactions

        ' Example result: "3 AvaTax transactions processed successfully.  1 AvaTax transactions
        ' failed.  2 Sage50 transactions updated."
        ReturnValue = nSuccesses & " AvaTax transactions processed successfully."
        If Not nFailures = 0 Then
            ReturnValue = ReturnValue & "  " & nFailures & " AvaTax transactions failed."
        End If
        ReturnValue = ReturnValue & "  " & nUpdates & " Sage50 transactions updated."

        GC.Collect()
        Return ReturnValue
    End Function

    Friend Function DeleteTransaction(ByVal TransactionCode As String, ByVal Committed As Boolean) As Boolean

        Dim Transaction As New TransactionModel

        ' Since the transaction has been deleted from Sage 50 but not from AvaTax, void it in AvaTax
        Dim VoidCode As New VoidTransactionModel

        ' Development mode voids with DocDeleted; otherwise DocVoided is used.
        If gblDevelopmentMode Then
            VoidCode.code = VoidReasonCode.DocDeleted
        Else
            VoidCode.code = VoidReasonCode.DocVoided
        End If

        Try
            ' DocumentType.Any lets the void match the code whatever the document type.
            Transaction = gblLocalClient.VoidTransaction(gblSage50CompanyCode, TransactionCode, DocumentType.Any, VoidCode)
            ' Returns True only when the service returns the voided transaction. Any error or a
            ' Nothing result gives False.
            If Transaction Is Nothing Then
                Return False
            End If

        Catch Avaerror As AvaTaxError
            ShowAvataxError("Delete Transaction", Avaerror)
            Return False

        Catch ex As Exception
            MsgBox("DeleteTransaction error: " & ex.Message)
            Return False
        End Try

        Return True


    End Function


    'This Function goes through the transaction list that was read from Sage50 and commits the AvaTax copy
    ' of each sales document that is not cancelled.
    Friend Function CommitTaxes(ByRef AvataxTransactions As List(Of TransactionModel)) As String

        Dim TransactionModel As TransactionModel
        Dim CommitModel As CommitTransactionModel

        Dim nSuccesses As Integer = 0
        Dim nFailures As Integer = 0
        Dim ReturnValue As String = ""

        ' First clear the list of current transactions
        AvataxTransactions.Clear()

        Dim i As Integer
        For i = 0 To gblTransactions.Count - 1

            ' A fresh model is added for every document, including non-sales types and Cancelled
            ' ones. AvataxTransactions therefore stays one entry per gblTransactions entry in the
            ' same order, and an entry can be Nothing after a failed lookup or commit.
            TransactionModel = New TransactionModel

            ' First check whether this transaction is already committed.
            If gblTransactions(i).MyStatus = "Committed" Then

                ' Retrieve the REST transaction
                TransactionModel = gblLocalClient.GetTransactionById(gblTransactions(i).RestID)

            Else

                Select Case gblTransactions(i).MyType

                    ' If this is a Sales Invoice or Credit Memo document, commit it now
                    Case "Sales Invoice", "Sales Credit Memo", "Receipt", "Sales from Proposal"

                        CommitModel = New CommitTransactionModel
                        CommitModel.commit = True

                        Try
                            If gblTransactions(i).MyStatus = "Cancelled" Then
                                Exit Try

                            Else
                                ' gblTransactions should list the REST ID of the document.  Commit the AvaTax copy
                                TransactionModel = gblLocalClient.GetTransactionById(gblTransactions(i).RestID)
                                If TransactionModel Is Nothing Then
                                    nFailures = nFailures + 1
                                    Exit Try
                                End If

                                ' AvaTax transaction should exist now.

                                TransactionModel = gblLocalClient.CommitTransaction(gblSage50CompanyCode, TransactionModel.code, TransactionModel.type, CommitModel)

                                If TransactionModel Is Nothing Then
                                    nFailures = nFailures + 1
                                    Exit Try
                                Else
                                    nSuccesses = nSuccesses + 1
                                End If
                                Exit Try
                            End If

                        Catch Avaerror As AvaTaxError
                            If Avaerror.error IsNot Nothing Then
                                ShowAvataxError("Commit Tax", Avaerror)
                                nFailures = nFailures + 1

                            Else
                                MsgBox("AvaTax Commit Taxes error: " & vbCrLf & Avaerror.Message)
                                nFailures = nFailures + 1
                            End If

                        End Try

                End Select
            End If

            ' Save the updated transaction in my list
            AvataxTransactions.Add(TransactionModel)
        Next

        ReturnValue = nSuccesses & " AvaTax transactions committed successfully."
        If Not nFailures = 0 Then
            ReturnValue = ReturnValue & "  " & nFailures & " AvaTax transactions failed to commit."
        End If

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Makes the shared client from the saved environment and security settings.
    ''' </summary>
    Friend Sub ConnectToTaxService()
        Try
            ' Any value other than "Production", including an empty one, selects the Sandbox
            ' environment.
            If gblAvalaraEnvironment = "Production" Then
                gblLocalClient = New LocalClient(gblSpecialName, gblPluginVersion, Environment.MachineName, AvaTaxEnvironment.Production)
            Else
                gblLocalClient = New LocalClient(gblSpecialName, gblPluginVersion, Environment.MachineName, AvaTaxEnvironment.Sandbox)
            End If

            Dim accountId As Int32 = 0
            Try
                ' A blank or non-numeric account value throws here and falls back to 0. The
                ' account ID is only used when the security method is not UsernamePassword.
                accountId = CInt(gblAvalaraAccount)
            Catch ex As Exception
                accountId = 0
            End Try
            If gblAvalaraSecurityMethod = "UsernamePassword" Then
                gblLocalClient.WithSecurity(gblAvalaraUsername, gblAvalaraPassword)
            Else
                gblLocalClient.WithSecurity(accountId, gblAvalaraKey)
            End If
        Catch avaError As AvaTaxError
            ShowAvataxError("Initializing client service", avaError)
        Catch ex As Exception
            MsgBox("General error initializing Client service: there may be a problem with your Internet connection:" & vbCrLf & ex.Message)
        End Try
    End Sub

    Friend Sub GetCompanyID()
        ' Read the list of companies from AvaTax to determine our company ID.

        Dim c As FetchResult(Of CompanyModel) = Nothing
        Try
            ' If the query fails, gblSage50CompanyID keeps its previous value.
            c = gblLocalClient.QueryCompanies(Nothing, Nothing, Nothing, Nothing, "companyCode ASC")

        Catch ex As Exception
            MsgBox("GetCompanyID error: " & ex.Message)
        End Try


        If c IsNot Nothing Then
            Dim MyCompanyList As List(Of CompanyModel) = c.value.ToList
            For Each company As CompanyModel In MyCompanyList
                ' The first company whose code equals gblSage50CompanyCode supplies the ID.
                If company.companyCode = gblSage50CompanyCode Then
                    gblSage50CompanyID = company.id
                    Exit For
                End If
            Next
        End If

    End Sub

    Friend Sub UpdateDisplayedTransactions()
        ' I want to get the new status and tax of all transactions 
        ' New:  Never processed (all NRecords must get a REST ID when committed or saved.
        ' Saved or committed:  Get new status.

        Dim OriginalList As List(Of Transaction)
        OriginalList = gblTransactions

        Dim NewList As New List(Of Transaction)
        Dim RestTransaction As New TransactionModel

        For Each Transaction As Transaction In OriginalList
            ' A RestID of 0 means the document has never been through the REST service.
            If Transaction.RestID = 0 Then
                ' This transaction has never been through the REST service, so leave it the same
                NewList.Add(Transaction)
            Else
                Try
                    RestTransaction = gblLocalClient.GetTransactionById(Transaction.RestID)
                    If RestTransaction Is Nothing Then
                        ' A document AvaTax no longer returns is reset to "New", so the next
                        ' compute creates it afresh.
                        Transaction.MyStatus = "New"
                        NewList.Add(Transaction)
                    Else
                        Transaction.RestStatus = RestTransaction.status.ToString
                        ' MyStatus takes the AvaTax status name, such as "Committed" or "Saved".
                        ' ComputeTaxes and CommitTaxes test MyStatus against those exact strings,
                        ' so these names decide whether a document is fetched or recalculated.
                        Transaction.MyStatus = RestTransaction.status.ToString

                        ' Transactions with status 5 are dropped from the list
                        If RestTransaction.status <> 5 Then
                            NewList.Add(Transaction)
                        End If
                    End If

                Catch AvaError As AvaTaxError
                    ' An AvaTaxError resets the document to "New" and keeps it in the list.
                    Transaction.MyStatus = "New"
                    NewList.Add(Transaction)

                Catch ex As Exception
                    ' Any other exception leaves the document out of the new list.
                    MsgBox("Update error: " & vbCrLf & ex.Message)
                End Try


            End If


        Next

        gblTransactions = NewList


    End Sub

    Private Function ValidateAddress(ByVal OriginalAddress As AddressLocationInfo) As AddressLocationInfo

        ' Organize the address for validation and the result for return.

        Dim Results As New AddressResolutionModel

        If OriginalAddress Is Nothing Then
            Return Nothing
        End If

        Try
            With OriginalAddress
                Results = gblLocalClient.ResolveAddress(.line1, .line2, .line3, .city, .region, .postalCode, .country, TextCase.Mixed)
            End With

        Catch AvaError As AvaTaxError
            ShowAvataxError("Validate Address", AvaError)
            Return Nothing

        Catch ex As Exception
            MsgBox("ResolveAddress failed" & vbCrLf & ex.Message)
            Return Nothing

        End Try

        If Results Is Nothing Then
            Return Nothing
        End If

        ' Only the first candidate is used. Returning Nothing on any error or empty result lets
        ' the caller fall back to the original address.
        If Results.validatedAddresses.Count = 0 Then
            Return Nothing
        End If

        ' Return the first valid address
        Dim ValidatedAddressInfo As ValidatedAddressInfo = Results.validatedAddresses(0)

        Return New AddressLocationInfo() With {
            .line1 = ValidatedAddressInfo.line1,
            .line2 = ValidatedAddressInfo.line2,
            .line3 = ValidatedAddressInfo.line3,
            .city = ValidatedAddressInfo.city,
            .region = ValidatedAddressInfo.region,
            .postalCode = ValidatedAddressInfo.postalCode,
            .country = ValidatedAddressInfo.country,
            .latitude = ValidatedAddressInfo.latitude,
            .longitude = ValidatedAddressInfo.longitude
        }

    End Function


End Module
