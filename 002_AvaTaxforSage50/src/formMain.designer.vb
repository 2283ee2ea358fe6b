<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formMain
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        fsw.EnableRaisingEvents = False
        If disposing AndAlso (components IsNot Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.groupBoxTaxServiceMethods = New System.Windows.Forms.GroupBox()
        Me.buttonComputeTaxes = New System.Windows.Forms.Button()
        Me.buttonServerHistory = New System.Windows.Forms.Button()
        Me.buttonCommitTax = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.buttonClose = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStrip_MenuItem_Configuration = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_MenuItem_SetTaxCodes = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblSage50Company = New System.Windows.Forms.Label()
        Me.ButtonSelectJournalTransaction = New System.Windows.Forms.Button()
        Me.GroupBoxTransaction = New System.Windows.Forms.GroupBox()
        Me.lvTransactions = New System.Windows.Forms.ListView()
        Me.lvHdrType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvHdrDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvHdrReferenceNo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvHdrToFrom = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvHdrAmount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvHdrTax = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvHdrStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvHdrCustomerPO = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvCustomerIndex = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LabelStartup = New System.Windows.Forms.Label()
        Me.lblDoubleClick = New System.Windows.Forms.Label()
        Dim Label1 As System.Windows.Forms.Label
        Label1 = New System.Windows.Forms.Label()
        Me.groupBoxTaxServiceMethods.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBoxTransaction.SuspendLayout()
        Me.SuspendLayout()
        '
        'label1
        '
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(23, 46)
        Label1.Name = "label1"
        Label1.Size = New System.Drawing.Size(94, 13)
        Label1.TabIndex = 16
        Label1.Text = "Sage50 Company:"
        '
        'groupBoxTaxServiceMethods
        '
        Me.groupBoxTaxServiceMethods.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.groupBoxTaxServiceMethods.BackColor = System.Drawing.SystemColors.Control
        Me.groupBoxTaxServiceMethods.Controls.Add(Me.buttonComputeTaxes)
        Me.groupBoxTaxServiceMethods.Controls.Add(Me.buttonServerHistory)
        Me.groupBoxTaxServiceMethods.Controls.Add(Me.buttonCommitTax)
        Me.groupBoxTaxServiceMethods.Controls.Add(Me.lblStatus)
        Me.groupBoxTaxServiceMethods.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupBoxTaxServiceMethods.Location = New System.Drawing.Point(20, 415)
        Me.groupBoxTaxServiceMethods.Name = "groupBoxTaxServiceMethods"
        Me.groupBoxTaxServiceMethods.Size = New System.Drawing.Size(843, 109)
        Me.groupBoxTaxServiceMethods.TabIndex = 2
        Me.groupBoxTaxServiceMethods.TabStop = False
        Me.groupBoxTaxServiceMethods.Text = "Tax Service Methods:"
        Me.groupBoxTaxServiceMethods.Visible = False
        '
        'buttonComputeTaxes
        '
        Me.buttonComputeTaxes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttonComputeTaxes.Location = New System.Drawing.Point(37, 22)
        Me.buttonComputeTaxes.Name = "buttonComputeTaxes"
        Me.buttonComputeTaxes.Size = New System.Drawing.Size(202, 28)
        Me.buttonComputeTaxes.TabIndex = 12
        Me.buttonComputeTaxes.Text = "Compute Taxes"
        '
        'buttonServerHistory
        '
        Me.buttonServerHistory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonServerHistory.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttonServerHistory.Location = New System.Drawing.Point(620, 22)
        Me.buttonServerHistory.Name = "buttonServerHistory"
        Me.buttonServerHistory.Size = New System.Drawing.Size(202, 28)
        Me.buttonServerHistory.TabIndex = 11
        Me.buttonServerHistory.Text = "AvaTax Server History"
        '
        'buttonCommitTax
        '
        Me.buttonCommitTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttonCommitTax.Location = New System.Drawing.Point(321, 23)
        Me.buttonCommitTax.Name = "buttonCommitTax"
        Me.buttonCommitTax.Size = New System.Drawing.Size(202, 27)
        Me.buttonCommitTax.TabIndex = 7
        Me.buttonCommitTax.Text = "Commit"
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Green
        Me.lblStatus.Location = New System.Drawing.Point(13, 74)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(820, 22)
        Me.lblStatus.TabIndex = 4
        Me.lblStatus.Text = "Status information goes here"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'buttonClose
        '
        Me.buttonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonClose.BackColor = System.Drawing.SystemColors.ControlLight
        Me.buttonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buttonClose.Location = New System.Drawing.Point(762, 538)
        Me.buttonClose.Name = "buttonClose"
        Me.buttonClose.Size = New System.Drawing.Size(101, 27)
        Me.buttonClose.TabIndex = 13
        Me.buttonClose.Text = "Close"
        Me.buttonClose.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStrip_MenuItem_Configuration, Me.ToolStrip_MenuItem_SetTaxCodes})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(900, 33)
        Me.MenuStrip1.TabIndex = 15
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStrip_MenuItem_Configuration
        '
        Me.ToolStrip_MenuItem_Configuration.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStrip_MenuItem_Configuration.Margin = New System.Windows.Forms.Padding(5)
        Me.ToolStrip_MenuItem_Configuration.Name = "ToolStrip_MenuItem_Configuration"
        Me.ToolStrip_MenuItem_Configuration.Size = New System.Drawing.Size(93, 19)
        Me.ToolStrip_MenuItem_Configuration.Tag = ""
        Me.ToolStrip_MenuItem_Configuration.Text = "Configuration"
        Me.ToolStrip_MenuItem_Configuration.ToolTipText = "Click to configure application"
        '
        'ToolStrip_MenuItem_SetTaxCodes
        '
        Me.ToolStrip_MenuItem_SetTaxCodes.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStrip_MenuItem_SetTaxCodes.Margin = New System.Windows.Forms.Padding(5)
        Me.ToolStrip_MenuItem_SetTaxCodes.Name = "ToolStrip_MenuItem_SetTaxCodes"
        Me.ToolStrip_MenuItem_SetTaxCodes.Size = New System.Drawing.Size(147, 19)
        Me.ToolStrip_MenuItem_SetTaxCodes.Text = "Set Customer Tax Codes"
        Me.ToolStrip_MenuItem_SetTaxCodes.ToolTipText = "Click to set Customer tax codes"
        Me.ToolStrip_MenuItem_SetTaxCodes.Visible = False
        '
        'lblSage50Company
        '
        Me.lblSage50Company.AutoSize = True
        Me.lblSage50Company.Location = New System.Drawing.Point(123, 46)
        Me.lblSage50Company.Name = "lblSage50Company"
        Me.lblSage50Company.Size = New System.Drawing.Size(174, 13)
        Me.lblSage50Company.TabIndex = 17
        Me.lblSage50Company.Text = "Sage50 company name is put here."
        '
        'ButtonSelectJournalTransaction
        '
        Me.ButtonSelectJournalTransaction.Location = New System.Drawing.Point(26, 75)
        Me.ButtonSelectJournalTransaction.Name = "ButtonSelectJournalTransaction"
        Me.ButtonSelectJournalTransaction.Size = New System.Drawing.Size(202, 28)
        Me.ButtonSelectJournalTransaction.TabIndex = 18
        Me.ButtonSelectJournalTransaction.Tag = ""
        Me.ButtonSelectJournalTransaction.Text = "Select Sage50 Transactions"
        Me.ButtonSelectJournalTransaction.UseVisualStyleBackColor = True
        Me.ButtonSelectJournalTransaction.Visible = False
        '
        'GroupBoxTransaction
        '
        Me.GroupBoxTransaction.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxTransaction.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBoxTransaction.Controls.Add(Me.lvTransactions)
        Me.GroupBoxTransaction.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxTransaction.Location = New System.Drawing.Point(18, 118)
        Me.GroupBoxTransaction.Name = "GroupBoxTransaction"
        Me.GroupBoxTransaction.Size = New System.Drawing.Size(845, 290)
        Me.GroupBoxTransaction.TabIndex = 19
        Me.GroupBoxTransaction.TabStop = False
        Me.GroupBoxTransaction.Text = "Transactions to Process"
        '
        'lvTransactions
        '
        Me.lvTransactions.AllowColumnReorder = True
        Me.lvTransactions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvTransactions.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvHdrType, Me.lvHdrDate, Me.lvHdrReferenceNo, Me.lvHdrToFrom, Me.lvHdrAmount, Me.lvHdrTax, Me.lvHdrStatus, Me.lvHdrCustomerPO, Me.lvCustomerIndex})
        Me.lvTransactions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvTransactions.FullRowSelect = True
        Me.lvTransactions.Location = New System.Drawing.Point(8, 22)
        Me.lvTransactions.MultiSelect = False
        Me.lvTransactions.Name = "lvTransactions"
        Me.lvTransactions.Size = New System.Drawing.Size(827, 262)
        Me.lvTransactions.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvTransactions.TabIndex = 3
        Me.lvTransactions.UseCompatibleStateImageBehavior = False
        Me.lvTransactions.View = System.Windows.Forms.View.Details
        '
        'lvHdrType
        '
        Me.lvHdrType.Text = "Type"
        Me.lvHdrType.Width = 110
        '
        'lvHdrDate
        '
        Me.lvHdrDate.Text = "Date"
        Me.lvHdrDate.Width = 70
        '
        'lvHdrReferenceNo
        '
        Me.lvHdrReferenceNo.Text = "Reference No."
        Me.lvHdrReferenceNo.Width = 130
        '
        'lvHdrToFrom
        '
        Me.lvHdrToFrom.Text = "Customer"
        Me.lvHdrToFrom.Width = 150
        '
        'lvHdrAmount
        '
        Me.lvHdrAmount.Text = "Total Amount"
        Me.lvHdrAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lvHdrAmount.Width = 80
        '
        'lvHdrTax
        '
        Me.lvHdrTax.Text = "Tax"
        Me.lvHdrTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lvHdrStatus
        '
        Me.lvHdrStatus.DisplayIndex = 7
        Me.lvHdrStatus.Text = "Status"
        Me.lvHdrStatus.Width = 105
        '
        'lvHdrCustomerPO
        '
        Me.lvHdrCustomerPO.DisplayIndex = 8
        Me.lvHdrCustomerPO.Text = "Customer PO"
        Me.lvHdrCustomerPO.Width = 115
        '
        'lvCustomerIndex
        '
        Me.lvCustomerIndex.DisplayIndex = 6
        Me.lvCustomerIndex.Text = "CustomerIndex"
        Me.lvCustomerIndex.Width = 0
        '
        'LabelStartup
        '
        Me.LabelStartup.AutoSize = True
        Me.LabelStartup.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStartup.ForeColor = System.Drawing.Color.Red
        Me.LabelStartup.Location = New System.Drawing.Point(291, 83)
        Me.LabelStartup.Name = "LabelStartup"
        Me.LabelStartup.Size = New System.Drawing.Size(271, 20)
        Me.LabelStartup.TabIndex = 4
        Me.LabelStartup.Text = "Connecting to AvaTax Server . . ."
        '
        'lblDoubleClick
        '
        Me.lblDoubleClick.AutoSize = True
        Me.lblDoubleClick.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDoubleClick.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblDoubleClick.Location = New System.Drawing.Point(33, 549)
        Me.lblDoubleClick.Name = "lblDoubleClick"
        Me.lblDoubleClick.Size = New System.Drawing.Size(278, 16)
        Me.lblDoubleClick.TabIndex = 28
        Me.lblDoubleClick.Text = "Double-click transaction to view details"
        '
        'formMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CancelButton = Me.buttonClose
        Me.ClientSize = New System.Drawing.Size(900, 577)
        Me.Controls.Add(Me.lblDoubleClick)
        Me.Controls.Add(Me.LabelStartup)
        Me.Controls.Add(Me.GroupBoxTransaction)
        Me.Controls.Add(Me.ButtonSelectJournalTransaction)
        Me.Controls.Add(Me.lblSage50Company)
        Me.Controls.Add(Label1)
        Me.Controls.Add(Me.buttonClose)
        Me.Controls.Add(Me.groupBoxTaxServiceMethods)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "formMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AvaTax for Sage50"
        Me.groupBoxTaxServiceMethods.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBoxTransaction.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents buttonClose As System.Windows.Forms.Button
    Private lblStatus As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStrip_MenuItem_Configuration As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblSage50Company As System.Windows.Forms.Label
    Friend WithEvents ButtonSelectJournalTransaction As System.Windows.Forms.Button
    Friend WithEvents buttonCommitTax As System.Windows.Forms.Button
    Friend WithEvents buttonServerHistory As System.Windows.Forms.Button
    Friend WithEvents GroupBoxTransaction As System.Windows.Forms.GroupBox
    Friend WithEvents lvTransactions As System.Windows.Forms.ListView
    Friend WithEvents lvHdrType As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvHdrDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvHdrReferenceNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvHdrToFrom As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvHdrAmount As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvHdrStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvCustomerIndex As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvHdrTax As System.Windows.Forms.ColumnHeader
    Friend WithEvents buttonComputeTaxes As System.Windows.Forms.Button
    Friend WithEvents ToolStrip_MenuItem_SetTaxCodes As System.Windows.Forms.ToolStripMenuItem
    Friend groupBoxTaxServiceMethods As GroupBox
    Friend WithEvents lvHdrCustomerPO As ColumnHeader
    Friend WithEvents LabelStartup As Label
    Friend WithEvents lblDoubleClick As Label
End Class
