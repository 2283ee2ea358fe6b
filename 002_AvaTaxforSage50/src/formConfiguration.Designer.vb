Partial Class formConfiguration
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Sage_TabPage = New System.Windows.Forms.TabPage()
        Me.btnShowEventLog = New System.Windows.Forms.Button()
        Me.Sage_Button_ShowCompanies = New System.Windows.Forms.Button()
        Me.Sage_Button_QueryAccounts = New System.Windows.Forms.Button()
        Me.Sage_TextBox_CompanyCode = New System.Windows.Forms.TextBox()
        Me.Sage_Label_4 = New System.Windows.Forms.Label()
        Me.Sage_Label_Version = New System.Windows.Forms.Label()
        Me.Sage_Label_3 = New System.Windows.Forms.Label()
        Me.Sage_Label_CompanyPath = New System.Windows.Forms.Label()
        Me.Sage_Label_CompanyName = New System.Windows.Forms.Label()
        Me.Sage_Label_2 = New System.Windows.Forms.Label()
        Me.Sage_Label_1 = New System.Windows.Forms.Label()
        Me.Sage_Button_SelectCompany = New System.Windows.Forms.Button()
        Me.Conn_TabPage = New System.Windows.Forms.TabPage()
        Me.Conn_GroupBox_Environment = New System.Windows.Forms.GroupBox()
        Me.Conn_Environment_Textbox_URL = New System.Windows.Forms.TextBox()
        Me.Conn_Environment_Label_URL = New System.Windows.Forms.Label()
        Me.Conn_Environment_RadioButton_Production = New System.Windows.Forms.RadioButton()
        Me.Conn_Environment_RadioButton_Sandbox = New System.Windows.Forms.RadioButton()
        Me.Conn_GroupBox_Other = New System.Windows.Forms.GroupBox()
        Me.Conn_Other_Label_Connector = New System.Windows.Forms.Label()
        Me.Conn_Other_Label_3 = New System.Windows.Forms.Label()
        Me.Conn_Other_Label_1 = New System.Windows.Forms.Label()
        Me.Conn_Other_Label_AvaTaxClient = New System.Windows.Forms.Label()
        Me.Conn_Other_Label_AvaTaxApiServerVersion = New System.Windows.Forms.Label()
        Me.Conn_Other_Label_2 = New System.Windows.Forms.Label()
        Me.Conn_Other_Label_4 = New System.Windows.Forms.Label()
        Me.Conn_Other_Label_MachineName = New System.Windows.Forms.Label()
        Me.Conn_GroupBox_Authentication = New System.Windows.Forms.GroupBox()
        Me.Conn_Authentication_Label_AuthenticationAccountId = New System.Windows.Forms.Label()
        Me.Conn_Authentication_Label_AuthenticationName = New System.Windows.Forms.Label()
        Me.Conn_Authentication_Label_AuthenticationType = New System.Windows.Forms.Label()
        Me.Conn_Authentication_Label_Authenticated = New System.Windows.Forms.Label()
        Me.Conn_Authentication_Label_4 = New System.Windows.Forms.Label()
        Me.Conn_Authentication_Label_3 = New System.Windows.Forms.Label()
        Me.Conn_Authentication_Label_2 = New System.Windows.Forms.Label()
        Me.Conn_Authentication_Label_1 = New System.Windows.Forms.Label()
        Me.Conn_GroupBox_Account = New System.Windows.Forms.GroupBox()
        Me.Conn_Account_Label_6 = New System.Windows.Forms.Label()
        Me.Conn_Account_Label_LastModified = New System.Windows.Forms.Label()
        Me.Conn_Account_Label_1 = New System.Windows.Forms.Label()
        Me.Conn_Account_Label_Starts = New System.Windows.Forms.Label()
        Me.Conn_Account_Label_2 = New System.Windows.Forms.Label()
        Me.Conn_Account_Label_4 = New System.Windows.Forms.Label()
        Me.Conn_Account_Label_5 = New System.Windows.Forms.Label()
        Me.Conn_Account_Label_Status = New System.Windows.Forms.Label()
        Me.Conn_Account_Label_Expires = New System.Windows.Forms.Label()
        Me.Conn_Account_Label_3 = New System.Windows.Forms.Label()
        Me.Conn_Account_Label_ID = New System.Windows.Forms.Label()
        Me.Conn_Account_Label_AccountName = New System.Windows.Forms.Label()
        Me.Conn_GroupBox_Security = New System.Windows.Forms.GroupBox()
        Me.Conn_Security_RadioButton_ByUsernamePassword = New System.Windows.Forms.RadioButton()
        Me.Conn_Security_RadioButton_ByAccountAndKey = New System.Windows.Forms.RadioButton()
        Me.Conn_Security_Label_Title = New System.Windows.Forms.Label()
        Me.Conn_Security_TextBox_LicenseKey = New System.Windows.Forms.TextBox()
        Me.Conn_Security_Label_LicenseKey = New System.Windows.Forms.Label()
        Me.Conn_Security_TextBox_AccountID = New System.Windows.Forms.TextBox()
        Me.Conn_Security_Label_AccountID = New System.Windows.Forms.Label()
        Me.Conn_Security_Textbox_Password = New System.Windows.Forms.TextBox()
        Me.Conn_Security_Textbox_Username = New System.Windows.Forms.TextBox()
        Me.Conn_Security_Label_Password = New System.Windows.Forms.Label()
        Me.Conn_Security_Label_Username = New System.Windows.Forms.Label()
        Me.Conn_Security_Button_Edit = New System.Windows.Forms.Button()
        Me.Conn_Button_TestConnection = New System.Windows.Forms.Button()
        Me.TaxCodes_TabPage = New System.Windows.Forms.TabPage()
        Me.TaxCodes_Button_Synchronize = New System.Windows.Forms.Button()
        Me.TaxCodes_Label_2 = New System.Windows.Forms.Label()
        Me.TaxCodes_ListView_ItemCodes = New System.Windows.Forms.ListView()
        Me.lvItemCodesItemID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvItemCodesTaxCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TaxCodes_Label_1 = New System.Windows.Forms.Label()
        Me.TaxCodes_ListView_ShipOptions = New System.Windows.Forms.ListView()
        Me.lvShipOptionsShipMethod = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvShipOptionsFreightTaxCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.EntityUseCodes_TabPage = New System.Windows.Forms.TabPage()
        Me.EntityUseCodes_Button_CustomerSynchronize = New System.Windows.Forms.Button()
        Me.EntityUseCodes_Label_1 = New System.Windows.Forms.Label()
        Me.EntityUseCodes_ListView_Customers = New System.Windows.Forms.ListView()
        Me.lvCustomersCustomerID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvCustomersEntityUseCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvCustomersDescription = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Address_TabPage = New System.Windows.Forms.TabPage()
        Me.Address_Button_Vendor = New System.Windows.Forms.Button()
        Me.Address_Button_Customer = New System.Windows.Forms.Button()
        Me.Address_Button_Company = New System.Windows.Forms.Button()
        Me.Address_CheckBox_ReturnAddressInUppercase = New System.Windows.Forms.CheckBox()
        Me.Options_TabPage = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Options_Button_ShowEventLog = New System.Windows.Forms.Button()
        Me.Options_CheckBox_EnableLogging = New System.Windows.Forms.CheckBox()
        Me.Options_ComboBox_DefaultTransactionDateRange = New System.Windows.Forms.ComboBox()
        Me.Options_Label_2 = New System.Windows.Forms.Label()
        Me.Options_CheckBox_DisableWarningMessages = New System.Windows.Forms.CheckBox()
        Me.About_TabPage = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.About_LinkLabel_HelpCenter = New System.Windows.Forms.LinkLabel()
        Me.About_Label_5 = New System.Windows.Forms.Label()
        Me.About_LinkLabel_Updates = New System.Windows.Forms.LinkLabel()
        Me.About_Label_Comment = New System.Windows.Forms.Label()
        Me.About_Label_SupportTelephone = New System.Windows.Forms.Label()
        Me.About_LinkLabel_SupportInfo = New System.Windows.Forms.LinkLabel()
        Me.About_LinkLabel_TechSupport = New System.Windows.Forms.LinkLabel()
        Me.About_LinkLabel_Publisher = New System.Windows.Forms.LinkLabel()
        Me.About_Label_7 = New System.Windows.Forms.Label()
        Me.About_Label_6 = New System.Windows.Forms.Label()
        Me.About_Label_4 = New System.Windows.Forms.Label()
        Me.About_Label_3 = New System.Windows.Forms.Label()
        Me.About_Label_2 = New System.Windows.Forms.Label()
        Me.About_Label_1 = New System.Windows.Forms.Label()
        Me.About_Label_AppName = New System.Windows.Forms.Label()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.Label_Status_1 = New System.Windows.Forms.Label()
        Me.Label_Status_2 = New System.Windows.Forms.Label()
        Me.Label_Status_3 = New System.Windows.Forms.Label()
        Me.Options_CheckBox_AlwaysVerifyAddress = New System.Windows.Forms.CheckBox()
        Me.TabControl1.SuspendLayout()
        Me.Sage_TabPage.SuspendLayout()
        Me.Conn_TabPage.SuspendLayout()
        Me.Conn_GroupBox_Environment.SuspendLayout()
        Me.Conn_GroupBox_Other.SuspendLayout()
        Me.Conn_GroupBox_Authentication.SuspendLayout()
        Me.Conn_GroupBox_Account.SuspendLayout()
        Me.Conn_GroupBox_Security.SuspendLayout()
        Me.TaxCodes_TabPage.SuspendLayout()
        Me.EntityUseCodes_TabPage.SuspendLayout()
        Me.Address_TabPage.SuspendLayout()
        Me.Options_TabPage.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.About_TabPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Sage_TabPage)
        Me.TabControl1.Controls.Add(Me.Conn_TabPage)
        Me.TabControl1.Controls.Add(Me.TaxCodes_TabPage)
        Me.TabControl1.Controls.Add(Me.EntityUseCodes_TabPage)
        Me.TabControl1.Controls.Add(Me.Address_TabPage)
        Me.TabControl1.Controls.Add(Me.Options_TabPage)
        Me.TabControl1.Controls.Add(Me.About_TabPage)
        Me.TabControl1.Location = New System.Drawing.Point(16, 16)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(712, 388)
        Me.TabControl1.TabIndex = 0
        '
        'Sage_TabPage
        '
        Me.Sage_TabPage.BackColor = System.Drawing.Color.Transparent
        Me.Sage_TabPage.Controls.Add(Me.btnShowEventLog)
        Me.Sage_TabPage.Controls.Add(Me.Sage_Button_ShowCompanies)
        Me.Sage_TabPage.Controls.Add(Me.Sage_Button_QueryAccounts)
        Me.Sage_TabPage.Controls.Add(Me.Sage_TextBox_CompanyCode)
        Me.Sage_TabPage.Controls.Add(Me.Sage_Label_4)
        Me.Sage_TabPage.Controls.Add(Me.Sage_Label_Version)
        Me.Sage_TabPage.Controls.Add(Me.Sage_Label_3)
        Me.Sage_TabPage.Controls.Add(Me.Sage_Label_CompanyPath)
        Me.Sage_TabPage.Controls.Add(Me.Sage_Label_CompanyName)
        Me.Sage_TabPage.Controls.Add(Me.Sage_Label_2)
        Me.Sage_TabPage.Controls.Add(Me.Sage_Label_1)
        Me.Sage_TabPage.Controls.Add(Me.Sage_Button_SelectCompany)
        Me.Sage_TabPage.Location = New System.Drawing.Point(4, 22)
        Me.Sage_TabPage.Margin = New System.Windows.Forms.Padding(4)
        Me.Sage_TabPage.Name = "Sage_TabPage"
        Me.Sage_TabPage.Padding = New System.Windows.Forms.Padding(4)
        Me.Sage_TabPage.Size = New System.Drawing.Size(704, 362)
        Me.Sage_TabPage.TabIndex = 0
        Me.Sage_TabPage.Text = "Sage50"
        Me.Sage_TabPage.UseVisualStyleBackColor = True
        '
        'btnShowEventLog
        '
        Me.btnShowEventLog.Location = New System.Drawing.Point(203, 292)
        Me.btnShowEventLog.Margin = New System.Windows.Forms.Padding(4)
        Me.btnShowEventLog.Name = "btnShowEventLog"
        Me.btnShowEventLog.Size = New System.Drawing.Size(161, 31)
        Me.btnShowEventLog.TabIndex = 11
        Me.btnShowEventLog.Text = "Show Server Event Log"
        Me.btnShowEventLog.UseVisualStyleBackColor = True
        Me.btnShowEventLog.Visible = False
        '
        'Sage_Button_ShowCompanies
        '
        Me.Sage_Button_ShowCompanies.Location = New System.Drawing.Point(311, 168)
        Me.Sage_Button_ShowCompanies.Margin = New System.Windows.Forms.Padding(4)
        Me.Sage_Button_ShowCompanies.Name = "Sage_Button_ShowCompanies"
        Me.Sage_Button_ShowCompanies.Size = New System.Drawing.Size(210, 24)
        Me.Sage_Button_ShowCompanies.TabIndex = 10
        Me.Sage_Button_ShowCompanies.Text = "Select Available AvaTax Company Code"
        Me.Sage_Button_ShowCompanies.UseVisualStyleBackColor = True
        '
        'Sage_Button_QueryAccounts
        '
        Me.Sage_Button_QueryAccounts.Location = New System.Drawing.Point(34, 292)
        Me.Sage_Button_QueryAccounts.Margin = New System.Windows.Forms.Padding(4)
        Me.Sage_Button_QueryAccounts.Name = "Sage_Button_QueryAccounts"
        Me.Sage_Button_QueryAccounts.Size = New System.Drawing.Size(161, 31)
        Me.Sage_Button_QueryAccounts.TabIndex = 9
        Me.Sage_Button_QueryAccounts.Text = "Show Account Data"
        Me.Sage_Button_QueryAccounts.UseVisualStyleBackColor = True
        Me.Sage_Button_QueryAccounts.Visible = False
        '
        'Sage_TextBox_CompanyCode
        '
        Me.Sage_TextBox_CompanyCode.Location = New System.Drawing.Point(152, 170)
        Me.Sage_TextBox_CompanyCode.Margin = New System.Windows.Forms.Padding(4)
        Me.Sage_TextBox_CompanyCode.Name = "Sage_TextBox_CompanyCode"
        Me.Sage_TextBox_CompanyCode.Size = New System.Drawing.Size(131, 20)
        Me.Sage_TextBox_CompanyCode.TabIndex = 8
        '
        'Sage_Label_4
        '
        Me.Sage_Label_4.AutoSize = True
        Me.Sage_Label_4.Location = New System.Drawing.Point(31, 172)
        Me.Sage_Label_4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Sage_Label_4.Name = "Sage_Label_4"
        Me.Sage_Label_4.Size = New System.Drawing.Size(122, 13)
        Me.Sage_Label_4.TabIndex = 4
        Me.Sage_Label_4.Text = "AvaTax Company Code:"
        '
        'Sage_Label_Version
        '
        Me.Sage_Label_Version.AutoSize = True
        Me.Sage_Label_Version.Location = New System.Drawing.Point(152, 140)
        Me.Sage_Label_Version.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Sage_Label_Version.Name = "Sage_Label_Version"
        Me.Sage_Label_Version.Size = New System.Drawing.Size(42, 13)
        Me.Sage_Label_Version.TabIndex = 7
        Me.Sage_Label_Version.Text = "Version"
        '
        'Sage_Label_3
        '
        Me.Sage_Label_3.AutoSize = True
        Me.Sage_Label_3.Location = New System.Drawing.Point(31, 140)
        Me.Sage_Label_3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Sage_Label_3.Name = "Sage_Label_3"
        Me.Sage_Label_3.Size = New System.Drawing.Size(45, 13)
        Me.Sage_Label_3.TabIndex = 3
        Me.Sage_Label_3.Text = "Version:"
        '
        'Sage_Label_CompanyPath
        '
        Me.Sage_Label_CompanyPath.AutoSize = True
        Me.Sage_Label_CompanyPath.Location = New System.Drawing.Point(152, 108)
        Me.Sage_Label_CompanyPath.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Sage_Label_CompanyPath.Name = "Sage_Label_CompanyPath"
        Me.Sage_Label_CompanyPath.Size = New System.Drawing.Size(76, 13)
        Me.Sage_Label_CompanyPath.TabIndex = 6
        Me.Sage_Label_CompanyPath.Text = "Company Path"
        '
        'Sage_Label_CompanyName
        '
        Me.Sage_Label_CompanyName.AutoSize = True
        Me.Sage_Label_CompanyName.Location = New System.Drawing.Point(152, 76)
        Me.Sage_Label_CompanyName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Sage_Label_CompanyName.Name = "Sage_Label_CompanyName"
        Me.Sage_Label_CompanyName.Size = New System.Drawing.Size(82, 13)
        Me.Sage_Label_CompanyName.TabIndex = 5
        Me.Sage_Label_CompanyName.Text = "Company Name"
        '
        'Sage_Label_2
        '
        Me.Sage_Label_2.AutoSize = True
        Me.Sage_Label_2.Location = New System.Drawing.Point(31, 108)
        Me.Sage_Label_2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Sage_Label_2.Name = "Sage_Label_2"
        Me.Sage_Label_2.Size = New System.Drawing.Size(79, 13)
        Me.Sage_Label_2.TabIndex = 2
        Me.Sage_Label_2.Text = "Company Path:"
        '
        'Sage_Label_1
        '
        Me.Sage_Label_1.AutoSize = True
        Me.Sage_Label_1.Location = New System.Drawing.Point(31, 76)
        Me.Sage_Label_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Sage_Label_1.Name = "Sage_Label_1"
        Me.Sage_Label_1.Size = New System.Drawing.Size(85, 13)
        Me.Sage_Label_1.TabIndex = 1
        Me.Sage_Label_1.Text = "Company Name:"
        '
        'Sage_Button_SelectCompany
        '
        Me.Sage_Button_SelectCompany.Location = New System.Drawing.Point(29, 28)
        Me.Sage_Button_SelectCompany.Margin = New System.Windows.Forms.Padding(4)
        Me.Sage_Button_SelectCompany.Name = "Sage_Button_SelectCompany"
        Me.Sage_Button_SelectCompany.Size = New System.Drawing.Size(161, 31)
        Me.Sage_Button_SelectCompany.TabIndex = 0
        Me.Sage_Button_SelectCompany.Text = "Select Sage50 Database"
        Me.Sage_Button_SelectCompany.UseVisualStyleBackColor = True
        '
        'Conn_TabPage
        '
        Me.Conn_TabPage.BackColor = System.Drawing.Color.Transparent
        Me.Conn_TabPage.Controls.Add(Me.Conn_GroupBox_Environment)
        Me.Conn_TabPage.Controls.Add(Me.Conn_GroupBox_Other)
        Me.Conn_TabPage.Controls.Add(Me.Conn_GroupBox_Authentication)
        Me.Conn_TabPage.Controls.Add(Me.Conn_GroupBox_Account)
        Me.Conn_TabPage.Controls.Add(Me.Conn_GroupBox_Security)
        Me.Conn_TabPage.Controls.Add(Me.Conn_Button_TestConnection)
        Me.Conn_TabPage.Location = New System.Drawing.Point(4, 22)
        Me.Conn_TabPage.Margin = New System.Windows.Forms.Padding(4)
        Me.Conn_TabPage.Name = "Conn_TabPage"
        Me.Conn_TabPage.Padding = New System.Windows.Forms.Padding(4)
        Me.Conn_TabPage.Size = New System.Drawing.Size(704, 362)
        Me.Conn_TabPage.TabIndex = 1
        Me.Conn_TabPage.Text = "Connection"
        Me.Conn_TabPage.UseVisualStyleBackColor = True
        '
        'Conn_GroupBox_Environment
        '
        Me.Conn_GroupBox_Environment.Controls.Add(Me.Conn_Environment_Textbox_URL)
        Me.Conn_GroupBox_Environment.Controls.Add(Me.Conn_Environment_Label_URL)
        Me.Conn_GroupBox_Environment.Controls.Add(Me.Conn_Environment_RadioButton_Production)
        Me.Conn_GroupBox_Environment.Controls.Add(Me.Conn_Environment_RadioButton_Sandbox)
        Me.Conn_GroupBox_Environment.Location = New System.Drawing.Point(18, 8)
        Me.Conn_GroupBox_Environment.Name = "Conn_GroupBox_Environment"
        Me.Conn_GroupBox_Environment.Size = New System.Drawing.Size(667, 51)
        Me.Conn_GroupBox_Environment.TabIndex = 31
        Me.Conn_GroupBox_Environment.TabStop = False
        Me.Conn_GroupBox_Environment.Text = "Environment"
        '
        'Conn_Environment_Textbox_URL
        '
        Me.Conn_Environment_Textbox_URL.Location = New System.Drawing.Point(251, 19)
        Me.Conn_Environment_Textbox_URL.Margin = New System.Windows.Forms.Padding(4)
        Me.Conn_Environment_Textbox_URL.Name = "Conn_Environment_Textbox_URL"
        Me.Conn_Environment_Textbox_URL.Size = New System.Drawing.Size(409, 20)
        Me.Conn_Environment_Textbox_URL.TabIndex = 3
        '
        'Conn_Environment_Label_URL
        '
        Me.Conn_Environment_Label_URL.AutoSize = True
        Me.Conn_Environment_Label_URL.Location = New System.Drawing.Point(211, 22)
        Me.Conn_Environment_Label_URL.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Environment_Label_URL.Name = "Conn_Environment_Label_URL"
        Me.Conn_Environment_Label_URL.Size = New System.Drawing.Size(32, 13)
        Me.Conn_Environment_Label_URL.TabIndex = 0
        Me.Conn_Environment_Label_URL.Text = "URL:"
        '
        'Conn_Environment_RadioButton_Production
        '
        Me.Conn_Environment_RadioButton_Production.AutoSize = True
        Me.Conn_Environment_RadioButton_Production.Location = New System.Drawing.Point(38, 20)
        Me.Conn_Environment_RadioButton_Production.Name = "Conn_Environment_RadioButton_Production"
        Me.Conn_Environment_RadioButton_Production.Size = New System.Drawing.Size(76, 17)
        Me.Conn_Environment_RadioButton_Production.TabIndex = 12
        Me.Conn_Environment_RadioButton_Production.TabStop = True
        Me.Conn_Environment_RadioButton_Production.Text = "Production"
        Me.Conn_Environment_RadioButton_Production.UseVisualStyleBackColor = True
        '
        'Conn_Environment_RadioButton_Sandbox
        '
        Me.Conn_Environment_RadioButton_Sandbox.AutoSize = True
        Me.Conn_Environment_RadioButton_Sandbox.Location = New System.Drawing.Point(118, 20)
        Me.Conn_Environment_RadioButton_Sandbox.Name = "Conn_Environment_RadioButton_Sandbox"
        Me.Conn_Environment_RadioButton_Sandbox.Size = New System.Drawing.Size(67, 17)
        Me.Conn_Environment_RadioButton_Sandbox.TabIndex = 13
        Me.Conn_Environment_RadioButton_Sandbox.TabStop = True
        Me.Conn_Environment_RadioButton_Sandbox.Text = "Sandbox"
        Me.Conn_Environment_RadioButton_Sandbox.UseVisualStyleBackColor = True
        '
        'Conn_GroupBox_Other
        '
        Me.Conn_GroupBox_Other.Controls.Add(Me.Conn_Other_Label_Connector)
        Me.Conn_GroupBox_Other.Controls.Add(Me.Conn_Other_Label_3)
        Me.Conn_GroupBox_Other.Controls.Add(Me.Conn_Other_Label_1)
        Me.Conn_GroupBox_Other.Controls.Add(Me.Conn_Other_Label_AvaTaxClient)
        Me.Conn_GroupBox_Other.Controls.Add(Me.Conn_Other_Label_AvaTaxApiServerVersion)
        Me.Conn_GroupBox_Other.Controls.Add(Me.Conn_Other_Label_2)
        Me.Conn_GroupBox_Other.Controls.Add(Me.Conn_Other_Label_4)
        Me.Conn_GroupBox_Other.Controls.Add(Me.Conn_Other_Label_MachineName)
        Me.Conn_GroupBox_Other.Location = New System.Drawing.Point(18, 305)
        Me.Conn_GroupBox_Other.Name = "Conn_GroupBox_Other"
        Me.Conn_GroupBox_Other.Size = New System.Drawing.Size(668, 49)
        Me.Conn_GroupBox_Other.TabIndex = 30
        Me.Conn_GroupBox_Other.TabStop = False
        '
        'Conn_Other_Label_Connector
        '
        Me.Conn_Other_Label_Connector.AutoSize = True
        Me.Conn_Other_Label_Connector.Location = New System.Drawing.Point(426, 12)
        Me.Conn_Other_Label_Connector.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Other_Label_Connector.Name = "Conn_Other_Label_Connector"
        Me.Conn_Other_Label_Connector.Size = New System.Drawing.Size(77, 13)
        Me.Conn_Other_Label_Connector.TabIndex = 30
        Me.Conn_Other_Label_Connector.Text = "Connector Info"
        '
        'Conn_Other_Label_3
        '
        Me.Conn_Other_Label_3.AutoSize = True
        Me.Conn_Other_Label_3.Location = New System.Drawing.Point(335, 12)
        Me.Conn_Other_Label_3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Other_Label_3.Name = "Conn_Other_Label_3"
        Me.Conn_Other_Label_3.Size = New System.Drawing.Size(56, 13)
        Me.Conn_Other_Label_3.TabIndex = 29
        Me.Conn_Other_Label_3.Text = "Connector"
        '
        'Conn_Other_Label_1
        '
        Me.Conn_Other_Label_1.AutoSize = True
        Me.Conn_Other_Label_1.Location = New System.Drawing.Point(15, 12)
        Me.Conn_Other_Label_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Other_Label_1.Name = "Conn_Other_Label_1"
        Me.Conn_Other_Label_1.Size = New System.Drawing.Size(114, 13)
        Me.Conn_Other_Label_1.TabIndex = 23
        Me.Conn_Other_Label_1.Text = "AvaTax Client Version:"
        '
        'Conn_Other_Label_AvaTaxClient
        '
        Me.Conn_Other_Label_AvaTaxClient.AutoSize = True
        Me.Conn_Other_Label_AvaTaxClient.Location = New System.Drawing.Point(145, 12)
        Me.Conn_Other_Label_AvaTaxClient.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Other_Label_AvaTaxClient.Name = "Conn_Other_Label_AvaTaxClient"
        Me.Conn_Other_Label_AvaTaxClient.Size = New System.Drawing.Size(110, 13)
        Me.Conn_Other_Label_AvaTaxClient.TabIndex = 25
        Me.Conn_Other_Label_AvaTaxClient.Text = "AvaTax Client version"
        '
        'Conn_Other_Label_AvaTaxApiServerVersion
        '
        Me.Conn_Other_Label_AvaTaxApiServerVersion.AutoSize = True
        Me.Conn_Other_Label_AvaTaxApiServerVersion.Location = New System.Drawing.Point(145, 27)
        Me.Conn_Other_Label_AvaTaxApiServerVersion.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Other_Label_AvaTaxApiServerVersion.Name = "Conn_Other_Label_AvaTaxApiServerVersion"
        Me.Conn_Other_Label_AvaTaxApiServerVersion.Size = New System.Drawing.Size(135, 13)
        Me.Conn_Other_Label_AvaTaxApiServerVersion.TabIndex = 28
        Me.Conn_Other_Label_AvaTaxApiServerVersion.Text = "AvaTax API Server version"
        '
        'Conn_Other_Label_2
        '
        Me.Conn_Other_Label_2.AutoSize = True
        Me.Conn_Other_Label_2.Location = New System.Drawing.Point(15, 27)
        Me.Conn_Other_Label_2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Other_Label_2.Name = "Conn_Other_Label_2"
        Me.Conn_Other_Label_2.Size = New System.Drawing.Size(119, 13)
        Me.Conn_Other_Label_2.TabIndex = 27
        Me.Conn_Other_Label_2.Text = "AvaTax Server Version:"
        '
        'Conn_Other_Label_4
        '
        Me.Conn_Other_Label_4.AutoSize = True
        Me.Conn_Other_Label_4.Location = New System.Drawing.Point(335, 27)
        Me.Conn_Other_Label_4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Other_Label_4.Name = "Conn_Other_Label_4"
        Me.Conn_Other_Label_4.Size = New System.Drawing.Size(74, 13)
        Me.Conn_Other_Label_4.TabIndex = 24
        Me.Conn_Other_Label_4.Text = "This Machine:"
        '
        'Conn_Other_Label_MachineName
        '
        Me.Conn_Other_Label_MachineName.AutoSize = True
        Me.Conn_Other_Label_MachineName.Location = New System.Drawing.Point(426, 27)
        Me.Conn_Other_Label_MachineName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Other_Label_MachineName.Name = "Conn_Other_Label_MachineName"
        Me.Conn_Other_Label_MachineName.Size = New System.Drawing.Size(105, 13)
        Me.Conn_Other_Label_MachineName.TabIndex = 26
        Me.Conn_Other_Label_MachineName.Text = "Local machine name"
        '
        'Conn_GroupBox_Authentication
        '
        Me.Conn_GroupBox_Authentication.Controls.Add(Me.Conn_Authentication_Label_AuthenticationAccountId)
        Me.Conn_GroupBox_Authentication.Controls.Add(Me.Conn_Authentication_Label_AuthenticationName)
        Me.Conn_GroupBox_Authentication.Controls.Add(Me.Conn_Authentication_Label_AuthenticationType)
        Me.Conn_GroupBox_Authentication.Controls.Add(Me.Conn_Authentication_Label_Authenticated)
        Me.Conn_GroupBox_Authentication.Controls.Add(Me.Conn_Authentication_Label_4)
        Me.Conn_GroupBox_Authentication.Controls.Add(Me.Conn_Authentication_Label_3)
        Me.Conn_GroupBox_Authentication.Controls.Add(Me.Conn_Authentication_Label_2)
        Me.Conn_GroupBox_Authentication.Controls.Add(Me.Conn_Authentication_Label_1)
        Me.Conn_GroupBox_Authentication.Location = New System.Drawing.Point(330, 192)
        Me.Conn_GroupBox_Authentication.Name = "Conn_GroupBox_Authentication"
        Me.Conn_GroupBox_Authentication.Size = New System.Drawing.Size(356, 112)
        Me.Conn_GroupBox_Authentication.TabIndex = 29
        Me.Conn_GroupBox_Authentication.TabStop = False
        Me.Conn_GroupBox_Authentication.Text = "Authentication"
        '
        'Conn_Authentication_Label_AuthenticationAccountId
        '
        Me.Conn_Authentication_Label_AuthenticationAccountId.AutoSize = True
        Me.Conn_Authentication_Label_AuthenticationAccountId.Location = New System.Drawing.Point(114, 65)
        Me.Conn_Authentication_Label_AuthenticationAccountId.Name = "Conn_Authentication_Label_AuthenticationAccountId"
        Me.Conn_Authentication_Label_AuthenticationAccountId.Size = New System.Drawing.Size(124, 13)
        Me.Conn_Authentication_Label_AuthenticationAccountId.TabIndex = 8
        Me.Conn_Authentication_Label_AuthenticationAccountId.Text = "AuthenticationAccountId"
        '
        'Conn_Authentication_Label_AuthenticationName
        '
        Me.Conn_Authentication_Label_AuthenticationName.AutoSize = True
        Me.Conn_Authentication_Label_AuthenticationName.Location = New System.Drawing.Point(114, 50)
        Me.Conn_Authentication_Label_AuthenticationName.Name = "Conn_Authentication_Label_AuthenticationName"
        Me.Conn_Authentication_Label_AuthenticationName.Size = New System.Drawing.Size(125, 13)
        Me.Conn_Authentication_Label_AuthenticationName.TabIndex = 7
        Me.Conn_Authentication_Label_AuthenticationName.Text = "AuthenticationUserName"
        '
        'Conn_Authentication_Label_AuthenticationType
        '
        Me.Conn_Authentication_Label_AuthenticationType.AutoSize = True
        Me.Conn_Authentication_Label_AuthenticationType.Location = New System.Drawing.Point(114, 35)
        Me.Conn_Authentication_Label_AuthenticationType.Name = "Conn_Authentication_Label_AuthenticationType"
        Me.Conn_Authentication_Label_AuthenticationType.Size = New System.Drawing.Size(99, 13)
        Me.Conn_Authentication_Label_AuthenticationType.TabIndex = 6
        Me.Conn_Authentication_Label_AuthenticationType.Text = "AuthenticationType"
        '
        'Conn_Authentication_Label_Authenticated
        '
        Me.Conn_Authentication_Label_Authenticated.AutoSize = True
        Me.Conn_Authentication_Label_Authenticated.Location = New System.Drawing.Point(114, 20)
        Me.Conn_Authentication_Label_Authenticated.Name = "Conn_Authentication_Label_Authenticated"
        Me.Conn_Authentication_Label_Authenticated.Size = New System.Drawing.Size(73, 13)
        Me.Conn_Authentication_Label_Authenticated.TabIndex = 5
        Me.Conn_Authentication_Label_Authenticated.Text = "Authenticated"
        '
        'Conn_Authentication_Label_4
        '
        Me.Conn_Authentication_Label_4.AutoSize = True
        Me.Conn_Authentication_Label_4.Location = New System.Drawing.Point(23, 65)
        Me.Conn_Authentication_Label_4.Name = "Conn_Authentication_Label_4"
        Me.Conn_Authentication_Label_4.Size = New System.Drawing.Size(62, 13)
        Me.Conn_Authentication_Label_4.TabIndex = 4
        Me.Conn_Authentication_Label_4.Text = "Account Id:"
        '
        'Conn_Authentication_Label_3
        '
        Me.Conn_Authentication_Label_3.AutoSize = True
        Me.Conn_Authentication_Label_3.Location = New System.Drawing.Point(23, 50)
        Me.Conn_Authentication_Label_3.Name = "Conn_Authentication_Label_3"
        Me.Conn_Authentication_Label_3.Size = New System.Drawing.Size(58, 13)
        Me.Conn_Authentication_Label_3.TabIndex = 3
        Me.Conn_Authentication_Label_3.Text = "Username:"
        '
        'Conn_Authentication_Label_2
        '
        Me.Conn_Authentication_Label_2.AutoSize = True
        Me.Conn_Authentication_Label_2.Location = New System.Drawing.Point(23, 35)
        Me.Conn_Authentication_Label_2.Name = "Conn_Authentication_Label_2"
        Me.Conn_Authentication_Label_2.Size = New System.Drawing.Size(34, 13)
        Me.Conn_Authentication_Label_2.TabIndex = 2
        Me.Conn_Authentication_Label_2.Text = "Type:"
        '
        'Conn_Authentication_Label_1
        '
        Me.Conn_Authentication_Label_1.AutoSize = True
        Me.Conn_Authentication_Label_1.Location = New System.Drawing.Point(23, 20)
        Me.Conn_Authentication_Label_1.Name = "Conn_Authentication_Label_1"
        Me.Conn_Authentication_Label_1.Size = New System.Drawing.Size(76, 13)
        Me.Conn_Authentication_Label_1.TabIndex = 0
        Me.Conn_Authentication_Label_1.Text = "Authenticated:"
        '
        'Conn_GroupBox_Account
        '
        Me.Conn_GroupBox_Account.Controls.Add(Me.Conn_Account_Label_6)
        Me.Conn_GroupBox_Account.Controls.Add(Me.Conn_Account_Label_LastModified)
        Me.Conn_GroupBox_Account.Controls.Add(Me.Conn_Account_Label_1)
        Me.Conn_GroupBox_Account.Controls.Add(Me.Conn_Account_Label_Starts)
        Me.Conn_GroupBox_Account.Controls.Add(Me.Conn_Account_Label_2)
        Me.Conn_GroupBox_Account.Controls.Add(Me.Conn_Account_Label_4)
        Me.Conn_GroupBox_Account.Controls.Add(Me.Conn_Account_Label_5)
        Me.Conn_GroupBox_Account.Controls.Add(Me.Conn_Account_Label_Status)
        Me.Conn_GroupBox_Account.Controls.Add(Me.Conn_Account_Label_Expires)
        Me.Conn_GroupBox_Account.Controls.Add(Me.Conn_Account_Label_3)
        Me.Conn_GroupBox_Account.Controls.Add(Me.Conn_Account_Label_ID)
        Me.Conn_GroupBox_Account.Controls.Add(Me.Conn_Account_Label_AccountName)
        Me.Conn_GroupBox_Account.Location = New System.Drawing.Point(18, 192)
        Me.Conn_GroupBox_Account.Name = "Conn_GroupBox_Account"
        Me.Conn_GroupBox_Account.Size = New System.Drawing.Size(306, 112)
        Me.Conn_GroupBox_Account.TabIndex = 21
        Me.Conn_GroupBox_Account.TabStop = False
        Me.Conn_GroupBox_Account.Text = "Account"
        Me.Conn_GroupBox_Account.Visible = False
        '
        'Conn_Account_Label_6
        '
        Me.Conn_Account_Label_6.AutoSize = True
        Me.Conn_Account_Label_6.Location = New System.Drawing.Point(15, 91)
        Me.Conn_Account_Label_6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Account_Label_6.Name = "Conn_Account_Label_6"
        Me.Conn_Account_Label_6.Size = New System.Drawing.Size(70, 13)
        Me.Conn_Account_Label_6.TabIndex = 21
        Me.Conn_Account_Label_6.Text = "LastModified:"
        '
        'Conn_Account_Label_LastModified
        '
        Me.Conn_Account_Label_LastModified.AutoSize = True
        Me.Conn_Account_Label_LastModified.Location = New System.Drawing.Point(81, 91)
        Me.Conn_Account_Label_LastModified.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Account_Label_LastModified.Name = "Conn_Account_Label_LastModified"
        Me.Conn_Account_Label_LastModified.Size = New System.Drawing.Size(113, 13)
        Me.Conn_Account_Label_LastModified.TabIndex = 22
        Me.Conn_Account_Label_LastModified.Text = "Account Last Modified"
        '
        'Conn_Account_Label_1
        '
        Me.Conn_Account_Label_1.AutoSize = True
        Me.Conn_Account_Label_1.Location = New System.Drawing.Point(15, 16)
        Me.Conn_Account_Label_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Account_Label_1.Name = "Conn_Account_Label_1"
        Me.Conn_Account_Label_1.Size = New System.Drawing.Size(38, 13)
        Me.Conn_Account_Label_1.TabIndex = 15
        Me.Conn_Account_Label_1.Text = "Name:"
        '
        'Conn_Account_Label_Starts
        '
        Me.Conn_Account_Label_Starts.AutoSize = True
        Me.Conn_Account_Label_Starts.Location = New System.Drawing.Point(81, 61)
        Me.Conn_Account_Label_Starts.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Account_Label_Starts.Name = "Conn_Account_Label_Starts"
        Me.Conn_Account_Label_Starts.Size = New System.Drawing.Size(74, 13)
        Me.Conn_Account_Label_Starts.TabIndex = 20
        Me.Conn_Account_Label_Starts.Text = "AvaTax Starts"
        '
        'Conn_Account_Label_2
        '
        Me.Conn_Account_Label_2.AutoSize = True
        Me.Conn_Account_Label_2.Location = New System.Drawing.Point(15, 31)
        Me.Conn_Account_Label_2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Account_Label_2.Name = "Conn_Account_Label_2"
        Me.Conn_Account_Label_2.Size = New System.Drawing.Size(21, 13)
        Me.Conn_Account_Label_2.TabIndex = 1
        Me.Conn_Account_Label_2.Text = "ID:"
        '
        'Conn_Account_Label_4
        '
        Me.Conn_Account_Label_4.AutoSize = True
        Me.Conn_Account_Label_4.Location = New System.Drawing.Point(15, 61)
        Me.Conn_Account_Label_4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Account_Label_4.Name = "Conn_Account_Label_4"
        Me.Conn_Account_Label_4.Size = New System.Drawing.Size(37, 13)
        Me.Conn_Account_Label_4.TabIndex = 19
        Me.Conn_Account_Label_4.Text = "Starts:"
        '
        'Conn_Account_Label_5
        '
        Me.Conn_Account_Label_5.AutoSize = True
        Me.Conn_Account_Label_5.Location = New System.Drawing.Point(15, 76)
        Me.Conn_Account_Label_5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Account_Label_5.Name = "Conn_Account_Label_5"
        Me.Conn_Account_Label_5.Size = New System.Drawing.Size(44, 13)
        Me.Conn_Account_Label_5.TabIndex = 2
        Me.Conn_Account_Label_5.Text = "Expires:"
        '
        'Conn_Account_Label_Status
        '
        Me.Conn_Account_Label_Status.AutoSize = True
        Me.Conn_Account_Label_Status.Location = New System.Drawing.Point(81, 48)
        Me.Conn_Account_Label_Status.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Account_Label_Status.Name = "Conn_Account_Label_Status"
        Me.Conn_Account_Label_Status.Size = New System.Drawing.Size(120, 13)
        Me.Conn_Account_Label_Status.TabIndex = 18
        Me.Conn_Account_Label_Status.Text = "AvaTax Account Status"
        '
        'Conn_Account_Label_Expires
        '
        Me.Conn_Account_Label_Expires.AutoSize = True
        Me.Conn_Account_Label_Expires.Location = New System.Drawing.Point(81, 76)
        Me.Conn_Account_Label_Expires.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Account_Label_Expires.Name = "Conn_Account_Label_Expires"
        Me.Conn_Account_Label_Expires.Size = New System.Drawing.Size(81, 13)
        Me.Conn_Account_Label_Expires.TabIndex = 8
        Me.Conn_Account_Label_Expires.Text = "AvaTax Expires"
        '
        'Conn_Account_Label_3
        '
        Me.Conn_Account_Label_3.AutoSize = True
        Me.Conn_Account_Label_3.Location = New System.Drawing.Point(15, 46)
        Me.Conn_Account_Label_3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Account_Label_3.Name = "Conn_Account_Label_3"
        Me.Conn_Account_Label_3.Size = New System.Drawing.Size(37, 13)
        Me.Conn_Account_Label_3.TabIndex = 17
        Me.Conn_Account_Label_3.Text = "Status"
        '
        'Conn_Account_Label_ID
        '
        Me.Conn_Account_Label_ID.AutoSize = True
        Me.Conn_Account_Label_ID.Location = New System.Drawing.Point(81, 33)
        Me.Conn_Account_Label_ID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Account_Label_ID.Name = "Conn_Account_Label_ID"
        Me.Conn_Account_Label_ID.Size = New System.Drawing.Size(101, 13)
        Me.Conn_Account_Label_ID.TabIndex = 12
        Me.Conn_Account_Label_ID.Text = "AvaTax Account ID"
        '
        'Conn_Account_Label_AccountName
        '
        Me.Conn_Account_Label_AccountName.AutoSize = True
        Me.Conn_Account_Label_AccountName.Location = New System.Drawing.Point(81, 16)
        Me.Conn_Account_Label_AccountName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Account_Label_AccountName.Name = "Conn_Account_Label_AccountName"
        Me.Conn_Account_Label_AccountName.Size = New System.Drawing.Size(118, 13)
        Me.Conn_Account_Label_AccountName.TabIndex = 16
        Me.Conn_Account_Label_AccountName.Text = "AvaTax Account Name"
        '
        'Conn_GroupBox_Security
        '
        Me.Conn_GroupBox_Security.Controls.Add(Me.Conn_Security_RadioButton_ByUsernamePassword)
        Me.Conn_GroupBox_Security.Controls.Add(Me.Conn_Security_RadioButton_ByAccountAndKey)
        Me.Conn_GroupBox_Security.Controls.Add(Me.Conn_Security_Label_Title)
        Me.Conn_GroupBox_Security.Controls.Add(Me.Conn_Security_TextBox_LicenseKey)
        Me.Conn_GroupBox_Security.Controls.Add(Me.Conn_Security_Label_LicenseKey)
        Me.Conn_GroupBox_Security.Controls.Add(Me.Conn_Security_TextBox_AccountID)
        Me.Conn_GroupBox_Security.Controls.Add(Me.Conn_Security_Label_AccountID)
        Me.Conn_GroupBox_Security.Controls.Add(Me.Conn_Security_Textbox_Password)
        Me.Conn_GroupBox_Security.Controls.Add(Me.Conn_Security_Textbox_Username)
        Me.Conn_GroupBox_Security.Controls.Add(Me.Conn_Security_Label_Password)
        Me.Conn_GroupBox_Security.Controls.Add(Me.Conn_Security_Label_Username)
        Me.Conn_GroupBox_Security.Controls.Add(Me.Conn_Security_Button_Edit)
        Me.Conn_GroupBox_Security.Location = New System.Drawing.Point(18, 60)
        Me.Conn_GroupBox_Security.Margin = New System.Windows.Forms.Padding(4)
        Me.Conn_GroupBox_Security.Name = "Conn_GroupBox_Security"
        Me.Conn_GroupBox_Security.Padding = New System.Windows.Forms.Padding(4)
        Me.Conn_GroupBox_Security.Size = New System.Drawing.Size(668, 95)
        Me.Conn_GroupBox_Security.TabIndex = 0
        Me.Conn_GroupBox_Security.TabStop = False
        Me.Conn_GroupBox_Security.Text = "Security"
        '
        'Conn_Security_RadioButton_ByUsernamePassword
        '
        Me.Conn_Security_RadioButton_ByUsernamePassword.AutoSize = True
        Me.Conn_Security_RadioButton_ByUsernamePassword.Location = New System.Drawing.Point(100, 42)
        Me.Conn_Security_RadioButton_ByUsernamePassword.Name = "Conn_Security_RadioButton_ByUsernamePassword"
        Me.Conn_Security_RadioButton_ByUsernamePassword.Size = New System.Drawing.Size(14, 13)
        Me.Conn_Security_RadioButton_ByUsernamePassword.TabIndex = 23
        Me.Conn_Security_RadioButton_ByUsernamePassword.TabStop = True
        Me.Conn_Security_RadioButton_ByUsernamePassword.UseVisualStyleBackColor = True
        '
        'Conn_Security_RadioButton_ByAccountAndKey
        '
        Me.Conn_Security_RadioButton_ByAccountAndKey.AutoSize = True
        Me.Conn_Security_RadioButton_ByAccountAndKey.Location = New System.Drawing.Point(100, 17)
        Me.Conn_Security_RadioButton_ByAccountAndKey.Name = "Conn_Security_RadioButton_ByAccountAndKey"
        Me.Conn_Security_RadioButton_ByAccountAndKey.Size = New System.Drawing.Size(14, 13)
        Me.Conn_Security_RadioButton_ByAccountAndKey.TabIndex = 21
        Me.Conn_Security_RadioButton_ByAccountAndKey.TabStop = True
        Me.Conn_Security_RadioButton_ByAccountAndKey.UseVisualStyleBackColor = True
        '
        'Conn_Security_Label_Title
        '
        Me.Conn_Security_Label_Title.AutoSize = True
        Me.Conn_Security_Label_Title.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Conn_Security_Label_Title.Location = New System.Drawing.Point(8, 17)
        Me.Conn_Security_Label_Title.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Security_Label_Title.Name = "Conn_Security_Label_Title"
        Me.Conn_Security_Label_Title.Size = New System.Drawing.Size(76, 13)
        Me.Conn_Security_Label_Title.TabIndex = 20
        Me.Conn_Security_Label_Title.Text = "Connect By:"
        '
        'Conn_Security_TextBox_LicenseKey
        '
        Me.Conn_Security_TextBox_LicenseKey.Location = New System.Drawing.Point(489, 14)
        Me.Conn_Security_TextBox_LicenseKey.Margin = New System.Windows.Forms.Padding(4)
        Me.Conn_Security_TextBox_LicenseKey.Name = "Conn_Security_TextBox_LicenseKey"
        Me.Conn_Security_TextBox_LicenseKey.Size = New System.Drawing.Size(171, 20)
        Me.Conn_Security_TextBox_LicenseKey.TabIndex = 16
        '
        'Conn_Security_Label_LicenseKey
        '
        Me.Conn_Security_Label_LicenseKey.AutoSize = True
        Me.Conn_Security_Label_LicenseKey.Location = New System.Drawing.Point(413, 17)
        Me.Conn_Security_Label_LicenseKey.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Security_Label_LicenseKey.Name = "Conn_Security_Label_LicenseKey"
        Me.Conn_Security_Label_LicenseKey.Size = New System.Drawing.Size(68, 13)
        Me.Conn_Security_Label_LicenseKey.TabIndex = 17
        Me.Conn_Security_Label_LicenseKey.Text = "License Key:"
        '
        'Conn_Security_TextBox_AccountID
        '
        Me.Conn_Security_TextBox_AccountID.Location = New System.Drawing.Point(199, 14)
        Me.Conn_Security_TextBox_AccountID.Margin = New System.Windows.Forms.Padding(4)
        Me.Conn_Security_TextBox_AccountID.Name = "Conn_Security_TextBox_AccountID"
        Me.Conn_Security_TextBox_AccountID.Size = New System.Drawing.Size(189, 20)
        Me.Conn_Security_TextBox_AccountID.TabIndex = 14
        '
        'Conn_Security_Label_AccountID
        '
        Me.Conn_Security_Label_AccountID.AutoSize = True
        Me.Conn_Security_Label_AccountID.Location = New System.Drawing.Point(131, 17)
        Me.Conn_Security_Label_AccountID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Security_Label_AccountID.Name = "Conn_Security_Label_AccountID"
        Me.Conn_Security_Label_AccountID.Size = New System.Drawing.Size(64, 13)
        Me.Conn_Security_Label_AccountID.TabIndex = 15
        Me.Conn_Security_Label_AccountID.Text = "Account ID:"
        '
        'Conn_Security_Textbox_Password
        '
        Me.Conn_Security_Textbox_Password.Location = New System.Drawing.Point(489, 42)
        Me.Conn_Security_Textbox_Password.Margin = New System.Windows.Forms.Padding(4)
        Me.Conn_Security_Textbox_Password.Name = "Conn_Security_Textbox_Password"
        Me.Conn_Security_Textbox_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Conn_Security_Textbox_Password.Size = New System.Drawing.Size(169, 20)
        Me.Conn_Security_Textbox_Password.TabIndex = 7
        '
        'Conn_Security_Textbox_Username
        '
        Me.Conn_Security_Textbox_Username.Location = New System.Drawing.Point(199, 42)
        Me.Conn_Security_Textbox_Username.Margin = New System.Windows.Forms.Padding(4)
        Me.Conn_Security_Textbox_Username.Name = "Conn_Security_Textbox_Username"
        Me.Conn_Security_Textbox_Username.Size = New System.Drawing.Size(189, 20)
        Me.Conn_Security_Textbox_Username.TabIndex = 6
        '
        'Conn_Security_Label_Password
        '
        Me.Conn_Security_Label_Password.AutoSize = True
        Me.Conn_Security_Label_Password.Location = New System.Drawing.Point(413, 46)
        Me.Conn_Security_Label_Password.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Security_Label_Password.Name = "Conn_Security_Label_Password"
        Me.Conn_Security_Label_Password.Size = New System.Drawing.Size(56, 13)
        Me.Conn_Security_Label_Password.TabIndex = 10
        Me.Conn_Security_Label_Password.Text = "Password:"
        '
        'Conn_Security_Label_Username
        '
        Me.Conn_Security_Label_Username.AutoSize = True
        Me.Conn_Security_Label_Username.Location = New System.Drawing.Point(133, 42)
        Me.Conn_Security_Label_Username.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Conn_Security_Label_Username.Name = "Conn_Security_Label_Username"
        Me.Conn_Security_Label_Username.Size = New System.Drawing.Size(58, 13)
        Me.Conn_Security_Label_Username.TabIndex = 9
        Me.Conn_Security_Label_Username.Text = "Username:"
        '
        'Conn_Security_Button_Edit
        '
        Me.Conn_Security_Button_Edit.Location = New System.Drawing.Point(8, 67)
        Me.Conn_Security_Button_Edit.Margin = New System.Windows.Forms.Padding(4)
        Me.Conn_Security_Button_Edit.Name = "Conn_Security_Button_Edit"
        Me.Conn_Security_Button_Edit.Size = New System.Drawing.Size(75, 20)
        Me.Conn_Security_Button_Edit.TabIndex = 9
        Me.Conn_Security_Button_Edit.Text = "Edit"
        Me.Conn_Security_Button_Edit.UseVisualStyleBackColor = True
        '
        'Conn_Button_TestConnection
        '
        Me.Conn_Button_TestConnection.Location = New System.Drawing.Point(18, 163)
        Me.Conn_Button_TestConnection.Margin = New System.Windows.Forms.Padding(4)
        Me.Conn_Button_TestConnection.Name = "Conn_Button_TestConnection"
        Me.Conn_Button_TestConnection.Size = New System.Drawing.Size(140, 25)
        Me.Conn_Button_TestConnection.TabIndex = 10
        Me.Conn_Button_TestConnection.Text = "Test Connection"
        Me.Conn_Button_TestConnection.UseVisualStyleBackColor = True
        '
        'TaxCodes_TabPage
        '
        Me.TaxCodes_TabPage.BackColor = System.Drawing.Color.Transparent
        Me.TaxCodes_TabPage.Controls.Add(Me.TaxCodes_Button_Synchronize)
        Me.TaxCodes_TabPage.Controls.Add(Me.TaxCodes_Label_2)
        Me.TaxCodes_TabPage.Controls.Add(Me.TaxCodes_ListView_ItemCodes)
        Me.TaxCodes_TabPage.Controls.Add(Me.TaxCodes_Label_1)
        Me.TaxCodes_TabPage.Controls.Add(Me.TaxCodes_ListView_ShipOptions)
        Me.TaxCodes_TabPage.Location = New System.Drawing.Point(4, 22)
        Me.TaxCodes_TabPage.Margin = New System.Windows.Forms.Padding(4)
        Me.TaxCodes_TabPage.Name = "TaxCodes_TabPage"
        Me.TaxCodes_TabPage.Padding = New System.Windows.Forms.Padding(4)
        Me.TaxCodes_TabPage.Size = New System.Drawing.Size(704, 362)
        Me.TaxCodes_TabPage.TabIndex = 2
        Me.TaxCodes_TabPage.Text = "Tax Codes"
        Me.TaxCodes_TabPage.UseVisualStyleBackColor = True
        '
        'TaxCodes_Button_Synchronize
        '
        Me.TaxCodes_Button_Synchronize.Location = New System.Drawing.Point(520, 302)
        Me.TaxCodes_Button_Synchronize.Margin = New System.Windows.Forms.Padding(4)
        Me.TaxCodes_Button_Synchronize.Name = "TaxCodes_Button_Synchronize"
        Me.TaxCodes_Button_Synchronize.Size = New System.Drawing.Size(156, 34)
        Me.TaxCodes_Button_Synchronize.TabIndex = 12
        Me.TaxCodes_Button_Synchronize.Text = "Synchronize with Sage50"
        Me.TaxCodes_Button_Synchronize.UseVisualStyleBackColor = True
        '
        'TaxCodes_Label_2
        '
        Me.TaxCodes_Label_2.AutoSize = True
        Me.TaxCodes_Label_2.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.TaxCodes_Label_2.Location = New System.Drawing.Point(425, 270)
        Me.TaxCodes_Label_2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TaxCodes_Label_2.Name = "TaxCodes_Label_2"
        Me.TaxCodes_Label_2.Size = New System.Drawing.Size(128, 13)
        Me.TaxCodes_Label_2.TabIndex = 11
        Me.TaxCodes_Label_2.Text = "Click row to change code"
        '
        'TaxCodes_ListView_ItemCodes
        '
        Me.TaxCodes_ListView_ItemCodes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvItemCodesItemID, Me.lvItemCodesTaxCode})
        Me.TaxCodes_ListView_ItemCodes.FullRowSelect = True
        Me.TaxCodes_ListView_ItemCodes.GridLines = True
        Me.TaxCodes_ListView_ItemCodes.Location = New System.Drawing.Point(364, 27)
        Me.TaxCodes_ListView_ItemCodes.Margin = New System.Windows.Forms.Padding(4)
        Me.TaxCodes_ListView_ItemCodes.MultiSelect = False
        Me.TaxCodes_ListView_ItemCodes.Name = "TaxCodes_ListView_ItemCodes"
        Me.TaxCodes_ListView_ItemCodes.Size = New System.Drawing.Size(312, 235)
        Me.TaxCodes_ListView_ItemCodes.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.TaxCodes_ListView_ItemCodes.TabIndex = 10
        Me.TaxCodes_ListView_ItemCodes.UseCompatibleStateImageBehavior = False
        Me.TaxCodes_ListView_ItemCodes.View = System.Windows.Forms.View.Details
        '
        'lvItemCodesItemID
        '
        Me.lvItemCodesItemID.Text = "Item ID"
        Me.lvItemCodesItemID.Width = 130
        '
        'lvItemCodesTaxCode
        '
        Me.lvItemCodesTaxCode.Text = "Tax Code"
        Me.lvItemCodesTaxCode.Width = 80
        '
        'TaxCodes_Label_1
        '
        Me.TaxCodes_Label_1.AutoSize = True
        Me.TaxCodes_Label_1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.TaxCodes_Label_1.Location = New System.Drawing.Point(83, 233)
        Me.TaxCodes_Label_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TaxCodes_Label_1.Name = "TaxCodes_Label_1"
        Me.TaxCodes_Label_1.Size = New System.Drawing.Size(128, 13)
        Me.TaxCodes_Label_1.TabIndex = 9
        Me.TaxCodes_Label_1.Text = "Click row to change code"
        '
        'TaxCodes_ListView_ShipOptions
        '
        Me.TaxCodes_ListView_ShipOptions.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvShipOptionsShipMethod, Me.lvShipOptionsFreightTaxCode})
        Me.TaxCodes_ListView_ShipOptions.GridLines = True
        Me.TaxCodes_ListView_ShipOptions.Location = New System.Drawing.Point(20, 27)
        Me.TaxCodes_ListView_ShipOptions.Margin = New System.Windows.Forms.Padding(4)
        Me.TaxCodes_ListView_ShipOptions.Name = "TaxCodes_ListView_ShipOptions"
        Me.TaxCodes_ListView_ShipOptions.Size = New System.Drawing.Size(312, 201)
        Me.TaxCodes_ListView_ShipOptions.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.TaxCodes_ListView_ShipOptions.TabIndex = 8
        Me.TaxCodes_ListView_ShipOptions.UseCompatibleStateImageBehavior = False
        Me.TaxCodes_ListView_ShipOptions.View = System.Windows.Forms.View.Details
        '
        'lvShipOptionsShipMethod
        '
        Me.lvShipOptionsShipMethod.Text = "Ship Method"
        Me.lvShipOptionsShipMethod.Width = 131
        '
        'lvShipOptionsFreightTaxCode
        '
        Me.lvShipOptionsFreightTaxCode.Text = "Freight Tax Code"
        Me.lvShipOptionsFreightTaxCode.Width = 100
        '
        'EntityUseCodes_TabPage
        '
        Me.EntityUseCodes_TabPage.Controls.Add(Me.EntityUseCodes_Button_CustomerSynchronize)
        Me.EntityUseCodes_TabPage.Controls.Add(Me.EntityUseCodes_Label_1)
        Me.EntityUseCodes_TabPage.Controls.Add(Me.EntityUseCodes_ListView_Customers)
        Me.EntityUseCodes_TabPage.Location = New System.Drawing.Point(4, 22)
        Me.EntityUseCodes_TabPage.Margin = New System.Windows.Forms.Padding(4)
        Me.EntityUseCodes_TabPage.Name = "EntityUseCodes_TabPage"
        Me.EntityUseCodes_TabPage.Padding = New System.Windows.Forms.Padding(4)
        Me.EntityUseCodes_TabPage.Size = New System.Drawing.Size(704, 362)
        Me.EntityUseCodes_TabPage.TabIndex = 7
        Me.EntityUseCodes_TabPage.Text = "Entity/Use Codes"
        Me.EntityUseCodes_TabPage.UseVisualStyleBackColor = True
        '
        'EntityUseCodes_Button_CustomerSynchronize
        '
        Me.EntityUseCodes_Button_CustomerSynchronize.Location = New System.Drawing.Point(459, 302)
        Me.EntityUseCodes_Button_CustomerSynchronize.Margin = New System.Windows.Forms.Padding(4)
        Me.EntityUseCodes_Button_CustomerSynchronize.Name = "EntityUseCodes_Button_CustomerSynchronize"
        Me.EntityUseCodes_Button_CustomerSynchronize.Size = New System.Drawing.Size(212, 34)
        Me.EntityUseCodes_Button_CustomerSynchronize.TabIndex = 13
        Me.EntityUseCodes_Button_CustomerSynchronize.Text = "Synchronize with Sage50"
        Me.EntityUseCodes_Button_CustomerSynchronize.UseVisualStyleBackColor = True
        '
        'EntityUseCodes_Label_1
        '
        Me.EntityUseCodes_Label_1.AutoSize = True
        Me.EntityUseCodes_Label_1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.EntityUseCodes_Label_1.Location = New System.Drawing.Point(263, 278)
        Me.EntityUseCodes_Label_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.EntityUseCodes_Label_1.Name = "EntityUseCodes_Label_1"
        Me.EntityUseCodes_Label_1.Size = New System.Drawing.Size(128, 13)
        Me.EntityUseCodes_Label_1.TabIndex = 12
        Me.EntityUseCodes_Label_1.Text = "Click row to change code"
        '
        'EntityUseCodes_ListView_Customers
        '
        Me.EntityUseCodes_ListView_Customers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvCustomersCustomerID, Me.lvCustomersEntityUseCode, Me.lvCustomersDescription})
        Me.EntityUseCodes_ListView_Customers.Location = New System.Drawing.Point(27, 18)
        Me.EntityUseCodes_ListView_Customers.Margin = New System.Windows.Forms.Padding(4)
        Me.EntityUseCodes_ListView_Customers.Name = "EntityUseCodes_ListView_Customers"
        Me.EntityUseCodes_ListView_Customers.Size = New System.Drawing.Size(643, 255)
        Me.EntityUseCodes_ListView_Customers.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.EntityUseCodes_ListView_Customers.TabIndex = 0
        Me.EntityUseCodes_ListView_Customers.UseCompatibleStateImageBehavior = False
        Me.EntityUseCodes_ListView_Customers.View = System.Windows.Forms.View.Details
        '
        'lvCustomersCustomerID
        '
        Me.lvCustomersCustomerID.Text = "Customer ID"
        Me.lvCustomersCustomerID.Width = 130
        '
        'lvCustomersEntityUseCode
        '
        Me.lvCustomersEntityUseCode.Text = "Entity/Use Code"
        Me.lvCustomersEntityUseCode.Width = 100
        '
        'lvCustomersDescription
        '
        Me.lvCustomersDescription.Text = "Code Description"
        Me.lvCustomersDescription.Width = 231
        '
        'Address_TabPage
        '
        Me.Address_TabPage.BackColor = System.Drawing.Color.Transparent
        Me.Address_TabPage.Controls.Add(Me.Address_Button_Vendor)
        Me.Address_TabPage.Controls.Add(Me.Address_Button_Customer)
        Me.Address_TabPage.Controls.Add(Me.Address_Button_Company)
        Me.Address_TabPage.Controls.Add(Me.Address_CheckBox_ReturnAddressInUppercase)
        Me.Address_TabPage.Location = New System.Drawing.Point(4, 22)
        Me.Address_TabPage.Margin = New System.Windows.Forms.Padding(4)
        Me.Address_TabPage.Name = "Address_TabPage"
        Me.Address_TabPage.Padding = New System.Windows.Forms.Padding(4)
        Me.Address_TabPage.Size = New System.Drawing.Size(704, 362)
        Me.Address_TabPage.TabIndex = 4
        Me.Address_TabPage.Text = "Address Validation"
        Me.Address_TabPage.UseVisualStyleBackColor = True
        '
        'Address_Button_Vendor
        '
        Me.Address_Button_Vendor.Location = New System.Drawing.Point(40, 172)
        Me.Address_Button_Vendor.Margin = New System.Windows.Forms.Padding(4)
        Me.Address_Button_Vendor.Name = "Address_Button_Vendor"
        Me.Address_Button_Vendor.Size = New System.Drawing.Size(267, 28)
        Me.Address_Button_Vendor.TabIndex = 3
        Me.Address_Button_Vendor.Text = "Vendor Address Validation"
        Me.Address_Button_Vendor.UseVisualStyleBackColor = True
        '
        'Address_Button_Customer
        '
        Me.Address_Button_Customer.Location = New System.Drawing.Point(40, 123)
        Me.Address_Button_Customer.Margin = New System.Windows.Forms.Padding(4)
        Me.Address_Button_Customer.Name = "Address_Button_Customer"
        Me.Address_Button_Customer.Size = New System.Drawing.Size(267, 28)
        Me.Address_Button_Customer.TabIndex = 2
        Me.Address_Button_Customer.Text = "Customer Address Validation"
        Me.Address_Button_Customer.UseVisualStyleBackColor = True
        '
        'Address_Button_Company
        '
        Me.Address_Button_Company.Location = New System.Drawing.Point(40, 74)
        Me.Address_Button_Company.Margin = New System.Windows.Forms.Padding(4)
        Me.Address_Button_Company.Name = "Address_Button_Company"
        Me.Address_Button_Company.Size = New System.Drawing.Size(267, 28)
        Me.Address_Button_Company.TabIndex = 1
        Me.Address_Button_Company.Text = "Company Address Validation"
        Me.Address_Button_Company.UseVisualStyleBackColor = True
        '
        'Address_CheckBox_ReturnAddressInUppercase
        '
        Me.Address_CheckBox_ReturnAddressInUppercase.AutoSize = True
        Me.Address_CheckBox_ReturnAddressInUppercase.Location = New System.Drawing.Point(40, 25)
        Me.Address_CheckBox_ReturnAddressInUppercase.Margin = New System.Windows.Forms.Padding(4)
        Me.Address_CheckBox_ReturnAddressInUppercase.Name = "Address_CheckBox_ReturnAddressInUppercase"
        Me.Address_CheckBox_ReturnAddressInUppercase.Size = New System.Drawing.Size(155, 17)
        Me.Address_CheckBox_ReturnAddressInUppercase.TabIndex = 0
        Me.Address_CheckBox_ReturnAddressInUppercase.Text = "Return results in uppercase"
        Me.Address_CheckBox_ReturnAddressInUppercase.UseVisualStyleBackColor = True
        Me.Address_CheckBox_ReturnAddressInUppercase.Visible = False
        '
        'Options_TabPage
        '
        Me.Options_TabPage.Controls.Add(Me.Options_CheckBox_AlwaysVerifyAddress)
        Me.Options_TabPage.Controls.Add(Me.GroupBox1)
        Me.Options_TabPage.Controls.Add(Me.Options_ComboBox_DefaultTransactionDateRange)
        Me.Options_TabPage.Controls.Add(Me.Options_Label_2)
        Me.Options_TabPage.Controls.Add(Me.Options_CheckBox_DisableWarningMessages)
        Me.Options_TabPage.Location = New System.Drawing.Point(4, 22)
        Me.Options_TabPage.Margin = New System.Windows.Forms.Padding(4)
        Me.Options_TabPage.Name = "Options_TabPage"
        Me.Options_TabPage.Size = New System.Drawing.Size(704, 362)
        Me.Options_TabPage.TabIndex = 6
        Me.Options_TabPage.Text = "Options"
        Me.Options_TabPage.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Options_Button_ShowEventLog)
        Me.GroupBox1.Controls.Add(Me.Options_CheckBox_EnableLogging)
        Me.GroupBox1.Location = New System.Drawing.Point(32, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(448, 62)
        Me.GroupBox1.TabIndex = 19
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Event Logging"
        '
        'Options_Button_ShowEventLog
        '
        Me.Options_Button_ShowEventLog.Location = New System.Drawing.Point(302, 20)
        Me.Options_Button_ShowEventLog.Name = "Options_Button_ShowEventLog"
        Me.Options_Button_ShowEventLog.Size = New System.Drawing.Size(113, 24)
        Me.Options_Button_ShowEventLog.TabIndex = 1
        Me.Options_Button_ShowEventLog.Text = "Show Event Log"
        Me.Options_Button_ShowEventLog.UseVisualStyleBackColor = True
        '
        'Options_CheckBox_EnableLogging
        '
        Me.Options_CheckBox_EnableLogging.AutoSize = True
        Me.Options_CheckBox_EnableLogging.Location = New System.Drawing.Point(31, 24)
        Me.Options_CheckBox_EnableLogging.Name = "Options_CheckBox_EnableLogging"
        Me.Options_CheckBox_EnableLogging.Size = New System.Drawing.Size(248, 17)
        Me.Options_CheckBox_EnableLogging.TabIndex = 0
        Me.Options_CheckBox_EnableLogging.Text = "Enable Logging of Avalara Server  transactions"
        Me.Options_CheckBox_EnableLogging.UseVisualStyleBackColor = True
        '
        'Options_ComboBox_DefaultTransactionDateRange
        '
        Me.Options_ComboBox_DefaultTransactionDateRange.FormattingEnabled = True
        Me.Options_ComboBox_DefaultTransactionDateRange.Items.AddRange(New Object() {"All", "Sage50 Open Period", "This Year", "Last 6 Months", "Last 3 Months", "Last 2 Months", "This Month", "Last 30 Days", "Last 2 Weeks", "Last Week", "Last 4 Days", "Last 3 Days", "Last 2 Days", "Today"})
        Me.Options_ComboBox_DefaultTransactionDateRange.Location = New System.Drawing.Point(228, 188)
        Me.Options_ComboBox_DefaultTransactionDateRange.Name = "Options_ComboBox_DefaultTransactionDateRange"
        Me.Options_ComboBox_DefaultTransactionDateRange.Size = New System.Drawing.Size(131, 21)
        Me.Options_ComboBox_DefaultTransactionDateRange.TabIndex = 18
        '
        'Options_Label_2
        '
        Me.Options_Label_2.AutoSize = True
        Me.Options_Label_2.Location = New System.Drawing.Point(60, 191)
        Me.Options_Label_2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Options_Label_2.Name = "Options_Label_2"
        Me.Options_Label_2.Size = New System.Drawing.Size(156, 13)
        Me.Options_Label_2.TabIndex = 17
        Me.Options_Label_2.Text = "Derfault transaction date range:"
        Me.Options_Label_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Options_CheckBox_DisableWarningMessages
        '
        Me.Options_CheckBox_DisableWarningMessages.AutoSize = True
        Me.Options_CheckBox_DisableWarningMessages.Location = New System.Drawing.Point(63, 111)
        Me.Options_CheckBox_DisableWarningMessages.Margin = New System.Windows.Forms.Padding(4)
        Me.Options_CheckBox_DisableWarningMessages.Name = "Options_CheckBox_DisableWarningMessages"
        Me.Options_CheckBox_DisableWarningMessages.Size = New System.Drawing.Size(194, 17)
        Me.Options_CheckBox_DisableWarningMessages.TabIndex = 4
        Me.Options_CheckBox_DisableWarningMessages.Text = "Disable Sage50 warning messages:"
        Me.Options_CheckBox_DisableWarningMessages.UseVisualStyleBackColor = True
        '
        'About_TabPage
        '
        Me.About_TabPage.BackColor = System.Drawing.Color.Transparent
        Me.About_TabPage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.About_TabPage.Controls.Add(Me.Label1)
        Me.About_TabPage.Controls.Add(Me.About_LinkLabel_HelpCenter)
        Me.About_TabPage.Controls.Add(Me.About_Label_5)
        Me.About_TabPage.Controls.Add(Me.About_LinkLabel_Updates)
        Me.About_TabPage.Controls.Add(Me.About_Label_Comment)
        Me.About_TabPage.Controls.Add(Me.About_Label_SupportTelephone)
        Me.About_TabPage.Controls.Add(Me.About_LinkLabel_SupportInfo)
        Me.About_TabPage.Controls.Add(Me.About_LinkLabel_TechSupport)
        Me.About_TabPage.Controls.Add(Me.About_LinkLabel_Publisher)
        Me.About_TabPage.Controls.Add(Me.About_Label_7)
        Me.About_TabPage.Controls.Add(Me.About_Label_6)
        Me.About_TabPage.Controls.Add(Me.About_Label_4)
        Me.About_TabPage.Controls.Add(Me.About_Label_3)
        Me.About_TabPage.Controls.Add(Me.About_Label_2)
        Me.About_TabPage.Controls.Add(Me.About_Label_1)
        Me.About_TabPage.Controls.Add(Me.About_Label_AppName)
        Me.About_TabPage.ForeColor = System.Drawing.SystemColors.AppWorkspace
        Me.About_TabPage.Location = New System.Drawing.Point(4, 22)
        Me.About_TabPage.Margin = New System.Windows.Forms.Padding(4)
        Me.About_TabPage.Name = "About_TabPage"
        Me.About_TabPage.Padding = New System.Windows.Forms.Padding(4)
        Me.About_TabPage.Size = New System.Drawing.Size(704, 362)
        Me.About_TabPage.TabIndex = 5
        Me.About_TabPage.Text = "About AvaTax"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(74, 227)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(116, 15)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "and Troublshooting:"
        '
        'About_LinkLabel_HelpCenter
        '
        Me.About_LinkLabel_HelpCenter.AutoSize = True
        Me.About_LinkLabel_HelpCenter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.About_LinkLabel_HelpCenter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.About_LinkLabel_HelpCenter.Location = New System.Drawing.Point(201, 149)
        Me.About_LinkLabel_HelpCenter.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.About_LinkLabel_HelpCenter.Name = "About_LinkLabel_HelpCenter"
        Me.About_LinkLabel_HelpCenter.Size = New System.Drawing.Size(203, 15)
        Me.About_LinkLabel_HelpCenter.TabIndex = 16
        Me.About_LinkLabel_HelpCenter.TabStop = True
        Me.About_LinkLabel_HelpCenter.Text = "http://help.avalara.com/?cid=LP-126"
        '
        'About_Label_5
        '
        Me.About_Label_5.AutoSize = True
        Me.About_Label_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.About_Label_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.About_Label_5.Location = New System.Drawing.Point(73, 149)
        Me.About_Label_5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.About_Label_5.Name = "About_Label_5"
        Me.About_Label_5.Size = New System.Drawing.Size(75, 15)
        Me.About_Label_5.TabIndex = 15
        Me.About_Label_5.Text = "Help Center:"
        '
        'About_LinkLabel_Updates
        '
        Me.About_LinkLabel_Updates.AutoSize = True
        Me.About_LinkLabel_Updates.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.About_LinkLabel_Updates.ForeColor = System.Drawing.SystemColors.ControlText
        Me.About_LinkLabel_Updates.Location = New System.Drawing.Point(201, 227)
        Me.About_LinkLabel_Updates.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.About_LinkLabel_Updates.Name = "About_LinkLabel_Updates"
        Me.About_LinkLabel_Updates.Size = New System.Drawing.Size(153, 15)
        Me.About_LinkLabel_Updates.TabIndex = 14
        Me.About_LinkLabel_Updates.TabStop = True
        Me.About_LinkLabel_Updates.Text = "http://product-updates.example"
        '
        'About_Label_Comment
        '
        Me.About_Label_Comment.AutoSize = True
        Me.About_Label_Comment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.About_Label_Comment.ForeColor = System.Drawing.SystemColors.ControlText
        Me.About_Label_Comment.Location = New System.Drawing.Point(242, 19)
        Me.About_Label_Comment.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.About_Label_Comment.Name = "About_Label_Comment"
        Me.About_Label_Comment.Size = New System.Drawing.Size(450, 15)
        Me.About_Label_Comment.TabIndex = 12
        Me.About_Label_Comment.Text = "AvaTas is the world's simplist sales and use tax calculation and reporting soluti" &
    "on."
        '
        'About_Label_SupportTelephone
        '
        Me.About_Label_SupportTelephone.AutoSize = True
        Me.About_Label_SupportTelephone.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.About_Label_SupportTelephone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.About_Label_SupportTelephone.Location = New System.Drawing.Point(201, 174)
        Me.About_Label_SupportTelephone.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.About_Label_SupportTelephone.Name = "About_Label_SupportTelephone"
        Me.About_Label_SupportTelephone.Size = New System.Drawing.Size(85, 15)
        Me.About_Label_SupportTelephone.TabIndex = 11
        Me.About_Label_SupportTelephone.Text = "800-555-0100"
        '
        'About_LinkLabel_SupportInfo
        '
        Me.About_LinkLabel_SupportInfo.AutoSize = True
        Me.About_LinkLabel_SupportInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.About_LinkLabel_SupportInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.About_LinkLabel_SupportInfo.Location = New System.Drawing.Point(201, 124)
        Me.About_LinkLabel_SupportInfo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.About_LinkLabel_SupportInfo.Name = "About_LinkLabel_SupportInfo"
        Me.About_LinkLabel_SupportInfo.Size = New System.Drawing.Size(203, 15)
        Me.About_LinkLabel_SupportInfo.TabIndex = 10
        Me.About_LinkLabel_SupportInfo.TabStop = True
        Me.About_LinkLabel_SupportInfo.Text = "http://help.avalara.com/?cid=LP-193"
        '
        'About_LinkLabel_TechSupport
        '
        Me.About_LinkLabel_TechSupport.AutoSize = True
        Me.About_LinkLabel_TechSupport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.About_LinkLabel_TechSupport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.About_LinkLabel_TechSupport.Location = New System.Drawing.Point(201, 99)
        Me.About_LinkLabel_TechSupport.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.About_LinkLabel_TechSupport.Name = "About_LinkLabel_TechSupport"
        Me.About_LinkLabel_TechSupport.Size = New System.Drawing.Size(127, 15)
        Me.About_LinkLabel_TechSupport.TabIndex = 9
        Me.About_LinkLabel_TechSupport.TabStop = True
        Me.About_LinkLabel_TechSupport.Text = "support@helpdesk.example"
        '
        'About_LinkLabel_Publisher
        '
        Me.About_LinkLabel_Publisher.AutoSize = True
        Me.About_LinkLabel_Publisher.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.About_LinkLabel_Publisher.ForeColor = System.Drawing.SystemColors.ControlText
        Me.About_LinkLabel_Publisher.Location = New System.Drawing.Point(201, 74)
        Me.About_LinkLabel_Publisher.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.About_LinkLabel_Publisher.Name = "About_LinkLabel_Publisher"
        Me.About_LinkLabel_Publisher.Size = New System.Drawing.Size(72, 15)
        Me.About_LinkLabel_Publisher.TabIndex = 8
        Me.About_LinkLabel_Publisher.TabStop = True
        Me.About_LinkLabel_Publisher.Text = "Avalara, Inc."
        '
        'About_Label_7
        '
        Me.About_Label_7.AutoSize = True
        Me.About_Label_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.About_Label_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.About_Label_7.Location = New System.Drawing.Point(74, 212)
        Me.About_Label_7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.About_Label_7.Name = "About_Label_7"
        Me.About_Label_7.Size = New System.Drawing.Size(98, 15)
        Me.About_Label_7.TabIndex = 6
        Me.About_Label_7.Text = "Product Updates"
        '
        'About_Label_6
        '
        Me.About_Label_6.AutoSize = True
        Me.About_Label_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.About_Label_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.About_Label_6.Location = New System.Drawing.Point(73, 174)
        Me.About_Label_6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.About_Label_6.Name = "About_Label_6"
        Me.About_Label_6.Size = New System.Drawing.Size(115, 15)
        Me.About_Label_6.TabIndex = 5
        Me.About_Label_6.Text = "Support Telephone:"
        '
        'About_Label_4
        '
        Me.About_Label_4.AutoSize = True
        Me.About_Label_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.About_Label_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.About_Label_4.Location = New System.Drawing.Point(73, 124)
        Me.About_Label_4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.About_Label_4.Name = "About_Label_4"
        Me.About_Label_4.Size = New System.Drawing.Size(118, 15)
        Me.About_Label_4.TabIndex = 4
        Me.About_Label_4.Text = "Support Information:"
        '
        'About_Label_3
        '
        Me.About_Label_3.AutoSize = True
        Me.About_Label_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.About_Label_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.About_Label_3.Location = New System.Drawing.Point(73, 99)
        Me.About_Label_3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.About_Label_3.Name = "About_Label_3"
        Me.About_Label_3.Size = New System.Drawing.Size(107, 15)
        Me.About_Label_3.TabIndex = 3
        Me.About_Label_3.Text = "Technical support:"
        '
        'About_Label_2
        '
        Me.About_Label_2.AutoSize = True
        Me.About_Label_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.About_Label_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.About_Label_2.Location = New System.Drawing.Point(73, 74)
        Me.About_Label_2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.About_Label_2.Name = "About_Label_2"
        Me.About_Label_2.Size = New System.Drawing.Size(62, 15)
        Me.About_Label_2.TabIndex = 2
        Me.About_Label_2.Text = "Publisher:"
        '
        'About_Label_1
        '
        Me.About_Label_1.AutoSize = True
        Me.About_Label_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.About_Label_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.About_Label_1.Location = New System.Drawing.Point(28, 45)
        Me.About_Label_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.About_Label_1.Name = "About_Label_1"
        Me.About_Label_1.Size = New System.Drawing.Size(125, 15)
        Me.About_Label_1.TabIndex = 1
        Me.About_Label_1.Text = "For more information:"
        '
        'About_Label_AppName
        '
        Me.About_Label_AppName.AutoSize = True
        Me.About_Label_AppName.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.About_Label_AppName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.About_Label_AppName.Location = New System.Drawing.Point(19, 17)
        Me.About_Label_AppName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.About_Label_AppName.Name = "About_Label_AppName"
        Me.About_Label_AppName.Size = New System.Drawing.Size(215, 18)
        Me.About_Label_AppName.TabIndex = 0
        Me.About_Label_AppName.Text = "AvaTax for Sage50 V1.6.0.0"
        '
        'Button_OK
        '
        Me.Button_OK.Location = New System.Drawing.Point(619, 413)
        Me.Button_OK.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(105, 31)
        Me.Button_OK.TabIndex = 1
        Me.Button_OK.Text = "OK"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'Label_Status_1
        '
        Me.Label_Status_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Status_1.ForeColor = System.Drawing.Color.Red
        Me.Label_Status_1.Location = New System.Drawing.Point(17, 404)
        Me.Label_Status_1.Name = "Label_Status_1"
        Me.Label_Status_1.Size = New System.Drawing.Size(595, 17)
        Me.Label_Status_1.TabIndex = 2
        Me.Label_Status_1.Text = "Status_1"
        '
        'Label_Status_2
        '
        Me.Label_Status_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Status_2.ForeColor = System.Drawing.Color.Red
        Me.Label_Status_2.Location = New System.Drawing.Point(17, 421)
        Me.Label_Status_2.Name = "Label_Status_2"
        Me.Label_Status_2.Size = New System.Drawing.Size(595, 17)
        Me.Label_Status_2.TabIndex = 3
        Me.Label_Status_2.Text = "Status_2"
        '
        'Label_Status_3
        '
        Me.Label_Status_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Status_3.ForeColor = System.Drawing.Color.Red
        Me.Label_Status_3.Location = New System.Drawing.Point(17, 438)
        Me.Label_Status_3.Name = "Label_Status_3"
        Me.Label_Status_3.Size = New System.Drawing.Size(595, 17)
        Me.Label_Status_3.TabIndex = 4
        Me.Label_Status_3.Text = "Status_3"
        '
        'Options_CheckBox_AlwaysVerifyAddress
        '
        Me.Options_CheckBox_AlwaysVerifyAddress.AutoSize = True
        Me.Options_CheckBox_AlwaysVerifyAddress.Location = New System.Drawing.Point(63, 151)
        Me.Options_CheckBox_AlwaysVerifyAddress.Margin = New System.Windows.Forms.Padding(4)
        Me.Options_CheckBox_AlwaysVerifyAddress.Name = "Options_CheckBox_AlwaysVerifyAddress"
        Me.Options_CheckBox_AlwaysVerifyAddress.Size = New System.Drawing.Size(269, 17)
        Me.Options_CheckBox_AlwaysVerifyAddress.TabIndex = 20
        Me.Options_CheckBox_AlwaysVerifyAddress.Text = "Always verify address before processing transaction"
        Me.Options_CheckBox_AlwaysVerifyAddress.UseVisualStyleBackColor = True
        '
        'formConfiguration
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(744, 457)
        Me.Controls.Add(Me.Label_Status_3)
        Me.Controls.Add(Me.Label_Status_2)
        Me.Controls.Add(Me.Label_Status_1)
        Me.Controls.Add(Me.Button_OK)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "formConfiguration"
        Me.Text = "AvaTax Configuration"
        Me.TabControl1.ResumeLayout(False)
        Me.Sage_TabPage.ResumeLayout(False)
        Me.Sage_TabPage.PerformLayout()
        Me.Conn_TabPage.ResumeLayout(False)
        Me.Conn_GroupBox_Environment.ResumeLayout(False)
        Me.Conn_GroupBox_Environment.PerformLayout()
        Me.Conn_GroupBox_Other.ResumeLayout(False)
        Me.Conn_GroupBox_Other.PerformLayout()
        Me.Conn_GroupBox_Authentication.ResumeLayout(False)
        Me.Conn_GroupBox_Authentication.PerformLayout()
        Me.Conn_GroupBox_Account.ResumeLayout(False)
        Me.Conn_GroupBox_Account.PerformLayout()
        Me.Conn_GroupBox_Security.ResumeLayout(False)
        Me.Conn_GroupBox_Security.PerformLayout()
        Me.TaxCodes_TabPage.ResumeLayout(False)
        Me.TaxCodes_TabPage.PerformLayout()
        Me.EntityUseCodes_TabPage.ResumeLayout(False)
        Me.EntityUseCodes_TabPage.PerformLayout()
        Me.Address_TabPage.ResumeLayout(False)
        Me.Address_TabPage.PerformLayout()
        Me.Options_TabPage.ResumeLayout(False)
        Me.Options_TabPage.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.About_TabPage.ResumeLayout(False)
        Me.About_TabPage.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
