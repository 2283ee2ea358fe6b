<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowServerRecords
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lvTransactions = New System.Windows.Forms.ListView()
        Me.ColumnType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnCustomerCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnInvoice = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnVersion = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTotalAmount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTotalExempt = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTotalDiscount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTotalTaxable = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTotalTax = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnPurchaseOrderNo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnCustomerUsageType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnEntityUseCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnExemptNo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnReconciled = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnReferenceCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnSalesPersonCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnAdjustmentDescription = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnAdjustmentReason = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnBatchCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnBIN = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnCompanyId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnCountry = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnCurrencyCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnCustomerVendorCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnDescription = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnDestinationAddressId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnEmail = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnExchangeRate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnExchangeRateDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnIsSellerOfRecord = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnLocation = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnLocked = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnModifiedDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnModifiedUserId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnOriginAddressId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnPaymentDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnRegion = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnReportingLocationCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnSoftwareVersion = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTaxDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTaxOverrideAmount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTaxOverrideReason = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTaxOverrideType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTotalTaxCalculated = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnLines = New System.Windows.Forms.Button()
        Me.btnAddresses = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.btnVoidSelected = New System.Windows.Forms.Button()
        Me.ComboBoxTo = New System.Windows.Forms.ComboBox()
        Me.ComboBoxFrom = New System.Windows.Forms.ComboBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.label8 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnDeleteSelected = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvTransactions
        '
        Me.lvTransactions.AllowColumnReorder = True
        Me.lvTransactions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvTransactions.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnType, Me.ColumnDate, Me.ColumnCustomerCode, Me.ColumnInvoice, Me.ColumnStatus, Me.ColumnVersion, Me.ColumnTotalAmount, Me.ColumnTotalExempt, Me.ColumnTotalDiscount, Me.ColumnTotalTaxable, Me.ColumnTotalTax, Me.ColumnPurchaseOrderNo, Me.ColumnCustomerUsageType, Me.ColumnEntityUseCode, Me.ColumnExemptNo, Me.ColumnReconciled, Me.ColumnReferenceCode, Me.ColumnSalesPersonCode, Me.ColumnAdjustmentDescription, Me.ColumnAdjustmentReason, Me.ColumnBatchCode, Me.ColumnBIN, Me.ColumnCompanyId, Me.ColumnCountry, Me.ColumnCurrencyCode, Me.ColumnCustomerVendorCode, Me.ColumnDescription, Me.ColumnDestinationAddressId, Me.ColumnEmail, Me.ColumnExchangeRate, Me.ColumnExchangeRateDate, Me.ColumnId, Me.ColumnIsSellerOfRecord, Me.ColumnLocation, Me.ColumnLocked, Me.ColumnModifiedDate, Me.ColumnModifiedUserId, Me.ColumnOriginAddressId, Me.ColumnPaymentDate, Me.ColumnRegion, Me.ColumnReportingLocationCode, Me.ColumnSoftwareVersion, Me.ColumnTaxDate, Me.ColumnTaxOverrideAmount, Me.ColumnTaxOverrideReason, Me.ColumnTaxOverrideType, Me.ColumnTotalTaxCalculated})
        Me.lvTransactions.FullRowSelect = True
        Me.lvTransactions.HideSelection = False
        Me.lvTransactions.Location = New System.Drawing.Point(12, 42)
        Me.lvTransactions.Name = "lvTransactions"
        Me.lvTransactions.Size = New System.Drawing.Size(999, 406)
        Me.lvTransactions.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvTransactions.TabIndex = 0
        Me.lvTransactions.UseCompatibleStateImageBehavior = False
        Me.lvTransactions.View = System.Windows.Forms.View.Details
        '
        'ColumnType
        '
        Me.ColumnType.Text = "Type"
        Me.ColumnType.Width = 110
        '
        'ColumnDate
        '
        Me.ColumnDate.Text = "Date"
        Me.ColumnDate.Width = 65
        '
        'ColumnCustomerCode
        '
        Me.ColumnCustomerCode.Text = "Customer Code"
        Me.ColumnCustomerCode.Width = 110
        '
        'ColumnInvoice
        '
        Me.ColumnInvoice.Text = "Invoice"
        Me.ColumnInvoice.Width = 110
        '
        'ColumnStatus
        '
        Me.ColumnStatus.Text = "Status"
        Me.ColumnStatus.Width = 70
        '
        'ColumnVersion
        '
        Me.ColumnVersion.Text = "Version"
        Me.ColumnVersion.Width = 50
        '
        'ColumnTotalAmount
        '
        Me.ColumnTotalAmount.Text = "Amount"
        Me.ColumnTotalAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnTotalAmount.Width = 80
        '
        'ColumnTotalExempt
        '
        Me.ColumnTotalExempt.Text = "Exempt"
        Me.ColumnTotalExempt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnTotalExempt.Width = 70
        '
        'ColumnTotalDiscount
        '
        Me.ColumnTotalDiscount.Text = "Discount"
        Me.ColumnTotalDiscount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnTotalDiscount.Width = 70
        '
        'ColumnTotalTaxable
        '
        Me.ColumnTotalTaxable.Text = "Taxable"
        Me.ColumnTotalTaxable.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnTotalTaxable.Width = 80
        '
        'ColumnTotalTax
        '
        Me.ColumnTotalTax.Text = "Tax"
        Me.ColumnTotalTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnTotalTax.Width = 70
        '
        'ColumnPurchaseOrderNo
        '
        Me.ColumnPurchaseOrderNo.Text = "Purchase Order No"
        Me.ColumnPurchaseOrderNo.Width = 110
        '
        'ColumnCustomerUsageType
        '
        Me.ColumnCustomerUsageType.Text = "CustomerUsageType"
        Me.ColumnCustomerUsageType.Width = 120
        '
        'ColumnEntityUseCode
        '
        Me.ColumnEntityUseCode.Text = "EntityUseCode"
        Me.ColumnEntityUseCode.Width = 90
        '
        'ColumnExemptNo
        '
        Me.ColumnExemptNo.Text = "Exempt No"
        Me.ColumnExemptNo.Width = 70
        '
        'ColumnReconciled
        '
        Me.ColumnReconciled.Text = "Reconciled"
        Me.ColumnReconciled.Width = 70
        '
        'ColumnReferenceCode
        '
        Me.ColumnReferenceCode.Text = "Reference Code"
        Me.ColumnReferenceCode.Width = 200
        '
        'ColumnSalesPersonCode
        '
        Me.ColumnSalesPersonCode.Text = "Sales Person"
        Me.ColumnSalesPersonCode.Width = 100
        '
        'ColumnAdjustmentDescription
        '
        Me.ColumnAdjustmentDescription.Text = "Adjustment Description"
        Me.ColumnAdjustmentDescription.Width = 120
        '
        'ColumnAdjustmentReason
        '
        Me.ColumnAdjustmentReason.Text = "Adj. Reason"
        Me.ColumnAdjustmentReason.Width = 70
        '
        'ColumnBatchCode
        '
        Me.ColumnBatchCode.Text = "Batch Code"
        Me.ColumnBatchCode.Width = 70
        '
        'ColumnBIN
        '
        Me.ColumnBIN.Text = "Bus. ID No"
        Me.ColumnBIN.Width = 70
        '
        'ColumnCompanyId
        '
        Me.ColumnCompanyId.Text = "Company ID"
        Me.ColumnCompanyId.Width = 70
        '
        'ColumnCountry
        '
        Me.ColumnCountry.Text = "Country"
        '
        'ColumnCurrencyCode
        '
        Me.ColumnCurrencyCode.Text = "Currency"
        '
        'ColumnCustomerVendorCode
        '
        Me.ColumnCustomerVendorCode.Text = "Customer Code"
        Me.ColumnCustomerVendorCode.Width = 90
        '
        'ColumnDescription
        '
        Me.ColumnDescription.Text = "Description"
        Me.ColumnDescription.Width = 80
        '
        'ColumnDestinationAddressId
        '
        Me.ColumnDestinationAddressId.Text = "Dest Addr ID"
        Me.ColumnDestinationAddressId.Width = 80
        '
        'ColumnEmail
        '
        Me.ColumnEmail.Text = "Email"
        '
        'ColumnExchangeRate
        '
        Me.ColumnExchangeRate.Text = "Exchange Rate"
        Me.ColumnExchangeRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnExchangeRate.Width = 90
        '
        'ColumnExchangeRateDate
        '
        Me.ColumnExchangeRateDate.Text = "Ex. Rate Date"
        Me.ColumnExchangeRateDate.Width = 80
        '
        'ColumnId
        '
        Me.ColumnId.Text = "ID"
        Me.ColumnId.Width = 80
        '
        'ColumnIsSellerOfRecord
        '
        Me.ColumnIsSellerOfRecord.Text = "Seller of Record"
        Me.ColumnIsSellerOfRecord.Width = 90
        '
        'ColumnLocation
        '
        Me.ColumnLocation.Text = "Location"
        '
        'ColumnLocked
        '
        Me.ColumnLocked.Text = "Locked"
        '
        'ColumnModifiedDate
        '
        Me.ColumnModifiedDate.Text = "Modified Date"
        Me.ColumnModifiedDate.Width = 80
        '
        'ColumnModifiedUserId
        '
        Me.ColumnModifiedUserId.Text = "Modified User Id"
        Me.ColumnModifiedUserId.Width = 90
        '
        'ColumnOriginAddressId
        '
        Me.ColumnOriginAddressId.Text = "Origin Addr Id"
        Me.ColumnOriginAddressId.Width = 90
        '
        'ColumnPaymentDate
        '
        Me.ColumnPaymentDate.Text = "Payment Date"
        Me.ColumnPaymentDate.Width = 80
        '
        'ColumnRegion
        '
        Me.ColumnRegion.Text = "Region"
        '
        'ColumnReportingLocationCode
        '
        Me.ColumnReportingLocationCode.Text = "Rep. Loc. Code"
        Me.ColumnReportingLocationCode.Width = 90
        '
        'ColumnSoftwareVersion
        '
        Me.ColumnSoftwareVersion.Text = "Software Version"
        Me.ColumnSoftwareVersion.Width = 100
        '
        'ColumnTaxDate
        '
        Me.ColumnTaxDate.Text = "Tax Date"
        Me.ColumnTaxDate.Width = 70
        '
        'ColumnTaxOverrideAmount
        '
        Me.ColumnTaxOverrideAmount.Text = "Override Amount"
        Me.ColumnTaxOverrideAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnTaxOverrideAmount.Width = 100
        '
        'ColumnTaxOverrideReason
        '
        Me.ColumnTaxOverrideReason.Text = "Override Reason"
        Me.ColumnTaxOverrideReason.Width = 100
        '
        'ColumnTaxOverrideType
        '
        Me.ColumnTaxOverrideType.Text = "Override Type"
        Me.ColumnTaxOverrideType.Width = 80
        '
        'ColumnTotalTaxCalculated
        '
        Me.ColumnTotalTaxCalculated.Text = "Tax Calculated"
        Me.ColumnTotalTaxCalculated.Width = 90
        '
        'btnLines
        '
        Me.btnLines.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLines.Enabled = False
        Me.btnLines.Location = New System.Drawing.Point(10, 30)
        Me.btnLines.Name = "btnLines"
        Me.btnLines.Size = New System.Drawing.Size(90, 30)
        Me.btnLines.TabIndex = 1
        Me.btnLines.Text = "Lines"
        Me.btnLines.UseVisualStyleBackColor = True
        '
        'btnAddresses
        '
        Me.btnAddresses.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddresses.Enabled = False
        Me.btnAddresses.Location = New System.Drawing.Point(120, 30)
        Me.btnAddresses.Name = "btnAddresses"
        Me.btnAddresses.Size = New System.Drawing.Size(90, 30)
        Me.btnAddresses.TabIndex = 2
        Me.btnAddresses.Text = "Addresses"
        Me.btnAddresses.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Red
        Me.lblStatus.Location = New System.Drawing.Point(199, 464)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(565, 21)
        Me.lblStatus.TabIndex = 3
        Me.lblStatus.Text = "Status"
        '
        'btnVoidSelected
        '
        Me.btnVoidSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnVoidSelected.Location = New System.Drawing.Point(15, 493)
        Me.btnVoidSelected.Name = "btnVoidSelected"
        Me.btnVoidSelected.Size = New System.Drawing.Size(169, 30)
        Me.btnVoidSelected.TabIndex = 4
        Me.btnVoidSelected.Text = "Void Selected Transactions"
        Me.btnVoidSelected.UseVisualStyleBackColor = True
        '
        'ComboBoxTo
        '
        Me.ComboBoxTo.FormattingEnabled = True
        Me.ComboBoxTo.Location = New System.Drawing.Point(326, 15)
        Me.ComboBoxTo.Name = "ComboBoxTo"
        Me.ComboBoxTo.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxTo.TabIndex = 23
        '
        'ComboBoxFrom
        '
        Me.ComboBoxFrom.FormattingEnabled = True
        Me.ComboBoxFrom.Location = New System.Drawing.Point(78, 15)
        Me.ComboBoxFrom.Name = "ComboBoxFrom"
        Me.ComboBoxFrom.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxFrom.TabIndex = 22
        '
        'label2
        '
        Me.label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label2.Location = New System.Drawing.Point(245, 18)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(75, 24)
        Me.label2.TabIndex = 21
        Me.label2.Text = "End Date:"
        Me.label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'label8
        '
        Me.label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label8.Location = New System.Drawing.Point(12, 18)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(58, 24)
        Me.label8.TabIndex = 20
        Me.label8.Text = "Start Date:"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(166, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Select a transaction to see details"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btnLines)
        Me.Panel1.Controls.Add(Me.btnAddresses)
        Me.Panel1.Location = New System.Drawing.Point(686, 454)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(224, 70)
        Me.Panel1.TabIndex = 25
        Me.Panel1.Visible = False
        '
        'btnDeleteSelected
        '
        Me.btnDeleteSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteSelected.Location = New System.Drawing.Point(15, 457)
        Me.btnDeleteSelected.Name = "btnDeleteSelected"
        Me.btnDeleteSelected.Size = New System.Drawing.Size(169, 30)
        Me.btnDeleteSelected.TabIndex = 26
        Me.btnDeleteSelected.Text = "Delete Selected Transactions"
        Me.btnDeleteSelected.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(916, 487)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(95, 30)
        Me.btnClose.TabIndex = 25
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label3.Location = New System.Drawing.Point(199, 500)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(278, 16)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Double-click transaction to view details"
        '
        'frmShowServerRecords
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1030, 535)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnDeleteSelected)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ComboBoxTo)
        Me.Controls.Add(Me.ComboBoxFrom)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.label8)
        Me.Controls.Add(Me.btnVoidSelected)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lvTransactions)
        Me.Name = "frmShowServerRecords"
        Me.Text = "Server Transactions"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvTransactions As System.Windows.Forms.ListView
    Friend WithEvents ColumnInvoice As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnType As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnCustomerUsageType As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnEntityUseCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnCustomerCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnExemptNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnReconciled As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnPurchaseOrderNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnReferenceCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnSalesPersonCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTotalAmount As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTotalExempt As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTotalDiscount As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTotalTax As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTotalTaxable As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnAdjustmentDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnVersion As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnLines As System.Windows.Forms.Button
    Friend WithEvents btnAddresses As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents btnVoidSelected As System.Windows.Forms.Button
    Friend WithEvents ComboBoxTo As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxFrom As System.Windows.Forms.ComboBox
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents label8 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnDeleteSelected As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents ColumnAdjustmentReason As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnBatchCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnBIN As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnCompanyId As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnCountry As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnCurrencyCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnCustomerVendorCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnDestinationAddressId As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnEmail As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnExchangeRate As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnExchangeRateDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnId As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnIsSellerOfRecord As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnLocation As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnLocked As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnModifiedDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnModifiedUserId As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnOriginAddressId As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnPaymentDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnRegion As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnReportingLocationCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnSoftwareVersion As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTaxDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTaxOverrideAmount As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTaxOverrideReason As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTaxOverrideType As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTotalTaxCalculated As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
