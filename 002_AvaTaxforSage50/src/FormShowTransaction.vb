''' <summary>
''' Shows one AvaTax transaction in a read-only form. The constructor stores the model and calls
''' LoadTransactionInfo, which fills the header labels, the bill-to and ship-to address blocks, the
''' line list and the totals. It also loads the tax-detail pane with the first line's details
''' through LoadTaxDetailData. Selecting a different row in lvLines later reloads that pane for the
''' chosen line, and mCurrentRow records which line is showing. For proposals, sales orders and
''' quotes the addresses come from AccountingSoftwareRoutines; for any other document type they come
''' from the transaction's own address list.
''' </summary>
Friend Class formShowTransaction

    Private mTransaction As New Avalara.AvaTax.RestClient.TransactionModel
    ''' <summary>
    ''' Starts at 0 because the first line's details are loaded during construction, so the
    ''' selection handler skips reloading when row 0 is selected.
    ''' </summary>
    Private mCurrentRow As Integer = 0
    ''' <summary>
    ''' Positions of the first seven lvLines columns, in the same order LoadTransactionInfo adds the
    ''' subitems.
    ''' </summary>
    Private Enum LineColumns
        No
        RevAcct
        Qty
        ItemCode
        Description
        Amount
        TaxCode
    End Enum
    ''' <summary>
    ''' InitializeComponent must run before LoadTransactionInfo, because loading writes to the
    ''' designer-created labels and list views.
    ''' </summary>
    Friend Sub New(ByVal TheTransaction As Avalara.AvaTax.RestClient.TransactionModel)
        InitializeComponent()

        mTransaction = TheTransaction

        Call LoadTransactionInfo()   'LOAD THE Invoice to AvaTax formShowTransaction VIEW OBJECT 
    End Sub
    Private Sub buttonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonClose.Click
        Call Me.Close() 'EXIT OUT OF THIS FORM
    End Sub

    Private Sub LoadTransactionInfo()

        With mTransaction

            labelCustomerID.Text = .customerCode

            Dim arr() As String = Nothing
            ' Without a reference code only the customer ID label is set and the method returns,
            ' so every other label keeps its designer text.
            If .referenceCode Is Nothing Then
                MsgBox("Could not process transaction " & .customerCode)
                Return
            Else
                ' The reference code is read as colon-separated fields: the first becomes the
                ' sales invoice id and the optional third is the document type, so "1234:x:Quote"
                ' gives id 1234 and type "Quote"; the first field must be numeric for the Integer
                ' conversion.
                arr = .referenceCode.Split(":")
            End If


            Dim SalesInvoiceId As Integer = arr(0)

            If arr.Count >= 3 Then
                labelDocumentType.Text = arr(2)
            Else
                ' With fewer than three fields, the name of the transaction's type enum value is
                ' used instead.
                labelDocumentType.Text = .type.Value.ToString
            End If

            LabelDate.Text = Format(.date, "d")

            ' The reference number is the second colon field of the code, so "INV:1001" shows
            ' "1001"; Split always returns at least one element, so a code with no colon shows a
            ' blank.
            arr = .code.Split(":")

            If arr.Count >= 2 Then
                labelReferenceNo.Text = arr(1)
            ElseIf arr.Count >= 1 Then
                labelReferenceNo.Text = ""
            End If

            labelSalesRep.Text = .salespersonCode

            LabelCustomerPO.Text = .purchaseOrderNo

            labelResaleNo.Text = .exemptNo

            LabelCustomerUseType.Text = .customerUsageType

            ' All address labels are blanked first, so any address that is not found below stays
            ' empty rather than showing designer text.
            labelBillToName.Text = ""
            labelBillToLine1.Text = ""
            labelBillToLine2.Text = ""
            labelBillToLine3.Text = ""
            labelBillToLine4.Text = ""
            labelShipToName.Text = ""
            labelShipToLine1.Text = ""
            labelShipToLine2.Text = ""
            labelShipToLine3.Text = ""
            labelShipToLine4.Text = ""

            Dim mTransactionType As String = labelDocumentType.Text

            ' The branch is chosen by comparing the displayed document type text; for these three
            ' types the ship-from address goes into the Bill To labels and the ship-to address is
            ' looked up by the invoice id.
            If (mTransactionType = "Proposal" Or mTransactionType = "Sales Order" Or mTransactionType = "Quote") Then

                Dim COMConnector As New AccountingSoftwareRoutines

                Dim shipFromAddr As Avalara.AvaTax.RestClient.AddressLocationInfo = COMConnector.GetShipFromAddress()

                Dim shipFrom As String = shipFromAddr.city & ", " & shipFromAddr.region & "  " & shipFromAddr.postalCode

                labelBillToName.Text = shipFromAddr.line1
                labelBillToLine1.Text = shipFromAddr.line2
                ' When line3 is empty, the city/region/postal line moves up one row and line4
                ' stays blank, e.g. "Austin, TX  78701" then the country.
                If shipFromAddr.line3 = "" Then
                    labelBillToLine2.Text = shipFrom
                    labelBillToLine3.Text = shipFromAddr.country
                    labelBillToLine4.Text = ""
                Else
                    labelBillToLine2.Text = shipFromAddr.line3
                    labelBillToLine3.Text = shipFrom
                    labelBillToLine4.Text = shipFromAddr.country
                End If

                shipFromAddr = Nothing

                Dim shipToAddress As Avalara.AvaTax.RestClient.AddressLocationInfo = COMConnector.GetShipToAddress(SalesInvoiceId)

                Dim shipTo As String = shipToAddress.city & ", " & shipToAddress.region & "  " & shipToAddress.postalCode

                labelShipToName.Text = shipToAddress.line1
                labelShipToLine1.Text = shipToAddress.line2
                If shipToAddress.line3 = "" Then
                    labelShipToLine2.Text = shipTo
                    labelShipToLine3.Text = shipToAddress.country
                    labelShipToLine4.Text = ""
                Else
                    labelShipToLine2.Text = shipToAddress.line3
                    labelShipToLine3.Text = shipTo

                    labelShipToLine4.Text = shipToAddress.country
                End If

                shipToAddress = Nothing

            Else
                ' Each address is matched by id: the origin fills the Bill To labels, the
                ' destination fills Ship To, and any other address is ignored; if both ids are
                ' equal, only Bill To is filled because of the ElseIf.
                For Each ta As Avalara.AvaTax.RestClient.TransactionAddressModel In mTransaction.addresses
                    Dim adds As String = ta.city & ", " & ta.region & "  " & ta.postalCode

                    If ta.id = mTransaction.originAddressId Then
                        labelBillToName.Text = ta.line1
                        labelBillToLine1.Text = ta.line2
                        If ta.line3 = "" Then
                            labelBillToLine2.Text = adds
                            labelBillToLine3.Text = ta.country
                            labelBillToLine4.Text = ""
                        Else
                            labelBillToLine2.Text = ta.line3
                            labelBillToLine3.Text = adds
                            labelBillToLine4.Text = ta.country
                        End If
                    ElseIf ta.id = mTransaction.destinationAddressId Then
                        labelShipToName.Text = ta.line1
                        labelShipToLine1.Text = ta.line2
                        If ta.line3 = "" Then
                            labelShipToLine2.Text = adds
                            labelShipToLine3.Text = ta.country
                            labelShipToLine4.Text = ""
                        Else
                            labelShipToLine2.Text = ta.line3
                            labelShipToLine3.Text = adds
                            labelShipToLine4.Text = ta.country
                        End If
                    End If


                Next
            End If
            Dim lines As List(Of Avalara.AvaTax.RestClient.TransactionLineModel) = mTransaction.lines

            lvLines.Items.Clear()

            ' Ensures only the first line's tax details are loaded here, matching the initial
            ' mCurrentRow of 0.
            Dim loadTax As Boolean = True
            Dim totalTax As Decimal = 0.0
            Dim totalNonTaxable As Decimal = 0.0

            For Each tl As Avalara.AvaTax.RestClient.TransactionLineModel In lines
                With tl
                    Dim lvitem As New ListViewItem(.lineNumber)
                    lvitem.SubItems.Add(.revAccount)
                    lvitem.SubItems.Add(Format(.quantity, "n2"))
                    lvitem.SubItems.Add(.itemCode)
                    lvitem.SubItems.Add(.description)
                    lvitem.SubItems.Add(Format(.lineAmount, "n2"))
                    lvitem.SubItems.Add(.taxCode)
                    ' The taxable amount and tax columns follow the seven columns named in
                    ' LineColumns.
                    lvitem.SubItems.Add(Format(.taxableAmount, "n2"))
                    lvitem.SubItems.Add(Format(.tax, "n2"))

                    lvLines.Items.Add(lvitem)

                    If loadTax Then
                        LoadTaxDetailData(tl)
                        loadTax = False
                    End If

                    totalTax += .tax
                    ' Every line's amount is summed whether or not it is taxable; lines of 100 and
                    ' 50 with tax 8 and 0 show amount 150.00, tax 8.00 and total 158.00.
                    totalNonTaxable += .lineAmount

                End With

            Next
            LabelAmount.Text = Format(totalNonTaxable, "n2")

            labelTotal.Text = Format(totalNonTaxable + totalTax, "n2")
            labelTax.Text = Format(totalTax, "n2")

        End With
    End Sub

    ''' <summary>
    ''' Clears and refills lvDetail with one row per jurisdiction detail; when the line has no
    ''' details it returns early, leaving LabelRate with its previous value.
    ''' </summary>
    Private Sub LoadTaxDetailData(taxLine As Avalara.AvaTax.RestClient.TransactionLineModel)

        lvDetail.Items.Clear()
        If taxLine.details Is Nothing Then
            Return
        End If

        Dim totalRate As Decimal = 0
        For Each TaxLineDetailData As Avalara.AvaTax.RestClient.TransactionLineDetailModel In taxLine.details

            With TaxLineDetailData
                ' The jurisdiction type is shown as its numeric enum value, not its name.
                Dim lvitem As New ListViewItem(CStr(CInt(.jurisdictionType.Value)))
                lvitem.SubItems.Add(.jurisCode)
                lvitem.SubItems.Add(.jurisName)
                lvitem.SubItems.Add(Format(.taxableAmount, "n2"))
                lvitem.SubItems.Add(Format(.nonTaxableAmount, "n2"))
                If .exemptReasonId Is Nothing Then
                    lvitem.SubItems.Add("") 'Exemption
                Else
                    ' The exemption column is left blank when the detail has no exempt reason id.
                    lvitem.SubItems.Add(CStr(.exemptReasonId.Value)) 'Exemption
                End If

                lvitem.SubItems.Add(Format(.rate, "n4"))
                lvitem.SubItems.Add(.rateTypeCode)
                lvitem.SubItems.Add(.region)
                lvitem.SubItems.Add(Format(.tax, "n2"))
                lvitem.SubItems.Add(.taxType.ToString)
                lvitem.SubItems.Add(.taxName)

                lvDetail.Items.Add(lvitem)

                ' The combined rate is the sum of every detail's rate, so 0.06 state plus 0.01
                ' county shows 0.0700.
                totalRate += .rate
            End With

        Next

        LabelRate.Text = Format(totalRate, "n4")

    End Sub

    ''' <summary>
    ''' Resets the selection to entry 0, shows the use-code picker modally, then copies the chosen
    ''' customer's use code and description into the labels; if the picker leaves the index at 0,
    ''' entry 0 is shown.
    ''' </summary>
    Private Sub textCustomerUseType_Click(sender As Object, e As EventArgs)
        gblSelectedCustomer = 0
        My.Forms.frmCustomerEntityUseCode.ShowDialog()
        LabelCustomerUseType.Text = gblCustomers(gblSelectedCustomer).EntityUseCode
        lblCustomerUseTypeDescription.Text = gblCustomers(gblSelectedCustomer).CodeDescription
    End Sub

    Private Sub lvLines_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvLines.SelectedIndexChanged

        ' The event also fires when the selection is cleared, and then there is no row to load.
        If lvLines.SelectedIndices.Count = 0 Then
            Return
        End If

        Try
            ' Reloads only when the selected row differs from the one already shown; any exception
            ' raised while loading is reported in a message box instead of propagating.
            If mCurrentRow <> lvLines.SelectedIndices(0) Then
                mCurrentRow = lvLines.SelectedIndices(0)

                If mCurrentRow < 0 Then
                    Return
                End If
                ' Rows were added in the same order as mTransaction.lines, so the row index
                ' selects the matching line model.
                If mTransaction.lines.Count > 0 Then
                    Dim taxLines As Avalara.AvaTax.RestClient.TransactionLineModel = mTransaction.lines(mCurrentRow)
                    LoadTaxDetailData(taxLines)
                End If
            End If

        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        End Try


    End Sub

End Class
