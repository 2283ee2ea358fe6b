Imports Avalara.AvaTax.RestClient

''' <summary>
''' Picks the company's sales documents for a date range and type. OK reads them
''' (ReadTransactions), fills gblTransactions and sets gblFormResponse to "OK".
''' </summary>
Public Class frmSelectTransaction

    Private Sub frmSelectTransaction_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim StartDate, EndDate As Date

        gblFormResponse = ""
        GetDateRange(StartDate, EndDate)
        dtpStartDate.Value = StartDate
        dtpEndDate.Value = EndDate
        cbTransactionType.SelectedIndex = 0
    End Sub

    Private Sub buttonOK_Click(sender As Object, e As EventArgs) Handles buttonOK.Click
        Me.Cursor = Cursors.WaitCursor
        Dim Transactions As List(Of Transaction) = ReadTransactions(dtpStartDate.Value.Date, dtpEndDate.Value.Date, cbTransactionType.Text)
        Me.Cursor = Cursors.Default
        ' The dialog stays open when the journal could not be read.
        If Transactions Is Nothing Then Exit Sub

        gblTransactions = Transactions
        gblFormResponse = "OK"
        Me.Close()
    End Sub

    Private Sub buttonCancel_Click(sender As Object, e As EventArgs) Handles buttonCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The company's documents of a date range and type, as the main list shows them. A document
    ''' the service keeps (same code and type, latest version) takes its RestID and status, or
    ''' "Changed" when its amount or tax differs from the service's. Nothing when the journal
    ''' cannot be read.
    ''' </summary>
    Friend Shared Function ReadTransactions(ByVal StartDate As Date, ByVal EndDate As Date, ByVal Filter As String) As List(Of Transaction)
        Dim ASR As New AccountingSoftwareRoutines
        Dim Transactions As New List(Of Transaction)

        ' The data version tells where the journal keeps its amounts; it is otherwise read only
        ' when a company is picked.
        PTVersion = PeachtreeVersion(gblSage50CompanyPath & "\COMPANY.DAT")
        Dim SageTransactions As List(Of TransactionModel) = ASR.GetTransactions(StartDate, EndDate, Filter)
        If SageTransactions Is Nothing Then Return Nothing

        Dim ServerTransactions As New List(Of TransactionModel)
        Dim response As FetchResult(Of TransactionModel) = gblLocalClient.ListTransactionsByCompany(gblSage50CompanyCode, Nothing, "date between " & StartDate & " and " & EndDate, 0, 0, Nothing)
        If response IsNot Nothing Then ServerTransactions = response.value

        For Each tr As TransactionModel In SageTransactions
            ' referenceCode is NRecord:customer index:type, code is customer ID:reference.
            Dim parts() As String = tr.referenceCode.Split(":"c)
            Dim Trx As New Transaction
            Trx.NRecord = CInt(parts(0))
            Trx.CustomerIndex = CInt(parts(1))
            Trx.MyType = parts(2)
            Trx.TrxDate = Format(tr.date.Value, "d")
            Trx.Reference = tr.code.Substring(tr.customerCode.Length + 1)
            Trx.CustomerID = tr.customerCode
            Trx.CustomerName = ASR.GetCustomerName(Trx.CustomerIndex)
            Trx.Amount = tr.totalAmount
            Trx.Tax = tr.totalTax
            Trx.CustomerPO = tr.purchaseOrderNo
            Trx.ExemptionNo = tr.exemptNo
            Trx.SalesRepID = tr.salespersonCode
            Trx.DocType = tr.type.ToString
            Trx.RestStatus = ""
            Select Case Trx.MyType
                Case "Proposal", "Quote", "Sales Order"
                    Trx.MyStatus = "Calculate only"
                Case Else
                    Trx.MyStatus = If(tr.status = DocumentStatus.Posted, "New", "Unposted")
            End Select

            Dim st As TransactionModel = ServerTransactions.FindLast(Function(s) s.code = tr.code AndAlso s.type = tr.type AndAlso s.status <> DocumentStatus.Adjusted)
            If st IsNot Nothing Then
                Trx.RestID = st.id
                Trx.RestStatus = st.status.ToString
                If Trx.Amount <> st.totalAmount + st.totalTax OrElse Trx.Tax <> st.totalTax Then
                    Trx.MyStatus = "Changed"
                Else
                    Trx.MyStatus = Trx.RestStatus
                End If
            End If
            Transactions.Add(Trx)
        Next
        Return Transactions
    End Function

End Class
