<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTransactionLines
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
        Me.lvLines = New System.Windows.Forms.ListView()
        Me.ColumnId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTransactionId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnLineNumber = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnBoundaryOverrideId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnCustomerUsageType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnEntityUseCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnDescription = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnDestinationAddressId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnOriginAddressId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnDiscountAmount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnDiscountTypeId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnExemptAmount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnExemptCertId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnCertificateId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnExemptNo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnIsItemTaxable = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnIsSSTP = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnItemCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnLineAmount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnQuantity = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnRef1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnRef2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnReportingDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnRevAccount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnSourcing = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTax = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTaxableAmount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTaxCalculated = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTaxCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTaxCodeId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTaxDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTaxEngine = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTaxOverrideType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnBusinessIdentificationNo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTaxOverrideAmount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTaxOverrideReason = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTaxIncluded = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHsCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnCostInsuranceFreight = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnVatCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnVatNumberTypeId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lvLines
        '
        Me.lvLines.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnId, Me.ColumnTransactionId, Me.ColumnLineNumber, Me.ColumnBoundaryOverrideId, Me.ColumnCustomerUsageType, Me.ColumnEntityUseCode, Me.ColumnDescription, Me.ColumnDestinationAddressId, Me.ColumnOriginAddressId, Me.ColumnDiscountAmount, Me.ColumnDiscountTypeId, Me.ColumnExemptAmount, Me.ColumnExemptCertId, Me.ColumnCertificateId, Me.ColumnExemptNo, Me.ColumnIsItemTaxable, Me.ColumnIsSSTP, Me.ColumnItemCode, Me.ColumnLineAmount, Me.ColumnQuantity, Me.ColumnRef1, Me.ColumnRef2, Me.ColumnReportingDate, Me.ColumnRevAccount, Me.ColumnSourcing, Me.ColumnTax, Me.ColumnTaxableAmount, Me.ColumnTaxCalculated, Me.ColumnTaxCode, Me.ColumnTaxCodeId, Me.ColumnTaxDate, Me.ColumnTaxEngine, Me.ColumnTaxOverrideType, Me.ColumnBusinessIdentificationNo, Me.ColumnTaxOverrideAmount, Me.ColumnTaxOverrideReason, Me.ColumnTaxIncluded, Me.ColumnHsCode, Me.ColumnCostInsuranceFreight, Me.ColumnVatCode, Me.ColumnVatNumberTypeId})
        Me.lvLines.Location = New System.Drawing.Point(27, 12)
        Me.lvLines.Name = "lvLines"
        Me.lvLines.Size = New System.Drawing.Size(1247, 527)
        Me.lvLines.TabIndex = 0
        Me.lvLines.UseCompatibleStateImageBehavior = False
        Me.lvLines.View = System.Windows.Forms.View.Details
        '
        'ColumnId
        '
        Me.ColumnId.Text = "Id"
        Me.ColumnId.Width = 80
        '
        'ColumnTransactionId
        '
        Me.ColumnTransactionId.Text = "TransactionId"
        Me.ColumnTransactionId.Width = 80
        '
        'ColumnLineNumber
        '
        Me.ColumnLineNumber.Text = "LineNumber"
        Me.ColumnLineNumber.Width = 80
        '
        'ColumnBoundaryOverrideId
        '
        Me.ColumnBoundaryOverrideId.Text = "BoundryOverrideId"
        Me.ColumnBoundaryOverrideId.Width = 100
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
        'ColumnDescription
        '
        Me.ColumnDescription.Text = "Description"
        Me.ColumnDescription.Width = 200
        '
        'ColumnDestinationAddressId
        '
        Me.ColumnDestinationAddressId.Text = "DestinationAddressId"
        Me.ColumnDestinationAddressId.Width = 120
        '
        'ColumnOriginAddressId
        '
        Me.ColumnOriginAddressId.Text = "OriginAddressId"
        Me.ColumnOriginAddressId.Width = 100
        '
        'ColumnDiscountAmount
        '
        Me.ColumnDiscountAmount.Text = "DiscountAmount"
        Me.ColumnDiscountAmount.Width = 90
        '
        'ColumnDiscountTypeId
        '
        Me.ColumnDiscountTypeId.Text = "DiscountTypeId"
        Me.ColumnDiscountTypeId.Width = 90
        '
        'ColumnExemptAmount
        '
        Me.ColumnExemptAmount.Text = "ExemptAmount"
        Me.ColumnExemptAmount.Width = 90
        '
        'ColumnExemptCertId
        '
        Me.ColumnExemptCertId.Text = "ExemptCertId"
        Me.ColumnExemptCertId.Width = 90
        '
        'ColumnCertificateId
        '
        Me.ColumnCertificateId.Text = "CertificateId"
        Me.ColumnCertificateId.Width = 70
        '
        'ColumnExemptNo
        '
        Me.ColumnExemptNo.Text = "ExemptNo"
        Me.ColumnExemptNo.Width = 70
        '
        'ColumnIsItemTaxable
        '
        Me.ColumnIsItemTaxable.Text = "IsItemTaxable"
        Me.ColumnIsItemTaxable.Width = 80
        '
        'ColumnIsSSTP
        '
        Me.ColumnIsSSTP.Text = "isSSTP"
        '
        'ColumnItemCode
        '
        Me.ColumnItemCode.Text = "ItemCode"
        Me.ColumnItemCode.Width = 70
        '
        'ColumnLineAmount
        '
        Me.ColumnLineAmount.Text = "LineAmount"
        Me.ColumnLineAmount.Width = 70
        '
        'ColumnQuantity
        '
        Me.ColumnQuantity.Text = "Quantity"
        '
        'ColumnRef1
        '
        Me.ColumnRef1.Text = "Ref1"
        '
        'ColumnRef2
        '
        Me.ColumnRef2.Text = "Ref2"
        '
        'ColumnReportingDate
        '
        Me.ColumnReportingDate.Text = "ReportingDate"
        Me.ColumnReportingDate.Width = 130
        '
        'ColumnRevAccount
        '
        Me.ColumnRevAccount.Text = "RevAccount"
        Me.ColumnRevAccount.Width = 80
        '
        'ColumnSourcing
        '
        Me.ColumnSourcing.Text = "Sourcing"
        Me.ColumnSourcing.Width = 70
        '
        'ColumnTax
        '
        Me.ColumnTax.Text = "Tax"
        '
        'ColumnTaxableAmount
        '
        Me.ColumnTaxableAmount.Text = "TaxableAmount"
        Me.ColumnTaxableAmount.Width = 90
        '
        'ColumnTaxCalculated
        '
        Me.ColumnTaxCalculated.Text = "TaxCalculated"
        Me.ColumnTaxCalculated.Width = 80
        '
        'ColumnTaxCode
        '
        Me.ColumnTaxCode.Text = "TaxCode"
        '
        'ColumnTaxCodeId
        '
        Me.ColumnTaxCodeId.Text = "TaxCodeId"
        Me.ColumnTaxCodeId.Width = 70
        '
        'ColumnTaxDate
        '
        Me.ColumnTaxDate.Text = "TaxDate"
        Me.ColumnTaxDate.Width = 130
        '
        'ColumnTaxEngine
        '
        Me.ColumnTaxEngine.Text = "TaxEngine"
        Me.ColumnTaxEngine.Width = 70
        '
        'ColumnTaxOverrideType
        '
        Me.ColumnTaxOverrideType.Text = "TaxOverrideType"
        Me.ColumnTaxOverrideType.Width = 100
        '
        'ColumnBusinessIdentificationNo
        '
        Me.ColumnBusinessIdentificationNo.Text = "BusinessIdentificationNo"
        Me.ColumnBusinessIdentificationNo.Width = 130
        '
        'ColumnTaxOverrideAmount
        '
        Me.ColumnTaxOverrideAmount.Text = "TaxOverrideAmount"
        Me.ColumnTaxOverrideAmount.Width = 110
        '
        'ColumnTaxOverrideReason
        '
        Me.ColumnTaxOverrideReason.Text = "TaxOverrideReason"
        Me.ColumnTaxOverrideReason.Width = 110
        '
        'ColumnTaxIncluded
        '
        Me.ColumnTaxIncluded.Text = "TaxIncluded"
        Me.ColumnTaxIncluded.Width = 90
        '
        'ColumnHsCode
        '
        Me.ColumnHsCode.Text = "HsCode"
        '
        'ColumnCostInsuranceFreight
        '
        Me.ColumnCostInsuranceFreight.Text = "CostInsuranceFreight"
        Me.ColumnCostInsuranceFreight.Width = 130
        '
        'ColumnVatCode
        '
        Me.ColumnVatCode.Text = "VatCode"
        '
        'ColumnVatNumberTypeId
        '
        Me.ColumnVatNumberTypeId.Text = "VatNumberTypeId"
        Me.ColumnVatNumberTypeId.Width = 100
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(34, 549)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(1240, 20)
        Me.lblStatus.TabIndex = 1
        Me.lblStatus.Text = "Status"
        '
        'frmTransactionLines
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1295, 580)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lvLines)
        Me.Name = "frmTransactionLines"
        Me.Text = "frmTransactionLines"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvLines As System.Windows.Forms.ListView
    Friend WithEvents ColumnId As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTransactionId As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnLineNumber As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnBoundaryOverrideId As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnCustomerUsageType As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnEntityUseCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnDestinationAddressId As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnOriginAddressId As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnDiscountAmount As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnDiscountTypeId As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnExemptAmount As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnExemptCertId As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnCertificateId As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnExemptNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnIsItemTaxable As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnIsSSTP As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnItemCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnLineAmount As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnQuantity As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnRef1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnRef2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnReportingDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnRevAccount As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnSourcing As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTax As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTaxableAmount As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTaxCalculated As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTaxCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTaxCodeId As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTaxDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTaxEngine As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTaxOverrideType As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnBusinessIdentificationNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTaxOverrideAmount As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTaxOverrideReason As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTaxIncluded As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHsCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnCostInsuranceFreight As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnVatCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnVatNumberTypeId As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblStatus As System.Windows.Forms.Label
End Class
