Partial Class formShowTransaction
    Inherits System.Windows.Forms.Form

    Private label4 As System.Windows.Forms.Label
    Private labelBillToName As System.Windows.Forms.Label
    Private labelBillToLine2 As System.Windows.Forms.Label
    Private labelBillToLine1 As System.Windows.Forms.Label
    Private labelBillToLine4 As System.Windows.Forms.Label
    Private labelShipToLine4 As System.Windows.Forms.Label
    Private labelShipToLine3 As System.Windows.Forms.Label
    Private labelShipToLine2 As System.Windows.Forms.Label
    Private labelShipToLine1 As System.Windows.Forms.Label
    Private labelShipToName As System.Windows.Forms.Label
    Private label24 As System.Windows.Forms.Label
    Private lblStatus As System.Windows.Forms.Label
    Private label2 As System.Windows.Forms.Label
    Private labelBillToLine3 As System.Windows.Forms.Label
    Private WithEvents labelCustomerID As System.Windows.Forms.Label
    Private WithEvents buttonClose As System.Windows.Forms.Button
    Private WithEvents labelDocumentType As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents LabelDate As System.Windows.Forms.Label
    Private WithEvents LabelReferenceTitle As System.Windows.Forms.Label
    Private WithEvents labelReferenceNo As System.Windows.Forms.Label
    Private WithEvents LabelCustomerPOTitle As System.Windows.Forms.Label
    Private WithEvents LabelCustomerPO As System.Windows.Forms.Label
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents labelSalesRep As System.Windows.Forms.Label
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents labelResaleNo As System.Windows.Forms.Label
    Private components As System.ComponentModel.Container = Nothing
    Private WithEvents labelTax As System.Windows.Forms.Label
    Private WithEvents labelTotal As Label
    Private WithEvents Label11 As Label
    Private WithEvents LabelCustomerUseType As Label
    Friend WithEvents lblCustomerUseTypeDescription As System.Windows.Forms.Label
    Friend WithEvents lvLines As System.Windows.Forms.ListView
    Friend WithEvents colNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents colAccount As System.Windows.Forms.ColumnHeader
    Friend WithEvents colQuantity As System.Windows.Forms.ColumnHeader
    Friend WithEvents colItemID As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents colAmount As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTaxCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColTaxable As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColTax As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColEntityUseCode As System.Windows.Forms.ColumnHeader
    Private WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lvDetail As System.Windows.Forms.ListView
    Private WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents colJurisType As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColJurisCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColJurisName As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColTaxable2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColNonTaxable As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColExemption As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColRate As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColRateType As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColRegion As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColTax2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColTaxType As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColTaxName As System.Windows.Forms.ColumnHeader
    Private WithEvents LabelRate As Label
    Private WithEvents LabelAmount As Label

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If

        MyBase.Dispose(disposing)
    End Sub
    Private Sub InitializeComponent()
        Dim Label1 As System.Windows.Forms.Label

        Me.buttonClose = New System.Windows.Forms.Button
        Me.label4 = New System.Windows.Forms.Label
        Me.labelBillToName = New System.Windows.Forms.Label
        Me.labelBillToLine2 = New System.Windows.Forms.Label
        Me.labelBillToLine1 = New System.Windows.Forms.Label
        Me.labelBillToLine4 = New System.Windows.Forms.Label
        Me.labelShipToLine4 = New System.Windows.Forms.Label
        Me.labelShipToLine3 = New System.Windows.Forms.Label
        Me.labelShipToLine2 = New System.Windows.Forms.Label
        Me.labelShipToLine1 = New System.Windows.Forms.Label
        Me.labelShipToName = New System.Windows.Forms.Label
        Me.label24 = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.label2 = New System.Windows.Forms.Label
        Me.labelBillToLine3 = New System.Windows.Forms.Label
        Me.labelCustomerID = New System.Windows.Forms.Label
        Me.labelDocumentType = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.LabelDate = New System.Windows.Forms.Label
        Me.LabelReferenceTitle = New System.Windows.Forms.Label
        Me.labelReferenceNo = New System.Windows.Forms.Label
        Me.LabelCustomerPOTitle = New System.Windows.Forms.Label
        Me.LabelCustomerPO = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.labelSalesRep = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.labelResaleNo = New System.Windows.Forms.Label
        Me.labelTax = New System.Windows.Forms.Label
        Me.labelTotal = New Label
        Me.Label11 = New Label
        Me.LabelCustomerUseType = New Label
        Me.lblCustomerUseTypeDescription = New System.Windows.Forms.Label
        Me.lvLines = New System.Windows.Forms.ListView
        Me.colNo = New System.Windows.Forms.ColumnHeader
        Me.colAccount = New System.Windows.Forms.ColumnHeader
        Me.colQuantity = New System.Windows.Forms.ColumnHeader
        Me.colItemID = New System.Windows.Forms.ColumnHeader
        Me.colDescription = New System.Windows.Forms.ColumnHeader
        Me.colAmount = New System.Windows.Forms.ColumnHeader
        Me.colTaxCode = New System.Windows.Forms.ColumnHeader
        Me.ColTaxable = New System.Windows.Forms.ColumnHeader
        Me.ColTax = New System.Windows.Forms.ColumnHeader
        Me.ColEntityUseCode = New System.Windows.Forms.ColumnHeader
        Me.Label5 = New System.Windows.Forms.Label
        Me.lvDetail = New System.Windows.Forms.ListView
        Me.colJurisType = New System.Windows.Forms.ColumnHeader
        Me.ColJurisCode = New System.Windows.Forms.ColumnHeader
        Me.ColJurisName = New System.Windows.Forms.ColumnHeader
        Me.ColTaxable2 = New System.Windows.Forms.ColumnHeader
        Me.ColNonTaxable = New System.Windows.Forms.ColumnHeader
        Me.ColExemption = New System.Windows.Forms.ColumnHeader
        Me.ColRate = New System.Windows.Forms.ColumnHeader
        Me.ColRateType = New System.Windows.Forms.ColumnHeader
        Me.ColRegion = New System.Windows.Forms.ColumnHeader
        Me.ColTax2 = New System.Windows.Forms.ColumnHeader
        Me.ColTaxType = New System.Windows.Forms.ColumnHeader
        Me.ColTaxName = New System.Windows.Forms.ColumnHeader
        Me.Label8 = New System.Windows.Forms.Label
        Me.LabelRate = New System.Windows.Forms.Label
        Me.LabelAmount = New System.Windows.Forms.Label
        Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label1.Location = New System.Drawing.Point(12, 9)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(84, 16)
        Label1.TabIndex = 0
        Label1.Text = "Customer ID:"
        Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'buttonClose
        '
        Me.buttonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buttonClose.Location = New System.Drawing.Point(853, 595)
        Me.buttonClose.Name = "buttonClose"
        Me.buttonClose.Size = New System.Drawing.Size(90, 28)
        Me.buttonClose.TabIndex = 5
        Me.buttonClose.Text = "Close"
        '
        'label4
        '
        Me.label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label4.Location = New System.Drawing.Point(12, 41)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(57, 16)
        Me.label4.TabIndex = 4
        Me.label4.Text = "Bill To:"
        '
        'labelBillToName
        '
        Me.labelBillToName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelBillToName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelBillToName.Location = New System.Drawing.Point(54, 41)
        Me.labelBillToName.Name = "labelBillToName"
        Me.labelBillToName.Size = New System.Drawing.Size(276, 16)
        Me.labelBillToName.TabIndex = 12
        Me.labelBillToName.Text = "Name"
        '
        'labelBillToLine2
        '
        Me.labelBillToLine2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelBillToLine2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelBillToLine2.Location = New System.Drawing.Point(54, 87)
        Me.labelBillToLine2.Name = "labelBillToLine2"
        Me.labelBillToLine2.Size = New System.Drawing.Size(276, 16)
        Me.labelBillToLine2.TabIndex = 14
        Me.labelBillToLine2.Text = "Address Line 2"
        '
        'labelBillToLine1
        '
        Me.labelBillToLine1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelBillToLine1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelBillToLine1.Location = New System.Drawing.Point(54, 64)
        Me.labelBillToLine1.Name = "labelBillToLine1"
        Me.labelBillToLine1.Size = New System.Drawing.Size(276, 16)
        Me.labelBillToLine1.TabIndex = 13
        Me.labelBillToLine1.Text = "Address Line 1"
        '
        'labelBillToLine4
        '
        Me.labelBillToLine4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelBillToLine4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelBillToLine4.Location = New System.Drawing.Point(54, 133)
        Me.labelBillToLine4.Name = "labelBillToLine4"
        Me.labelBillToLine4.Size = New System.Drawing.Size(276, 16)
        Me.labelBillToLine4.TabIndex = 16
        Me.labelBillToLine4.Text = "Address Line 4"
        '
        'labelShipToLine4
        '
        Me.labelShipToLine4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelShipToLine4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelShipToLine4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelShipToLine4.Location = New System.Drawing.Point(392, 133)
        Me.labelShipToLine4.Name = "labelShipToLine4"
        Me.labelShipToLine4.Size = New System.Drawing.Size(276, 16)
        Me.labelShipToLine4.TabIndex = 33
        Me.labelShipToLine4.Text = "Address Line 4"
        '
        'labelShipToLine3
        '
        Me.labelShipToLine3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelShipToLine3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelShipToLine3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelShipToLine3.Location = New System.Drawing.Point(392, 110)
        Me.labelShipToLine3.Name = "labelShipToLine3"
        Me.labelShipToLine3.Size = New System.Drawing.Size(276, 16)
        Me.labelShipToLine3.TabIndex = 32
        Me.labelShipToLine3.Text = "Address Line 3"
        '
        'labelShipToLine2
        '
        Me.labelShipToLine2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelShipToLine2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelShipToLine2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelShipToLine2.Location = New System.Drawing.Point(392, 87)
        Me.labelShipToLine2.Name = "labelShipToLine2"
        Me.labelShipToLine2.Size = New System.Drawing.Size(276, 16)
        Me.labelShipToLine2.TabIndex = 31
        Me.labelShipToLine2.Text = "Address Line 2"
        '
        'labelShipToLine1
        '
        Me.labelShipToLine1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelShipToLine1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelShipToLine1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelShipToLine1.Location = New System.Drawing.Point(392, 64)
        Me.labelShipToLine1.Name = "labelShipToLine1"
        Me.labelShipToLine1.Size = New System.Drawing.Size(276, 16)
        Me.labelShipToLine1.TabIndex = 30
        Me.labelShipToLine1.Text = "Address Line 1"
        '
        'labelShipToName
        '
        Me.labelShipToName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelShipToName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelShipToName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelShipToName.Location = New System.Drawing.Point(392, 41)
        Me.labelShipToName.Name = "labelShipToName"
        Me.labelShipToName.Size = New System.Drawing.Size(276, 16)
        Me.labelShipToName.TabIndex = 29
        Me.labelShipToName.Text = "Name"
        '
        'label24
        '
        Me.label24.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.label24.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label24.Location = New System.Drawing.Point(337, 41)
        Me.label24.Name = "label24"
        Me.label24.Size = New System.Drawing.Size(59, 16)
        Me.label24.TabIndex = 21
        Me.label24.Text = "ShipTo:"
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.ForeColor = System.Drawing.Color.Green
        Me.lblStatus.Location = New System.Drawing.Point(14, 591)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(738, 23)
        Me.lblStatus.TabIndex = 62
        '
        'label2
        '
        Me.label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label2.Location = New System.Drawing.Point(621, 156)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(144, 16)
        Me.label2.TabIndex = 64
        Me.label2.Text = "Customer/Use Type:"
        Me.label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelBillToLine3
        '
        Me.labelBillToLine3.BackColor = System.Drawing.SystemColors.Control
        Me.labelBillToLine3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelBillToLine3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelBillToLine3.Location = New System.Drawing.Point(54, 110)
        Me.labelBillToLine3.Name = "labelBillToLine3"
        Me.labelBillToLine3.Size = New System.Drawing.Size(276, 16)
        Me.labelBillToLine3.TabIndex = 15
        Me.labelBillToLine3.Text = "Address Line 3"
        '
        'labelCustomerID
        '
        Me.labelCustomerID.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCustomerID.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelCustomerID.Location = New System.Drawing.Point(103, 9)
        Me.labelCustomerID.Name = "labelCustomerID"
        Me.labelCustomerID.Size = New System.Drawing.Size(203, 16)
        Me.labelCustomerID.TabIndex = 1
        Me.labelCustomerID.Text = "Customer ID"
        '
        'labelDocumentType
        '
        Me.labelDocumentType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelDocumentType.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelDocumentType.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelDocumentType.Location = New System.Drawing.Point(756, 9)
        Me.labelDocumentType.Name = "labelDocumentType"
        Me.labelDocumentType.Size = New System.Drawing.Size(188, 23)
        Me.labelDocumentType.TabIndex = 89
        Me.labelDocumentType.Text = "DocumentType"
        Me.labelDocumentType.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(675, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 23)
        Me.Label3.TabIndex = 90
        Me.Label3.Text = "Date:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelDate
        '
        Me.LabelDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelDate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelDate.Location = New System.Drawing.Point(771, 41)
        Me.LabelDate.Name = "LabelDate"
        Me.LabelDate.Size = New System.Drawing.Size(156, 23)
        Me.LabelDate.TabIndex = 91
        Me.LabelDate.Text = "Date"
        '
        'LabelReferenceTitle
        '
        Me.LabelReferenceTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelReferenceTitle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelReferenceTitle.Location = New System.Drawing.Point(675, 64)
        Me.LabelReferenceTitle.Name = "LabelReferenceTitle"
        Me.LabelReferenceTitle.Size = New System.Drawing.Size(90, 23)
        Me.LabelReferenceTitle.TabIndex = 92
        Me.LabelReferenceTitle.Text = "Ref No:"
        Me.LabelReferenceTitle.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelReferenceNo
        '
        Me.labelReferenceNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelReferenceNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelReferenceNo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelReferenceNo.Location = New System.Drawing.Point(773, 64)
        Me.labelReferenceNo.Name = "labelReferenceNo"
        Me.labelReferenceNo.Size = New System.Drawing.Size(177, 23)
        Me.labelReferenceNo.TabIndex = 93
        Me.labelReferenceNo.Text = "Reference No"
        '
        'LabelCustomerPOTitle
        '
        Me.LabelCustomerPOTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCustomerPOTitle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCustomerPOTitle.Location = New System.Drawing.Point(657, 87)
        Me.LabelCustomerPOTitle.Name = "LabelCustomerPOTitle"
        Me.LabelCustomerPOTitle.Size = New System.Drawing.Size(108, 23)
        Me.LabelCustomerPOTitle.TabIndex = 96
        Me.LabelCustomerPOTitle.Text = "Customer PO:"
        Me.LabelCustomerPOTitle.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelCustomerPO
        '
        Me.LabelCustomerPO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCustomerPO.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCustomerPO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelCustomerPO.Location = New System.Drawing.Point(773, 87)
        Me.LabelCustomerPO.Name = "LabelCustomerPO"
        Me.LabelCustomerPO.Size = New System.Drawing.Size(180, 23)
        Me.LabelCustomerPO.TabIndex = 97
        Me.LabelCustomerPO.Text = "Customer PO"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(657, 110)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(108, 23)
        Me.Label6.TabIndex = 98
        Me.Label6.Text = "Sales Rep:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelSalesRep
        '
        Me.labelSalesRep.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelSalesRep.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelSalesRep.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelSalesRep.Location = New System.Drawing.Point(771, 110)
        Me.labelSalesRep.Name = "labelSalesRep"
        Me.labelSalesRep.Size = New System.Drawing.Size(182, 23)
        Me.labelSalesRep.TabIndex = 99
        Me.labelSalesRep.Text = "Sales Rep"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(657, 133)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(108, 23)
        Me.Label7.TabIndex = 100
        Me.Label7.Text = "Resale No.:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelResaleNo
        '
        Me.labelResaleNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelResaleNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelResaleNo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelResaleNo.Location = New System.Drawing.Point(771, 133)
        Me.labelResaleNo.Name = "labelResaleNo"
        Me.labelResaleNo.Size = New System.Drawing.Size(179, 23)
        Me.labelResaleNo.TabIndex = 101
        Me.labelResaleNo.Text = "Resale No."
        '
        'labelTax
        '
        Me.labelTax.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.labelTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelTax.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelTax.Location = New System.Drawing.Point(767, 363)
        Me.labelTax.Name = "labelTax"
        Me.labelTax.Size = New System.Drawing.Size(50, 19)
        Me.labelTax.TabIndex = 105
        Me.labelTax.Text = "Tax"
        Me.labelTax.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelTotal
        '
        Me.labelTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelTotal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelTotal.Location = New System.Drawing.Point(887, 568)
        Me.labelTotal.Name = "labelTotal"
        Me.labelTotal.Size = New System.Drawing.Size(50, 18)
        Me.labelTotal.TabIndex = 107
        Me.labelTotal.Text = "Total"
        Me.labelTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.Location = New System.Drawing.Point(757, 568)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(132, 18)
        Me.Label11.TabIndex = 106
        Me.Label11.Text = "Total Amount (inc. tax):"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelCustomerUseType
        '
        Me.LabelCustomerUseType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCustomerUseType.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCustomerUseType.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelCustomerUseType.Location = New System.Drawing.Point(773, 156)
        Me.LabelCustomerUseType.Name = "LabelCustomerUseType"
        Me.LabelCustomerUseType.Size = New System.Drawing.Size(39, 16)
        Me.LabelCustomerUseType.TabIndex = 109
        Me.LabelCustomerUseType.Text = "CustomerUseType"
        '
        'lblCustomerUseTypeDescription
        '
        Me.lblCustomerUseTypeDescription.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomerUseTypeDescription.Location = New System.Drawing.Point(773, 172)
        Me.lblCustomerUseTypeDescription.Name = "lblCustomerUseTypeDescription"
        Me.lblCustomerUseTypeDescription.Size = New System.Drawing.Size(173, 15)
        Me.lblCustomerUseTypeDescription.TabIndex = 114
        '
        'lvLines
        '
        Me.lvLines.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvLines.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colNo, Me.colAccount, Me.colQuantity, Me.colItemID, Me.colDescription, Me.colAmount, Me.colTaxCode, Me.ColTaxable, Me.ColTax, Me.ColEntityUseCode})
        Me.lvLines.FullRowSelect = True
        Me.lvLines.GridLines = True
        Me.lvLines.Location = New System.Drawing.Point(17, 204)
        Me.lvLines.MultiSelect = False
        Me.lvLines.Name = "lvLines"
        Me.lvLines.Size = New System.Drawing.Size(928, 156)
        Me.lvLines.TabIndex = 115
        Me.lvLines.UseCompatibleStateImageBehavior = False
        Me.lvLines.View = System.Windows.Forms.View.Details
        '
        'colNo
        '
        Me.colNo.Text = "No."
        Me.colNo.Width = 30
        '
        'colAccount
        '
        Me.colAccount.Text = "Account"
        Me.colAccount.Width = 90
        '
        'colQuantity
        '
        Me.colQuantity.Text = "Quantity"
        '
        'colItemID
        '
        Me.colItemID.Text = "Item"
        Me.colItemID.Width = 90
        '
        'colDescription
        '
        Me.colDescription.Text = "Description"
        Me.colDescription.Width = 220
        '
        'colAmount
        '
        Me.colAmount.Text = "Amount"
        Me.colAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colAmount.Width = 90
        '
        'colTaxCode
        '
        Me.colTaxCode.Text = "Tax Code"
        Me.colTaxCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colTaxCode.Width = 80
        '
        'ColTaxable
        '
        Me.ColTaxable.Text = "Taxable"
        Me.ColTaxable.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColTaxable.Width = 80
        '
        'ColTax
        '
        Me.ColTax.Text = "Tax"
        Me.ColTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ColEntityUseCode
        '
        Me.ColEntityUseCode.Text = "Entity Use Code"
        Me.ColEntityUseCode.Width = 90
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(14, 185)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 16)
        Me.Label5.TabIndex = 116
        Me.Label5.Text = "Lines"
        '
        'lvDetail
        '
        Me.lvDetail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvDetail.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colJurisType, Me.ColJurisCode, Me.ColJurisName, Me.ColTaxable2, Me.ColNonTaxable, Me.ColExemption, Me.ColRate, Me.ColRateType, Me.ColRegion, Me.ColTax2, Me.ColTaxType, Me.ColTaxName})
        Me.lvDetail.FullRowSelect = True
        Me.lvDetail.GridLines = True
        Me.lvDetail.Location = New System.Drawing.Point(15, 397)
        Me.lvDetail.MultiSelect = False
        Me.lvDetail.Name = "lvDetail"
        Me.lvDetail.Size = New System.Drawing.Size(928, 143)
        Me.lvDetail.TabIndex = 117
        Me.lvDetail.UseCompatibleStateImageBehavior = False
        Me.lvDetail.View = System.Windows.Forms.View.Details
        '
        'colJurisType
        '
        Me.colJurisType.Text = "Juris. Type"
        Me.colJurisType.Width = 65
        '
        'ColJurisCode
        '
        Me.ColJurisCode.Text = "Juris. Code"
        Me.ColJurisCode.Width = 65
        '
        'ColJurisName
        '
        Me.ColJurisName.Text = "Juris. Name"
        Me.ColJurisName.Width = 140
        '
        'ColTaxable2
        '
        Me.ColTaxable2.Text = "Taxable"
        Me.ColTaxable2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColTaxable2.Width = 70
        '
        'ColNonTaxable
        '
        Me.ColNonTaxable.Text = "Non-taxable"
        Me.ColNonTaxable.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColNonTaxable.Width = 82
        '
        'ColExemption
        '
        Me.ColExemption.Text = "Exemption"
        Me.ColExemption.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColExemption.Width = 70
        '
        'ColRate
        '
        Me.ColRate.Text = "Rate"
        Me.ColRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ColRateType
        '
        Me.ColRateType.Text = "Rate Type"
        Me.ColRateType.Width = 65
        '
        'ColRegion
        '
        Me.ColRegion.Text = "Region"
        '
        'ColTax2
        '
        Me.ColTax2.Text = "Tax"
        Me.ColTax2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColTax2.Width = 50
        '
        'ColTaxType
        '
        Me.ColTaxType.Text = "Tax Type"
        '
        'ColTaxName
        '
        Me.ColTaxName.Text = "Tax Name"
        Me.ColTaxName.Width = 110
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(14, 379)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(397, 15)
        Me.Label8.TabIndex = 118
        Me.Label8.Text = "Tax Breakdown (for selected line)"
        '
        'LabelRate
        '
        Me.LabelRate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelRate.Location = New System.Drawing.Point(510, 543)
        Me.LabelRate.Name = "LabelRate"
        Me.LabelRate.Size = New System.Drawing.Size(60, 19)
        Me.LabelRate.TabIndex = 120
        Me.LabelRate.Text = "Rate"
        Me.LabelRate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelAmount
        '
        Me.LabelAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAmount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelAmount.Location = New System.Drawing.Point(548, 363)
        Me.LabelAmount.Name = "LabelAmount"
        Me.LabelAmount.Size = New System.Drawing.Size(50, 19)
        Me.LabelAmount.TabIndex = 121
        Me.LabelAmount.Text = "Amount"
        Me.LabelAmount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'formShowTransaction
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(956, 635)
        Me.Controls.Add(Me.LabelAmount)
        Me.Controls.Add(Me.LabelRate)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lvDetail)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lvLines)
        Me.Controls.Add(Me.lblCustomerUseTypeDescription)
        Me.Controls.Add(Me.LabelCustomerUseType)
        Me.Controls.Add(Me.labelTotal)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.labelTax)
        Me.Controls.Add(Me.labelResaleNo)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.labelSalesRep)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.LabelCustomerPO)
        Me.Controls.Add(Me.LabelCustomerPOTitle)
        Me.Controls.Add(Me.labelReferenceNo)
        Me.Controls.Add(Me.LabelReferenceTitle)
        Me.Controls.Add(Me.LabelDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.labelDocumentType)
        Me.Controls.Add(Me.labelCustomerID)
        Me.Controls.Add(Label1)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.labelShipToLine4)
        Me.Controls.Add(Me.labelShipToLine3)
        Me.Controls.Add(Me.labelShipToLine2)
        Me.Controls.Add(Me.labelShipToLine1)
        Me.Controls.Add(Me.labelShipToName)
        Me.Controls.Add(Me.label24)
        Me.Controls.Add(Me.labelBillToLine4)
        Me.Controls.Add(Me.labelBillToLine3)
        Me.Controls.Add(Me.labelBillToLine2)
        Me.Controls.Add(Me.labelBillToLine1)
        Me.Controls.Add(Me.labelBillToName)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.buttonClose)
        Me.Name = "formShowTransaction"
        Me.Text = "Transaction on Server"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
