' Provides the Sage 50 and Connection tabs of the configuration dialog, moving values between
' global settings and the form's controls. Loading copies the globals into the controls, then
' applies the stored environment, which also saves general data and reconnects. Most later edits
' follow one path: the changed value is written back to its global, UpdateXmlGeneralData saves it,
' and ConnectToTaxService reconnects, while Enter handlers call ClearStatus first. The company
' handlers refresh tax codes, ship options and entity use codes after a new company is picked. The
' test and query buttons each use their own client to show account, authentication and server
' details.
Imports Avalara.AvaTax.RestClient
Partial Public Class formConfiguration
    Inherits System.Windows.Forms.Form

	Private Sub Configuration_Load(sender As Object, e As EventArgs) Handles MyBase.Load

		' Loading stays True while the controls are filled from the globals below and is set back
		' to False only as the last step of this method.
		Me.Loading = True

		Sage_TabPage.Select()  'Activate the first Tab

		GetTaxCodes()

		'----  Get XML Data  --------------------------------------------

		ReadXMLShipOptions()
		' The XML reads run before the labels are filled, so a failure there stops the load before
		' any company or connection data is shown.
		ClearStatus()

		'Assign MyData

		Sage_Label_CompanyName.Text = gblSage50CompanyName
		Sage_Label_CompanyPath.Text = gblSage50CompanyPath
		Sage_Label_Version.Text = gblSage50CompanyVersion
		Sage_TextBox_CompanyCode.Text = gblSage50CompanyCode

		Conn_Environment_Textbox_URL.Text = gblAvalaraURL
		Conn_Security_TextBox_AccountID.Text = gblAvalaraAccount
		Conn_Security_TextBox_LicenseKey.Text = gblAvalaraKey
		Conn_Security_Textbox_Username.Text = gblAvalaraUsername
		Conn_Security_Textbox_Password.Text = gblAvalaraPassword
		Conn_Security_Textbox_Password.PasswordChar = "*"c

		'Enable/Disable widgets
		Conn_Environment_Textbox_URL.Enabled = False
		Conn_Security_TextBox_AccountID.Enabled = False
		Conn_Security_TextBox_LicenseKey.Enabled = False
		Conn_Security_Textbox_Username.Enabled = False
		Conn_Security_Textbox_Password.Enabled = False

		' Any stored environment other than "Sandbox", including an empty one, selects Production.
		' Either branch saves general data and calls ConnectToTaxService, so opening the dialog
		' also reconnects.
		If gblAvalaraEnvironment = "Sandbox" Then
			Conn_Environment_RadioButton_Sandbox.Checked = True
			SetSandboxEnvironment()
		Else
			Conn_Environment_RadioButton_Production.Checked = True
			SetProductionEnvironment()
		End If

		' Setting Checked raises CheckedChanged, not Click, so the Click handlers that save and
		' reconnect do not run here. Any method other than "UsernamePassword" shows account and
		' key.
		If gblAvalaraSecurityMethod = "UsernamePassword" Then
			Conn_Security_RadioButton_ByUsernamePassword.Checked = True
		Else
			Conn_Security_RadioButton_ByAccountAndKey.Checked = True
		End If

		' The account, authentication and other group boxes stay hidden until a Test Connection
		' succeeds and fills them.
		Conn_GroupBox_Account.Visible = False
		Conn_Account_Label_ID.Text = ""
		Conn_Account_Label_AccountName.Text = ""
		Conn_Account_Label_Status.Text = ""
		Conn_Account_Label_Starts.Text = ""
		Conn_Account_Label_Expires.Text = ""
		Conn_Account_Label_LastModified.Text = ""

		Conn_GroupBox_Authentication.Visible = False
		Conn_Authentication_Label_Authenticated.Text = ""
		Conn_Authentication_Label_AuthenticationType.Text = ""
		Conn_Authentication_Label_AuthenticationName.Text = ""
		Conn_Authentication_Label_AuthenticationAccountId.Text = ""

		Conn_Other_Label_MachineName.Text = ""
		Conn_GroupBox_Other.Visible = False
		Conn_Other_Label_AvaTaxClient.Text = ""
		Conn_Other_Label_AvaTaxApiServerVersion.Text = ""
		Conn_Other_Label_Connector.Text = ""
		Conn_Other_Label_MachineName.Text = ""

		About_Label_AppName.Text = gblApplicationName & " V" & gblPluginVersion

		Address_CheckBox_ReturnAddressInUppercase.Checked = My.Settings.ReturnResultsInUpperCase
		Options_ComboBox_DefaultTransactionDateRange.Text = My.Settings.DefaultTransactionDateRange
		Options_CheckBox_EnableLogging.Checked = gblEventLogging


		gblReturnAddressInUppercase = My.Settings.ReturnResultsInUpperCase

		' This later assignment replaces the text set a few lines above, so it is the title the
		' About tab shows.
		About_Label_AppName.Text = "AvatTax for Sage50: V" & gblPluginVersion

		' When SecurityDataSpecified returns False, the dialog opens on the second tab so
		' credentials can be entered first.
		If Not SecurityDataSpecified() Then
			TabControl1.SelectedIndex = 1	'pick account tab first
		End If

		Me.Loading = False

	End Sub

	Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
		'User has clicked "OK".   Close the dialog box
		Me.Close()
	End Sub

	Private Sub Sage_Button_QueryAccounts_Click(sender As Object, e As EventArgs) Handles Sage_Button_QueryAccounts.Click
		'User clicked the "Query Accounts" button in the Sage 50 tab.  This exercises the Client.QueryAccounts method and displays the results
		'tag v1.1.8
		Me.Cursor = Cursors.WaitCursor

		Dim Accounts As List(Of AccountModel)
		Try
			' Accounts come back sorted by id ascending, and each account gets its own message
			' box, so three accounts mean three dialogs in a row.
			Accounts = gblLocalClient.QueryAccounts(Nothing, Nothing, 0, 0, "id ASC").value.ToList

			For Each RealAccount As AccountModel In Accounts
				Dim AccountData As String = Nothing
				AccountData = "Name:  " & RealAccount.name
				AccountData = AccountData & vbNewLine & "ID:  " & RealAccount.id

				' The "Created" line is added only when both the date and the user id are present.
				' The "Last Modified" line below follows the same rule.
				If RealAccount.createdDate IsNot Nothing AndAlso RealAccount.createdUserId IsNot Nothing Then
					AccountData = AccountData & vbNewLine & "Created:  " & RealAccount.createdDate.ToString & " by " & RealAccount.createdUserId
				End If

				If RealAccount.effectiveDate IsNot Nothing Then
					AccountData = AccountData & vbNewLine & "Effective Date:  " & RealAccount.effectiveDate.ToString
				End If

				If RealAccount.endDate IsNot Nothing Then
					AccountData = AccountData & vbNewLine & "End Date:  " & RealAccount.endDate.ToString
				End If

				If RealAccount.modifiedDate IsNot Nothing AndAlso RealAccount.modifiedUserId IsNot Nothing Then
					AccountData = AccountData & vbNewLine & "Last Modified:  " & RealAccount.modifiedDate.ToString & " by " & RealAccount.modifiedUserId
				End If

				If RealAccount.accountStatusId IsNot Nothing Then
					AccountData = AccountData & vbNewLine & "Account Status Id:  " & AccountStatusDescription(RealAccount.accountStatusId)
				End If

				If RealAccount.subscriptions IsNot Nothing Then
					AccountData = AccountData & vbNewLine & "Subscriptions:  " & String.Join(", ", RealAccount.subscriptions)
				End If

				If RealAccount.users IsNot Nothing Then
					AccountData = AccountData & vbNewLine & "Users:  " & String.Join(", ", RealAccount.users)
				End If

				MsgBox(AccountData, MsgBoxStyle.OkOnly, "Account Information")
			Next

		Catch MyAvaTaxException As AvaTaxError
			ShowAvataxError("Query Accounts", MyAvaTaxException)

		Catch ex As Exception
			MsgBox("Error getting Account data:" & vbNewLine & ex.Message)

		End Try

		' The cursor is reset after both catch blocks, so it goes back to normal whether or not
		' the query failed.
		Accounts = Nothing
		Me.Cursor = Cursors.Default
	End Sub

	Private Sub Sage_Button_SelectCompany_Click(sender As Object, e As EventArgs) Handles Sage_Button_SelectCompany.Click
		'User has clicked the "Select" button in the Company Information area of the Sage 50 tab'
		Dim dlg = New frmSelectSage50Company()

		Try
			'Display the list of available companies.
			dlg.CompanyName = Sage_Label_CompanyName.Text
			dlg.CompanyPath = Sage_Label_CompanyPath.Text
			dlg.CompanyVersion = Sage_Label_Version.Text
			dlg.ShowDialog() 'This is modal because we don't create specific company menus and status windows

		Catch MyException As Exception
			Dim MyMessage As String = "Error selecting company: " & vbNewLine & MyException.Message
			'This section puts the COM error in the message window
			If MyException.InnerException IsNot Nothing AndAlso MyException.InnerException.Message.Length > 0 Then
				MyMessage = MyMessage & vbNewLine & MyException.InnerException.Message
			End If

			MsgBox(MyMessage)
		End Try

		If Not dlg.Cancelled Then
			Sage_Label_CompanyName.Text = dlg.CompanyName
			Sage_Label_CompanyPath.Text = dlg.CompanyPath
			Sage_Label_Version.Text = dlg.CompanyVersion

			' When the chosen company has no path, the company code box is disabled.
			If Sage_Label_CompanyPath.Text = "" Then
				Sage_TextBox_CompanyCode.Enabled = False
			Else
				Sage_TextBox_CompanyCode.Enabled = True
			End If

			' The code is cleared before the lookup, so a company path with no match in
			' gblCompanyLookup leaves an empty code.
			Sage_TextBox_CompanyCode.Text = ""


			' Set company code as defined in gblCompanyLookup during initial configuration in case of multiple AvaTax companies
			If gblNumberOfCompanyLookupRecords > 0 Then
				Dim i As Integer
				For i = 0 To gblNumberOfCompanyLookupRecords - 1
					If gblCompanyLookup(i).CompanyPath = Sage_Label_CompanyPath.Text Then
						Sage_TextBox_CompanyCode.Text = gblCompanyLookup(i).CompanyCode
						Exit For
					End If
				Next
			End If

			GetTaxCodes()

			' Entity use codes are filled and company data is updated before the reads below, so
			' those reads see whatever these calls wrote.
			ReadXMLShipOptions()

			'Clear Entity Use Code File and populate it from Sage 50
			FillCustomerEntityUseCodes()

			UpdateCompanyData()

			' Read in updated values
			ReadXMLShipOptions()
			ReadXMLItemTaxCodes()
			ReadXMLCustomerEntityUseCodes()
		End If

	End Sub

	Private Sub Sage_Button_ShowCompanies_Click(sender As Object, e As EventArgs) Handles Sage_Button_ShowCompanies.Click
		'User has clicked the "Change" button in the Company Code area of the Sage 50 tab'
		Dim dlg = New frmAvaTaxCompanyCodes()

		' The global is saved before the modal dialog opens, so a change made inside the dialog
		' can be detected once it closes.
		Dim RememberTheCode As String = gblSage50CompanyCode
		dlg.ShowDialog()

		' The text box is refreshed and company data updated only when the dialog changed the
		' global code.
		If Not gblSage50CompanyCode = RememberTheCode Then
			Sage_TextBox_CompanyCode.Text = gblSage50CompanyCode
			UpdateCompanyData()
		End If
	End Sub

	Private Sub Sage_TextBox_CompanyCode_Leave(sender As Object, e As EventArgs) Handles Sage_TextBox_CompanyCode.Leave
		' This runs every time focus leaves the box, even when the code has not changed.
		UpdateCompanyData()
	End Sub

	Private Sub Conn_Button_TestConnection_Click(sender As Object, e As EventArgs) Handles Conn_Button_TestConnection.Click
		'User has clicked the "Test Connection" button on the Connection Tab.   This initializes a connection to the Avalara web server and retrieves 
		'account information for the user.
		'Set mouse to "wait" cursor
		Me.Cursor = Cursors.WaitCursor

		ClearStatus()
		Conn_GroupBox_Account.Visible = False
		Conn_GroupBox_Authentication.Visible = False
		Conn_GroupBox_Other.Visible = False

		' The global client is cleared at the start and never set again here. The test uses only
		' the local Client, which is dropped at the end.
		gblClient = Nothing
		Dim Client As LocalClient = Nothing

		Try
			If gblEventLogging Then
				gblLocalEventLog.WriteEntry("Testing Connection started at " & Now)
			End If

			' Any environment other than "Production" builds a Sandbox client.
			If gblAvalaraEnvironment = "Production" Then
				Client = New LocalClient(gblSpecialName, "AvaTax for Sage 50 V" & gblPluginVersion, Environment.MachineName, AvaTaxEnvironment.Production)
			Else
				Client = New LocalClient(gblSpecialName, "AvaTax for Sage 50 V" & gblPluginVersion, Environment.MachineName, AvaTaxEnvironment.Sandbox)
			End If

			Dim gblAvalaraAccountInteger As Integer = 0
			Try
				' A non-numeric or empty account string makes CInt throw, so the account falls
				' back to 0. For example, "abc" gives 0.
				gblAvalaraAccountInteger = CInt(gblAvalaraAccount)
			Catch MyException As Exception
				gblAvalaraAccountInteger = 0
			End Try

			' Only the credential pair that matches the selected method is sent. The other pair is
			' ignored.
			If gblAvalaraSecurityMethod = "UsernamePassword" Then
				Call Client.WithSecurity(gblAvalaraUsername, gblAvalaraPassword)
			Else
				Call Client.WithSecurity(gblAvalaraAccountInteger, gblAvalaraKey)
			End If

		Catch MyAvaTaxException As AvaTaxError
			ShowAvataxError("Test Connection", MyAvaTaxException)

		Catch MyException As Exception
			MsgBox("General error initializing Client service" & vbNewLine & MyException.Message)
		End Try

		'Exercise Client.Ping method.  This checks to make sure we can actually connect to eh server
		If Client Is Nothing Then
			Me.Cursor = Cursors.Default
			Exit Sub
		End If
		Dim PingResult As PingResultModel = Client.Ping()
		If PingResult Is Nothing Then
			MsgBox("Ping of server failed for unknown reason")
			Me.Cursor = Cursors.Default
			Exit Sub
		End If

		'Exercise 'Client.QueryAccounts' method.  This returns your Avalara account information so we can display it
		Try
			Dim fetchResult As FetchResult(Of AccountModel) = Client.QueryAccounts(Nothing, Nothing, 0, 0, "Id ASC")
			If fetchResult Is Nothing Then
				Client = Nothing
				Me.Cursor = Cursors.Default
				Exit Sub    'fetchResult object is empty
			End If

			Dim Accounts As List(Of AccountModel) = fetchResult.value.ToList
			' When there are several accounts the user is warned and only the first is shown. An
			' empty list makes Item(0) throw, which the general handler reports as an account
			' fetch error.
			If Accounts.Count > 1 Then
				MsgBox("There are multiple accounts.  The first one will be used.")
			End If
			Dim RealAccount As AccountModel = Accounts.Item(0)

			Conn_GroupBox_Account.Visible = True
			Conn_Account_Label_ID.Text = RealAccount.id.ToString
			Conn_Account_Label_AccountName.Text = RealAccount.name
			' Unlike the expiry date, a missing status, start date or modified date shows as an
			' empty label, because ToString on an empty nullable returns an empty string.
			Conn_Account_Label_Status.Text = RealAccount.accountStatusId.ToString
			Conn_Account_Label_Starts.Text = RealAccount.effectiveDate.ToString

			If RealAccount.endDate Is Nothing Then
				Conn_Account_Label_Expires.Text = "Never"
			Else
				Conn_Account_Label_Expires.Text = RealAccount.endDate.ToString
			End If

			Conn_Account_Label_LastModified.Text = RealAccount.modifiedDate.ToString
			Conn_GroupBox_Authentication.Visible = True
			Conn_Authentication_Label_Authenticated.Text = PingResult.authenticated.ToString

			' The user name, type and account id are filled only when the ping reports
			' authentication. Otherwise those labels keep their current text.
			If PingResult.authenticated Then
				Conn_Authentication_Label_AuthenticationType.Text = PingResult.authenticationType.ToString
				Conn_Authentication_Label_AuthenticationName.Text = PingResult.authenticatedUserName
				Conn_Authentication_Label_AuthenticationAccountId.Text = PingResult.authenticatedAccountId.ToString
			End If

			Conn_GroupBox_Other.Visible = True
			' API_VERSION is the REST client library's own version. It is shown next to the server
			' version that Ping returned.
			Conn_Other_Label_AvaTaxClient.Text = AvaTaxClient.API_VERSION
			Conn_Other_Label_AvaTaxApiServerVersion.Text = PingResult.version
			Conn_Other_Label_Connector.Text = gblApplicationName & " V" & gblPluginVersion
			Conn_Other_Label_MachineName.Text = Environment.MachineName

			'Enable/disable widgets
			Conn_Environment_Textbox_URL.Enabled = False
			Conn_Security_Textbox_Username.Enabled = False
			Conn_Security_Textbox_Password.Enabled = False
			Conn_Security_Textbox_Password.PasswordChar = "*"c

		Catch MyAvaTaxException As AvaTaxError
			ShowAvataxError("Test Connection", MyAvaTaxException)

		Catch MyException As Exception
			MsgBox("Error fetching account data:" & vbNewLine & MyException.Message)
		End Try

		' The finish entry is written after either catch too, but not after the early exits above.
		If gblEventLogging Then
			gblLocalEventLog.WriteEntry("Test connection finished at " & Now)
		End If

		' Only the local reference is released here. gblClient is left as Nothing.
		Client = Nothing
		Me.Cursor = Cursors.Default 'Restore the old mouse cursor

	End Sub

	Private Sub Conn_Environment_RadioButton_Production_Click(sender As Object, e As EventArgs) Handles Conn_Environment_RadioButton_Production.Click
		' Click runs only on a user action, unlike the Checked assignments in the load handler.
		SetProductionEnvironment()
	End Sub

	Private Sub Conn_Environment_RadioButton_Production_Enter(sender As Object, e As EventArgs) Handles Conn_Environment_RadioButton_Production.Enter
		' Focusing either environment button clears the status display before any change is made.
		ClearStatus()
	End Sub

	Private Sub Conn_Environment_RadioButton_Sandbox_Click(sender As Object, e As EventArgs) Handles Conn_Environment_RadioButton_Sandbox.Click
		SetSandboxEnvironment()
	End Sub

	Private Sub Conn_Environment_RadioButton_Sandbox_Enter(sender As Object, e As EventArgs) Handles Conn_Environment_RadioButton_Sandbox.Enter
		ClearStatus()
	End Sub

	Private Sub SetProductionEnvironment()
		'Code common to enabling and disabling the Production radio button
		gblAvalaraEnvironment = "Production"

		Conn_Environment_Textbox_URL.Enabled = False
		' The URL always comes from Constants and is never typed in, which is why the URL box
		' stays disabled.
		gblAvalaraURL = Constants.AVATAX_PRODUCTION_URL
		Conn_Environment_Textbox_URL.Text = gblAvalaraURL
		UpdateXmlGeneralData()
		ConnectToTaxService()
	End Sub

	Private Sub SetSandboxEnvironment()
		'Code common to enabling and disabling the Sandbox button
		gblAvalaraEnvironment = "Sandbox"
		Conn_Environment_Textbox_URL.Enabled = False
		gblAvalaraURL = Constants.AVATAX_SANDBOX_URL
		Conn_Environment_Textbox_URL.Text = gblAvalaraURL
		UpdateXmlGeneralData()
		ConnectToTaxService()
	End Sub

	Private Sub Conn_Security_Button_Edit_Click(sender As Object, e As EventArgs) Handles Conn_Security_Button_Edit.Click
		'User has clicked the "Edit" button next to the "Security Methods" options.   This enables text-entry widgets so the user can modify
		'their Security Method and/or Security Data.

		ClearStatus()
		' Only the fields for the current security method are made editable. The other pair stays
		' disabled, so one method's credentials are edited at a time.
		If gblAvalaraSecurityMethod = "UsernamePassword" Then   'Determine which Authentication method is in effect, and enable the associated widgets
			Conn_Security_Textbox_Username.Enabled = True
			Conn_Security_Textbox_Password.Enabled = True
			' Assigning "" to a Char gives the null character, and a PasswordChar of that value
			' shows the password in plain text while editing.
			Conn_Security_Textbox_Password.PasswordChar = ""
			Conn_Security_TextBox_AccountID.Enabled = False
			Conn_Security_TextBox_LicenseKey.Enabled = False
		Else
			Conn_Security_Textbox_Username.Enabled = False
			Conn_Security_Textbox_Password.Enabled = False
			Conn_Security_Textbox_Password.PasswordChar = "*"c
			Conn_Security_TextBox_AccountID.Enabled = True
			Conn_Security_TextBox_LicenseKey.Enabled = True
		End If
	End Sub

	Private Sub Conn_Security_RadioButton_ByAccountAndKey_Click(sender As Object, e As EventArgs) Handles Conn_Security_RadioButton_ByAccountAndKey.Click
		'User has changed Security Method from "Username and Passoword" to "AccountID and LicenseKey".  Enable/disable widgets appropriately
		ClearStatus()
		' The stored name is "AccountKey", and any value other than "UsernamePassword" is treated
		' the same way in the load and test code.
		gblAvalaraSecurityMethod = "AccountKey"
		' UnDoEditMode runs before the save, so switching methods always leaves edit mode,
		' whatever fields were unlocked.
		UnDoEditMode()  'go back into "view" (no editing) mode
		UpdateXmlGeneralData()
		ConnectToTaxService()

	End Sub

	Private Sub Conn_Security_RadioButton_ByUsernamePassword_Click(sender As Object, e As EventArgs) Handles Conn_Security_RadioButton_ByUsernamePassword.Click
		'User has changed Security Method from "AccountID and LicenseKey" to "Username and Password".  Enable/disable widgets appropriately
		ClearStatus()
		gblAvalaraSecurityMethod = "UsernamePassword"
		UnDoEditMode()  'go back into "view" (no editing) mode
		UpdateXmlGeneralData()
		ConnectToTaxService()

	End Sub

	Private Sub Conn_Security_TextBox_AccountID_Enter(sender As Object, e As EventArgs) Handles Conn_Security_TextBox_AccountID.Enter
		ClearStatus()

	End Sub

	Private Sub Conn_Security_TextBox_AccountID_TextChanged(sender As Object, e As EventArgs) Handles Conn_Security_TextBox_AccountID.TextChanged
		Dim AcNum As Integer
		' An empty box is allowed without a check, so the user can clear the field entirely.
		If Conn_Security_TextBox_AccountID.Text = "" Then Exit Sub
		Try
			' Option Strict is off, so assigning the text to an Integer converts it implicitly.
			' Non-numeric text, or a value past Integer.MaxValue such as "99999999999", throws and
			' is caught below.
			AcNum = Conn_Security_TextBox_AccountID.Text
		Catch MyException As Exception
			MsgBox("Account ID must be an integer.")
			' Dropping the last character sets Text again, which raises this handler once more.
			' Typing "12a" shows the message and becomes "12", which then converts without error.
			Conn_Security_TextBox_AccountID.Text = Conn_Security_TextBox_AccountID.Text.Substring(0, Len(Conn_Security_TextBox_AccountID.Text) - 1)
		End Try
	End Sub

	Private Sub Conn_Security_TextBox_AccountID_Leave(sender As Object, e As EventArgs) Handles Conn_Security_TextBox_AccountID.Leave
		' The account is saved as text, and it is turned into an integer only when Test Connection
		' runs.
		gblAvalaraAccount = Conn_Security_TextBox_AccountID.Text
		UpdateXmlGeneralData()
		ConnectToTaxService()
	End Sub

	Private Sub Conn_Security_TextBox_LicenseKey_Enter(sender As Object, e As EventArgs) Handles Conn_Security_TextBox_LicenseKey.Enter
		ClearStatus()

	End Sub

	Private Sub Conn_Security_TextBox_LicenseKey_Leave(sender As Object, e As EventArgs) Handles Conn_Security_TextBox_LicenseKey.Leave
		' Every Leave saves and reconnects, even when the key was not changed.
		gblAvalaraKey = Conn_Security_TextBox_LicenseKey.Text
		UpdateXmlGeneralData()
		ConnectToTaxService()

	End Sub

	Private Sub Conn_Security_Textbox_Password_Enter(sender As Object, e As EventArgs) Handles Conn_Security_Textbox_Password.Enter
		ClearStatus()

	End Sub

	Private Sub Conn_Security_Textbox_Password_Leave(sender As Object, e As EventArgs) Handles Conn_Security_Textbox_Password.Leave
		' The password is copied as typed, whether or not it is masked at the time.
		gblAvalaraPassword = Conn_Security_Textbox_Password.Text
		UpdateXmlGeneralData()
		ConnectToTaxService()

	End Sub

	Private Sub Conn_Security_Textbox_Username_Enter(sender As Object, e As EventArgs) Handles Conn_Security_Textbox_Username.Enter
		ClearStatus()

	End Sub

	Private Sub Conn_Security_Textbox_Username_Leave(sender As Object, e As EventArgs) Handles Conn_Security_Textbox_Username.Leave
		' Like the other credential boxes, the global is set first and then saved and used to
		' reconnect.
		gblAvalaraUsername = Conn_Security_Textbox_Username.Text
		UpdateXmlGeneralData()
		ConnectToTaxService()

	End Sub


End Class
