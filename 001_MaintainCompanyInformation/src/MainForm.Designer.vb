<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonCancel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonOK = New System.Windows.Forms.ToolStripButton()
        Me.tbCompanyName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbAddress1 = New System.Windows.Forms.TextBox()
        Me.tbAddress2 = New System.Windows.Forms.TextBox()
        Me.tbCity = New System.Windows.Forms.TextBox()
        Me.tbState = New System.Windows.Forms.TextBox()
        Me.tbZipcode = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbCountry = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbTelephone = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tbFax = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tbStateEmployerID = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tbStateUnemploymentID = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tbWebSite = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.tbEmail = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tbFedEmployerID = New System.Windows.Forms.TextBox()
        Me.cboBusinessTypeCode = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.cboState = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblServer = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lblLastArchiveDate = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lblDirectDepositActive = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.lblUsesAuditTrail = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.lblAccountingMethod = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.lblPostingMethod = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.lblDirectory = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonCancel, Me.ToolStripButtonOK})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(626, 41)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButtonCancel
        '
        Me.ToolStripButtonCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonCancel.Image = CType(resources.GetObject("ToolStripButtonCancel.Image"), System.Drawing.Image)
        Me.ToolStripButtonCancel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButtonCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonCancel.Name = "ToolStripButtonCancel"
        Me.ToolStripButtonCancel.Size = New System.Drawing.Size(49, 38)
        Me.ToolStripButtonCancel.Text = "ToolStripButtonCancel"
        '
        'ToolStripButtonOK
        '
        Me.ToolStripButtonOK.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonOK.Image = CType(resources.GetObject("ToolStripButtonOK.Image"), System.Drawing.Image)
        Me.ToolStripButtonOK.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButtonOK.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonOK.Name = "ToolStripButtonOK"
        Me.ToolStripButtonOK.Size = New System.Drawing.Size(49, 38)
        Me.ToolStripButtonOK.Text = "ToolStripButton1"
        '
        'tbCompanyName
        '
        Me.tbCompanyName.Location = New System.Drawing.Point(129, 44)
        Me.tbCompanyName.Name = "tbCompanyName"
        Me.tbCompanyName.Size = New System.Drawing.Size(290, 20)
        Me.tbCompanyName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(0, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(123, 19)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Company Name:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(0, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(123, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Address:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbAddress1
        '
        Me.tbAddress1.Location = New System.Drawing.Point(129, 70)
        Me.tbAddress1.Name = "tbAddress1"
        Me.tbAddress1.Size = New System.Drawing.Size(290, 20)
        Me.tbAddress1.TabIndex = 3
        '
        'tbAddress2
        '
        Me.tbAddress2.Location = New System.Drawing.Point(129, 90)
        Me.tbAddress2.Name = "tbAddress2"
        Me.tbAddress2.Size = New System.Drawing.Size(290, 20)
        Me.tbAddress2.TabIndex = 5
        '
        'tbCity
        '
        Me.tbCity.Location = New System.Drawing.Point(129, 116)
        Me.tbCity.Name = "tbCity"
        Me.tbCity.Size = New System.Drawing.Size(144, 20)
        Me.tbCity.TabIndex = 6
        '
        'tbState
        '
        Me.tbState.Location = New System.Drawing.Point(279, 116)
        Me.tbState.Name = "tbState"
        Me.tbState.Size = New System.Drawing.Size(28, 20)
        Me.tbState.TabIndex = 7
        '
        'tbZipcode
        '
        Me.tbZipcode.Location = New System.Drawing.Point(313, 116)
        Me.tbZipcode.Name = "tbZipcode"
        Me.tbZipcode.Size = New System.Drawing.Size(91, 20)
        Me.tbZipcode.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(0, 119)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(123, 17)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "City, ST Zip:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbCountry
        '
        Me.tbCountry.Location = New System.Drawing.Point(129, 142)
        Me.tbCountry.Name = "tbCountry"
        Me.tbCountry.Size = New System.Drawing.Size(104, 20)
        Me.tbCountry.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(0, 145)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(123, 17)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Country:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(0, 171)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(123, 17)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Telephone:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbTelephone
        '
        Me.tbTelephone.Location = New System.Drawing.Point(129, 168)
        Me.tbTelephone.Name = "tbTelephone"
        Me.tbTelephone.Size = New System.Drawing.Size(104, 20)
        Me.tbTelephone.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(0, 197)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(123, 17)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Fax:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbFax
        '
        Me.tbFax.Location = New System.Drawing.Point(129, 194)
        Me.tbFax.Name = "tbFax"
        Me.tbFax.Size = New System.Drawing.Size(104, 20)
        Me.tbFax.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(0, 223)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(123, 17)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "State Employer ID:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbStateEmployerID
        '
        Me.tbStateEmployerID.Location = New System.Drawing.Point(129, 220)
        Me.tbStateEmployerID.Name = "tbStateEmployerID"
        Me.tbStateEmployerID.Size = New System.Drawing.Size(72, 20)
        Me.tbStateEmployerID.TabIndex = 16
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(0, 249)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(123, 17)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "State Unemployment ID:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbStateUnemploymentID
        '
        Me.tbStateUnemploymentID.Location = New System.Drawing.Point(129, 246)
        Me.tbStateUnemploymentID.Name = "tbStateUnemploymentID"
        Me.tbStateUnemploymentID.Size = New System.Drawing.Size(72, 20)
        Me.tbStateUnemploymentID.TabIndex = 18
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(239, 171)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(123, 17)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "Web Site:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbWebSite
        '
        Me.tbWebSite.Location = New System.Drawing.Point(368, 168)
        Me.tbWebSite.Name = "tbWebSite"
        Me.tbWebSite.Size = New System.Drawing.Size(246, 20)
        Me.tbWebSite.TabIndex = 20
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(239, 197)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(123, 17)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "E-mail:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbEmail
        '
        Me.tbEmail.Location = New System.Drawing.Point(368, 194)
        Me.tbEmail.Name = "tbEmail"
        Me.tbEmail.Size = New System.Drawing.Size(246, 20)
        Me.tbEmail.TabIndex = 22
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(239, 223)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(123, 17)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "Fed Employer ID:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbFedEmployerID
        '
        Me.tbFedEmployerID.Location = New System.Drawing.Point(368, 220)
        Me.tbFedEmployerID.Name = "tbFedEmployerID"
        Me.tbFedEmployerID.Size = New System.Drawing.Size(82, 20)
        Me.tbFedEmployerID.TabIndex = 24
        '
        'cboBusinessTypeCode
        '
        Me.cboBusinessTypeCode.FormattingEnabled = True
        Me.cboBusinessTypeCode.Location = New System.Drawing.Point(370, 248)
        Me.cboBusinessTypeCode.Name = "cboBusinessTypeCode"
        Me.cboBusinessTypeCode.Size = New System.Drawing.Size(243, 21)
        Me.cboBusinessTypeCode.TabIndex = 30
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(241, 251)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(123, 17)
        Me.Label13.TabIndex = 31
        Me.Label13.Text = "Form of Business:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(491, 47)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(123, 19)
        Me.lblVersion.TabIndex = 32
        Me.lblVersion.Text = "Version:"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboState
        '
        Me.cboState.FormattingEnabled = True
        Me.cboState.Location = New System.Drawing.Point(279, 141)
        Me.cboState.MaxDropDownItems = 10
        Me.cboState.Name = "cboState"
        Me.cboState.Size = New System.Drawing.Size(43, 21)
        Me.cboState.TabIndex = 45
        Me.cboState.TabStop = False
        Me.cboState.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblServer)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.lblLastArchiveDate)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.lblDirectDepositActive)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.lblUsesAuditTrail)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.lblAccountingMethod)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.lblPostingMethod)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.lblDirectory)
        Me.GroupBox1.Controls.Add(Me.Label33)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 275)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(602, 115)
        Me.GroupBox1.TabIndex = 46
        Me.GroupBox1.TabStop = False
        '
        'lblServer
        '
        Me.lblServer.Location = New System.Drawing.Point(114, 95)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(104, 17)
        Me.lblServer.TabIndex = 58
        Me.lblServer.Text = "Server name"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(8, 95)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(103, 17)
        Me.Label21.TabIndex = 57
        Me.Label21.Text = "Server:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblLastArchiveDate
        '
        Me.lblLastArchiveDate.Location = New System.Drawing.Point(114, 78)
        Me.lblLastArchiveDate.Name = "lblLastArchiveDate"
        Me.lblLastArchiveDate.Size = New System.Drawing.Size(104, 17)
        Me.lblLastArchiveDate.TabIndex = 56
        Me.lblLastArchiveDate.Text = "Date goes here"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(8, 78)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(103, 17)
        Me.Label23.TabIndex = 55
        Me.Label23.Text = "Last Archive Date:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDirectDepositActive
        '
        Me.lblDirectDepositActive.Location = New System.Drawing.Point(358, 61)
        Me.lblDirectDepositActive.Name = "lblDirectDepositActive"
        Me.lblDirectDepositActive.Size = New System.Drawing.Size(104, 17)
        Me.lblDirectDepositActive.TabIndex = 54
        Me.lblDirectDepositActive.Text = "Yes or No"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(232, 61)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(123, 17)
        Me.Label25.TabIndex = 53
        Me.Label25.Text = "Direct Deposit Active?"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblUsesAuditTrail
        '
        Me.lblUsesAuditTrail.Location = New System.Drawing.Point(358, 44)
        Me.lblUsesAuditTrail.Name = "lblUsesAuditTrail"
        Me.lblUsesAuditTrail.Size = New System.Drawing.Size(104, 17)
        Me.lblUsesAuditTrail.TabIndex = 52
        Me.lblUsesAuditTrail.Text = "Yes or No"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(229, 44)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(123, 17)
        Me.Label27.TabIndex = 51
        Me.Label27.Text = "Uses Audit Trail?"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAccountingMethod
        '
        Me.lblAccountingMethod.Location = New System.Drawing.Point(114, 61)
        Me.lblAccountingMethod.Name = "lblAccountingMethod"
        Me.lblAccountingMethod.Size = New System.Drawing.Size(104, 17)
        Me.lblAccountingMethod.TabIndex = 50
        Me.lblAccountingMethod.Text = "Method goes here"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(8, 61)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(103, 17)
        Me.Label29.TabIndex = 49
        Me.Label29.Text = "Accounting Method:"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPostingMethod
        '
        Me.lblPostingMethod.Location = New System.Drawing.Point(114, 44)
        Me.lblPostingMethod.Name = "lblPostingMethod"
        Me.lblPostingMethod.Size = New System.Drawing.Size(104, 17)
        Me.lblPostingMethod.TabIndex = 48
        Me.lblPostingMethod.Text = "Method goes here"
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(5, 44)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(103, 17)
        Me.Label31.TabIndex = 47
        Me.Label31.Text = "Posting Method:"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDirectory
        '
        Me.lblDirectory.Location = New System.Drawing.Point(114, 16)
        Me.lblDirectory.Name = "lblDirectory"
        Me.lblDirectory.Size = New System.Drawing.Size(485, 17)
        Me.lblDirectory.TabIndex = 46
        Me.lblDirectory.Text = "Directory goes here"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(5, 16)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(106, 17)
        Me.Label33.TabIndex = 45
        Me.Label33.Text = "Directory:"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ClientSize = New System.Drawing.Size(626, 399)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cboState)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.cboBusinessTypeCode)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.tbFedEmployerID)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.tbEmail)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.tbWebSite)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.tbStateUnemploymentID)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.tbStateEmployerID)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.tbFax)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.tbTelephone)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.tbCountry)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.tbZipcode)
        Me.Controls.Add(Me.tbState)
        Me.Controls.Add(Me.tbCity)
        Me.Controls.Add(Me.tbAddress2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tbAddress1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbCompanyName)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MainForm"
        Me.Text = "Maintain Company Information"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonOK As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbCompanyName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents tbAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents tbCity As System.Windows.Forms.TextBox
    Friend WithEvents tbState As System.Windows.Forms.TextBox
    Friend WithEvents tbZipcode As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbCountry As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbTelephone As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbFax As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tbStateEmployerID As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tbStateUnemploymentID As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tbWebSite As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents tbEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents tbFedEmployerID As System.Windows.Forms.TextBox
    Friend WithEvents cboBusinessTypeCode As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents cboState As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lblLastArchiveDate As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lblDirectDepositActive As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents lblUsesAuditTrail As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents lblAccountingMethod As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents lblPostingMethod As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents lblDirectory As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label

End Class
