Imports Avalara.AvaTax.RestClient

''' <summary>
''' Lists service records for the chosen date range, marks in red those without a matching book
''' record, and voids or deletes the selected ones on the service.
''' </summary>
Public Class frmShowServerRecords

    Private AvataxTransactions As New List(Of TransactionModel)
    Private ASR As New AccountingSoftwareRoutines
    Private StartDate As DateTime
    Private EndDate As DateTime

    Private Sub frmShowServerRecords_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call GetDateRange(StartDate, EndDate)
        ' DisplayTransactions reads the range back from these texts with DateTime.Parse, so they
        ' must always hold parseable dates.
        ComboBoxFrom.Text = StartDate
        ComboBoxTo.Text = EndDate
        ' Clears the designer placeholder text until a load sets a message.
        lblStatus.Text = ""
        Call DisplayTransactions()
    End Sub

    Private Sub btnLines_Click(sender As Object, e As EventArgs) Handles btnLines.Click
        'Show lines
        Dim transaction As TransactionModel

        Try
            'get the selected item and return the index
            Dim index As Integer = lvTransactions.SelectedItems(0).Index
            ' Found by the ID column, as the rows may have been sorted (index 31 as in delete).
            transaction = AvataxTransactions.Find(Function(t) t.id = CLng(lvTransactions.Items(index).SubItems(31).Text)) 'get the transaction that was clicked

            'now look for lines
            If IsNothing(transaction.lines) Then
                MsgBox("No lines found")
                Exit Sub
            End If

        Catch err As AvaTaxError
            'get error and display
            Call ShowAvataxError("Show lines", err)
            Exit Sub
        Catch ex As Exception
            'perhaps nothing in lvTransactions was selected
            MsgBox("Error: " & ex.Message)
            Exit Sub
        End Try

        Dim frm = New AvaTax_for_Sage_50.frmTransactionLines(transaction.lines)
        frm.ShowDialog()

    End Sub
    Private Sub btnAddresses_Click(sender As Object, e As EventArgs) Handles btnAddresses.Click
        'Show addresses
        Dim transaction As TransactionModel

        Try
            'get the selected item and return the index
            Dim index As Integer = lvTransactions.SelectedItems(0).Index
            ' Found by the ID column, as the rows may have been sorted (index 31 as in delete).
            transaction = AvataxTransactions.Find(Function(t) t.id = CLng(lvTransactions.Items(index).SubItems(31).Text)) 'get the transaction that was clicked

            'now look for addresses
            If IsNothing(transaction.addresses) Then
                MsgBox("No addresses found")
                Exit Sub
            End If

        Catch err As AvaTaxError
            'get error and display
            Call ShowAvataxError("Show Addresses", err)
            Exit Sub
        Catch ex As Exception
            'perhaps nothing in lvTransactions was selected
            MsgBox("Error: " & ex.Message)
            Exit Sub
        End Try

        Dim frm = New AvaTax_for_Sage_50.frmTransactionAddresses(transaction.addresses, transaction.locationTypes)
        frm.ShowDialog()

    End Sub
    ''' <summary>
    ''' Fetches the company's service records in the combo box date range, including addresses and
    ''' details, and rebuilds the list. On a service error the list is left empty.
    ''' </summary>
    Private Sub DisplayTransactions()
        Dim response As FetchResult(Of TransactionModel)
        Dim clause As String
        Dim include As String

        Me.Cursor = Cursors.WaitCursor
        lvTransactions.Items.Clear()
        response = New FetchResult(Of TransactionModel)
        include = "addresses,details"

        Dim StartDt As DateTime = DateTime.Parse(ComboBoxFrom.Text)
        Dim EnddT As DateTime = DateTime.Parse(ComboBoxTo.Text)

        clause = "date between " & StartDt & " and " & EnddT

        Dim ASR As New AccountingSoftwareRoutines

        Dim foundadj = False 'used for giving the status message on deletions 

        Try
            response = gblLocalClient.ListTransactionsByCompany(gblSage50CompanyCode, include, clause, 0, 0, Nothing)

            If response Is Nothing Then
                Exit Sub
            End If

        Catch err As AvaTaxError
            'get error and display 
            Call ShowAvataxError("Get Transactions", err)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try

        ' Replaced on every load. The row handlers look up records in this list, so it must hold
        ' the same records the list view shows.
        AvataxTransactions = response.value.ToList()

        'Look at each avatax transaction and see if it matches the accounting sotware transaction
        'If there are transactions in avatax that are not in the accounting software then they have been 
        'deleted in the accounting software and show them in red - may have to void them. It is working
        'and the books are not balanced. They should be in balance but not corrupt. Certainly do 
        'not wnat to post corrupt data to taxes.

        Dim AccountingTransactions As List(Of TransactionModel)
        Dim lMax As Integer
        ' When the service returns no records, the books are not read and the list stays empty.
        If AvataxTransactions.Count > 0 Then
            AccountingTransactions = ASR.GetTransactions(StartDt, EnddT, "All")    'this set here is all Adjusted, Checks, Invoices, Payments, Purchase Orders, Sales Orders
            ' Nothing when the journal cannot be read (it has said so): every record then stays unmatched.
            If AccountingTransactions IsNot Nothing Then lMax = AccountingTransactions.Count

            For Each atxTransaction As TransactionModel In AvataxTransactions
                Dim AddTransaction = True
                ' With no book records in the range, every service record stays unmatched and is
                ' shown in red.
                If lMax <> 0 Then
                    ' Every service record is compared with every book record, so the work grows
                    ' with the product of the two counts.
                    For i = 0 To lMax - 1
                        If matching(atxTransaction, AccountingTransactions(i)) Then
                            AddTransaction = False 'found a match
                            Exit For
                        End If
                    Next
                Else
                    'no accounting transactions found
                End If
                With atxTransaction
                    Dim refCodeArray As String()
                    Dim x As ListViewItem
                    Dim xType As Integer

                    ' referenceCode is read as colon-separated fields; a record made elsewhere may
                    ' have none, or a first field that is no number (xType then stays 0). For
                    ' example "2:X:INV100" puts INV100 in the first column, while fewer than three
                    ' fields show the document type instead.
                    refCodeArray = If(.referenceCode, "").Split(":")
                    Integer.TryParse(refCodeArray(0), xType)
                    If refCodeArray.Count >= 3 Then
                        x = New ListViewItem(refCodeArray(2).ToString) 'show invoice number only
                    Else
                        x = New ListViewItem(.type.Value.ToString)
                    End If


                    ' "d" is the short date pattern of the current culture.
                    x.SubItems.Add(Format(atxTransaction.date.Value, "d"))   'date
                    x.SubItems.Add(.customerCode)   'customerCode

                    ' Code "A:B" shows B, code "A" shows A, and a code with two or more colons
                    ' shows an empty cell.
                    refCodeArray = .code.Split(":")
                    If refCodeArray.Count = 2 Then 'DocNo:DocType does not always exist. Seems to be created anyway. Seen 12/11/2017
                        x.SubItems.Add(refCodeArray(1).ToString) 'show Invoice (code) number only
                    ElseIf refCodeArray.Count = 1 Then 'should be only one created as avatax code can not be null. But, in Entity file, this may not be valid.
                        x.SubItems.Add(refCodeArray(0).ToString)
                    Else
                        x.SubItems.Add("")
                    End If

                    x.SubItems.Add(.status.Value.ToString)   'status
                    x.SubItems.Add(.version.Value.ToString)   'version
                    x.SubItems.Add(.totalAmount.Value.ToString) 'totalAmount
                    x.SubItems.Add(.totalExempt.Value.ToString) 'totalExempt
                    x.SubItems.Add(.totalDiscount.Value.ToString) 'totalDiscount
                    x.SubItems.Add(.totalTaxable.Value.ToString)   'totalTaxable
                    x.SubItems.Add(.totalTax.Value.ToString)   'totalTax

                    'in addition to those items above display these in this order
                    x.SubItems.Add(.purchaseOrderNo)   'purchaseOrderNo
                    x.SubItems.Add(.customerUsageType)   'customerUsageType
                    x.SubItems.Add(.entityUseCode)   'entityUseCode
                    x.SubItems.Add(.exemptNo)   'exemptNo
                    x.SubItems.Add(.reconciled.Value.ToString) 'reconciled
                    x.SubItems.Add(.referenceCode)   'referenceCode
                    x.SubItems.Add(.salespersonCode)   'salespersonCode
                    x.SubItems.Add(.adjustmentDescription)   'adjustmentDescription
                    x.SubItems.Add(.adjustmentReason.Value.ToString) 'adjustmentReason
                    x.SubItems.Add(.batchCode)   'batchCode
                    x.SubItems.Add(.businessIdentificationNo)   'businessIdentificationNo
                    x.SubItems.Add(.companyId.Value.ToString)   'companyId
                    x.SubItems.Add(.country) 'country
                    x.SubItems.Add(.currencyCode) 'currencyCode
                    x.SubItems.Add(.customerVendorCode) 'customerVendorCode
                    x.SubItems.Add(.description)   'description
                    x.SubItems.Add(.destinationAddressId.Value.ToString)   'destinationAddressId
                    x.SubItems.Add(.email) 'email
                    x.SubItems.Add(.exchangeRate.Value.ToString) 'exchangeRate
                    x.SubItems.Add(Format(.exchangeRateEffectiveDate, "d")) 'exchangeRateEffectiveDate
                    x.SubItems.Add((.id).ToString) 'Id
                    x.SubItems.Add(.isSellerImporterOfRecord.Value.ToString) 'isSellerImporterOfRecord
                    x.SubItems.Add(.locationCode) 'locationCode
                    x.SubItems.Add(.locked.Value.ToString)   'locked
                    x.SubItems.Add(Format(.modifiedDate, "d"))   'modifiedDate
                    x.SubItems.Add(.modifiedUserId.Value.ToString)   'modifiedUserId
                    x.SubItems.Add(.originAddressId.Value.ToString)   'originAddressId
                    x.SubItems.Add(Format(.paymentDate, "d"))   'paymentDate
                    x.SubItems.Add(.region)   'region
                    x.SubItems.Add(.reportingLocationCode)   'reportingLocationCode
                    x.SubItems.Add(.softwareVersion) ' softwareVersion
                    x.SubItems.Add(Format(.taxDate, "d")) ' taxDate
                    x.SubItems.Add(.taxOverrideAmount.Value.ToString) ' taxOverrideAmount
                    x.SubItems.Add(.taxOverrideReason) ' taxOverrideReason
                    x.SubItems.Add(.taxOverrideType.Value.ToString) ' taxOverrideType
                    x.SubItems.Add(.totalTaxCalculated.Value.ToString) ' totalTaxCalculated


                    ' Red marks a service record with no matching book record and sets the status
                    ' message below.
                    If AddTransaction Then
                        x.ForeColor = Color.Red
                        foundadj = True
                    Else
                        x.ForeColor = Color.Black
                    End If

                    lvTransactions.Items.Add(x)

                End With
            Next
        End If

        If foundadj Then
            lblStatus.Text = "Transactions in RED have been deleted from Sage50 Accounting data."
        Else
            lblStatus.Text = ""
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ' this returns a boolean value based on whether or not the transactions match OR
    ' whether or not the reference code was adjusted
    ' - IMPORTANT : this assumes that there is ONLY ONE Adjustment per Sage invoice per day

    Private Function matching(AvataxTransaction As TransactionModel, AccountingTransaction As TransactionModel) As Boolean

        ' get the code from the transaction
        If AvataxTransaction.code <> AccountingTransaction.code Then
            'no match
            Return False
        End If

        ' get the type from the transaction
        If AvataxTransaction.type <> AccountingTransaction.type Then
            'no match
            Return False
        End If


        ' get the date from the transaction
        If AvataxTransaction.date <> AccountingTransaction.date Then
            'no match
            Return False
        End If


        ' get the referencecode from the transaction
        Dim AvataxRefCode As String
        Dim AccountingRefCode As String

        AvataxRefCode = AvataxTransaction.referenceCode

        ' A service record with no reference code never matches any book record.
        If IsNothing(AvataxRefCode) Then
            Return False
        End If

        AccountingRefCode = AccountingTransaction.referenceCode

        ' return a result based on the comparison of reference code

        If AvataxRefCode = AccountingRefCode Then
            ' Identical reference codes are the same document. A different one still matches: the
            ' service's carries the customer ID where the books' carries the customer index.
            Return True
        End If

        Return True
    End Function

    Private Sub lvTransactions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvTransactions.SelectedIndexChanged

        ' Lines and Addresses are enabled only while a row is selected.
        If lvTransactions.SelectedItems.Count = 0 Then
            btnLines.Enabled = False
            btnAddresses.Enabled = False
        Else
            btnLines.Enabled = True
            btnAddresses.Enabled = True
        End If
    End Sub

    Private Sub lvTransactions_DoubleClick(sender As Object, e As EventArgs) Handles lvTransactions.DoubleClick
        ' Only a single selection opens the details dialog.
        If lvTransactions.SelectedItems.Count = 1 Then
            ' SubItems(31) is the ID. The row text is index 0 and the sub-items follow the order
            ' they are added in DisplayTransactions, so adding or removing any column before ID
            ' shifts this index here and in both the delete and void handlers.
            Dim selectedID = CLng(lvTransactions.SelectedItems(0).SubItems(31).Text)  'ID is 31
            'Call Form to display
            Dim showtrans As New TransactionModel 'create instance of the transactionmodel

            ' With an empty list the dialog receives the blank model created above.
            For i = 0 To AvataxTransactions.Count - 1
                showtrans = AvataxTransactions.Item(i)

                If showtrans.id = selectedID Then Exit For
            Next
            'showtrans tells you what transaction has been selected.
            Dim form As New formShowTransaction(showtrans)
            form.ShowDialog()
        End If


    End Sub

    Private Sub btnDeleteSelected_Click(sender As Object, e As EventArgs) Handles btnDeleteSelected.Click
        ' With no fetched records there is nothing to match the selected rows against.
        If AvataxTransactions.Count = 0 Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Dim foundadj = False 'used for giving the status message on deletions 

        For Each lvitem As ListViewItem In lvTransactions.SelectedItems
            For Each transaction In AvataxTransactions


                ' Rows are matched to records by ID rather than by position because column sorting
                ' reorders the rows. Index 31 must stay in step with DisplayTransactions.
                Dim selectedID = CLng(lvitem.SubItems(31).Text)   'item should match ID
                If selectedID = transaction.id Then

                    ' Adjusted records only raise the note shown after the reload.
                    If transaction.status() = DocumentStatus.Adjusted Then
                        foundadj = True
                    End If

                    Dim success As Boolean = False

                    ' Only Saved, Committed or Cancelled records are uncommitted. Any other status
                    ' leaves success False, so such a record is never voided by this button.
                    If (transaction.status() = DocumentStatus.Saved OrElse
                        transaction.status() = DocumentStatus.Committed) Or
                        transaction.status() = DocumentStatus.Cancelled Then

                        Dim TransactionModel As Avalara.AvaTax.RestClient.TransactionModel

                        Try
                            TransactionModel = gblLocalClient.UncommitTransaction(gblSage50CompanyCode, transaction.code, transaction.type)

                            ' A Nothing result leaves success False and the void is skipped.
                            If TransactionModel Is Nothing Then
                            Else
                                success = True
                            End If
                        Catch ex As AvaTaxError
                            If transaction.status <> Avalara.AvaTax.RestClient.DocumentStatus.Adjusted Or
                                ex.error.error.message <> "Document not found." Or
                                ex.error.error.code <> ErrorCodeId.CompanyInvalidException.ToString Then
                                Call ShowAvataxError("Uncommit", ex)
                                success = False
                            End If
                        Catch ex2 As Exception
                            MsgBox("Could not uncommit transaction: " & vbCrLf &
                                   ex2.Message & vbCrLf &
                                   ex2.Message.ToString)
                            success = False
                        End Try
                    End If

                    If success = True Then
                        Dim voidedTransactionModel As New TransactionModel

                        Dim voidtransactionmodel As New VoidTransactionModel

                        ' In development mode the void request carries DocDeleted; otherwise the
                        ' same request carries DocVoided.
                        If gblDevelopmentMode Then
                            voidtransactionmodel.code = VoidReasonCode.DocDeleted
                        Else
                            voidtransactionmodel.code = VoidReasonCode.DocVoided
                        End If

                        Try
                            voidedTransactionModel = gblLocalClient.VoidTransaction(gblSage50CompanyCode, transaction.code, transaction.type, voidtransactionmodel)
                        Catch ex As AvaTaxError 'handle exceptions
                            If transaction.status <> Avalara.AvaTax.RestClient.DocumentStatus.Adjusted Or
                                ex.error.error.code <> ErrorCodeId.CompanyInvalidException.ToString Then
                                Call ShowAvataxError("Void Transaction", ex)
                            End If
                        Catch ex2 As Exception
                            MsgBox("Could not delete transaction: " & vbCrLf &
                                       ex2.Message)
                        End Try
                    End If
                End If
            Next
        Next

        ' Reloading from the service drops removed records and shows the new statuses.
        Call DisplayTransactions()

        ' The note is shown only if rows remain after the reload.
        If foundadj And lvTransactions.Items.Count <> 0 Then
            MsgBox("Adjusted transactions are deleted when corresponding Saved transaction is deleted.")
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnVoidSelected_Click(sender As Object, e As EventArgs) Handles btnVoidSelected.Click
        Me.Cursor = Cursors.WaitCursor

        For Each lvitem As ListViewItem In lvTransactions.SelectedItems
            For Each transaction In AvataxTransactions
                ' Cancelled records are skipped, and unlike delete, no uncommit is sent before the
                ' void.
                If CLng(lvitem.SubItems(31).Text) = transaction.id And
                    transaction.status() <> Avalara.AvaTax.RestClient.DocumentStatus.Cancelled Then

                    Dim voidtransactionmodel As New VoidTransactionModel
                    voidtransactionmodel.code = VoidReasonCode.DocVoided

                    Try
                        gblLocalClient.VoidTransaction(gblSage50CompanyCode, transaction.code, transaction.type, voidtransactionmodel)
                    Catch ex As AvaTaxError 'handle exceptions
                        Call ShowAvataxError("Void Transaction", ex)
                    Catch ex2 As Exception
                        MsgBox("Could not void transaction: " & vbCrLf &
                           ex2.Message)
                    End Try
                End If
            Next
        Next

        Call DisplayTransactions()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ComboBoxFrom_Click(sender As Object, e As EventArgs) Handles ComboBoxFrom.Click

        Dim DateSelected As DateTime

        Dim frm As New frmDate
        Dim _offset As Integer
        Dim _caption As Integer

        ' This makes an assumption that width = height
        _offset = (Me.Width - Me.ClientSize.Width) / 2
        _caption = Me.Height - Me.ClientSize.Height - 2 * _offset

        ' Screen coordinates just under the combo box, so the picker opens where its drop-down
        ' would.
        frm.FormLocation(Me.Left + _offset + ComboBoxFrom.Left,
                        Me.Top + _offset + _caption + ComboBoxFrom.Top + ComboBoxFrom.Height)

        frm.SelectedDate = ComboBoxFrom.Text
        frm.ShowDialog()
        DateSelected = frm.SelectedDate

        StartDate = DateSelected
        ' This month-name text is parsed back later by CDate and DateTime.Parse.
        ComboBoxFrom.Text = Format(StartDate, "MMMM dd, yyyy")
        ' When the end date now falls before the start date, the end picker is reopened. It clamps
        ' the date and reloads the list itself, so this handler exits to avoid loading twice.
        If CDate(ComboBoxTo.Text) < CDate(ComboBoxFrom.Text) Then 'Invoices should end up in the EndDate, but still > or = StartDate
            Call ComboBoxTo_Click(sender, e) 'make it consistent and same as Start Date
            Exit Sub
        End If
        Call DisplayTransactions()
        lvTransactions.Focus()
    End Sub


    Private Sub ComboBoxTo_Click(sender As Object, e As EventArgs) Handles ComboBoxTo.Click

        Dim DateSelected As DateTime


        Dim frm As New frmDate
        Dim _offset As Integer
        Dim _caption As Integer

        ' This makes an assumption that width = height
        _offset = (Me.Width - Me.ClientSize.Width) / 2
        _caption = Me.Height - Me.ClientSize.Height - 2 * _offset

        frm.FormLocation(Me.Left + _offset + ComboBoxTo.Left,
                        Me.Top + _offset + _caption + ComboBoxTo.Top + ComboBoxTo.Height)

        frm.SelectedDate = ComboBoxTo.Text
        frm.ShowDialog()
        DateSelected = frm.SelectedDate

        ' An end date earlier than the StartDate field is replaced by the start date, so the saved
        ' range is never reversed.
        If DateSelected < StartDate Then
            MsgBox("you must select a date that on or after the start date.")
            DateSelected = StartDate
        End If

        EndDate = DateSelected
        ComboBoxTo.Text = Format(EndDate, "MMMM dd, yyyy")
        Call DisplayTransactions()
        lvTransactions.Focus()
    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private m_SortingColumn As ColumnHeader

    Private Sub lvTransactions_ColumnClick(sender As Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles lvTransactions.ColumnClick
        ' Get the new sorting column. 
        Dim new_sorting_column As ColumnHeader = lvTransactions.Columns(e.Column)

        ' Figure out the new sorting order. 
        Dim sort_order As System.Windows.Forms.SortOrder
        ' The sort direction is kept only in the header text prefix: "> " for ascending, "< " for
        ' descending.
        If (m_SortingColumn Is Nothing) Then
            ' New column. Sort ascending. 
            sort_order = SortOrder.Ascending
        Else ' See if this is the same column.
            ' The previous sort column always carries the two-character prefix, which is cut off
            ' below, so header texts must not be changed elsewhere.
            If (new_sorting_column.Equals(m_SortingColumn)) Then
                ' Same column. Switch the sort order.
                If (m_SortingColumn.Text.StartsWith("> ")) Then
                    ' A header starting with "> " was sorted ascending, so a repeat click turns it
                    ' descending.
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else ' New column. Sort ascending.
                sort_order = SortOrder.Ascending
            End If

            ' Remove the old sort indicator.
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If

        ' Display the new sort order. 
        m_SortingColumn = new_sorting_column
        If (sort_order = SortOrder.Ascending) Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If

        ' Create a comparer.
        lvTransactions.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)

        ' Sort.
        lvTransactions.Sort()
    End Sub
End Class
