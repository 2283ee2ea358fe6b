Imports AvaTax_for_Sage_50

''' <summary>
''' The program's jobs, each through its own forms and routines, against the service's stand-in
''' and a company made by the accounting program's stand-in.
''' </summary>
Public Class JobTests
    Implements IClassFixture(Of SalesCompany)

    Private ReadOnly company As SalesCompany

    Public Sub New(ByVal Fixture As SalesCompany)
        company = Fixture
    End Sub

    <Fact>
    Public Sub StartConnectsAndLooksUpTheCompanyId()
        ' With a company code given, Settings saves the settings, builds the shared client and
        ' already looks up the company id once, before formMain exists.
        Settings(CompanyFolder:=company.Folder, CompanyCode:="BELLWOOD")
        ' The name global is blanked after the settings file has been written, so the label's
        ' "Test Company" cannot simply be left over in gblSage50CompanyName from Settings.
        gblSage50CompanyName = ""
        Dim shown As String = Nothing
        ' Tick runs this step only once formMain is visible and its Load handler has left the
        ' stack, so the label and button already show what the start did; closing the form ends
        ' Run's modal loop.
        [When](Of formMain)(Sub(f)
                                shown = f.lblSage50Company.Text
                                Assert.True(f.ButtonSelectJournalTransaction.Visible)
                                f.Close()
                            End Sub)
        ' formMain is run inside Licensed so the library is registered while it reads the company
        ' files.
        Licensed(Sub() Run(Function() New formMain))
        Assert.Equal("Test Company", shown)
        ' 102 is the id the company lookup is expected to give for code BELLWOOD; the other
        ' company tests check the same number.
        Assert.Equal(102, gblSage50CompanyID)
    End Sub

    <Fact>
    Public Sub SettingsAreReadBackWithKeyAndPasswordHidden()
        ' Settings saves the default password under the UsernamePassword method, and the method
        ' and key are then changed and saved again over that file.
        Settings()
        gblAvalaraSecurityMethod = "AccountKey"
        gblAvalaraKey = "STANDIN-LICENSE-0001"
        UpdateXmlGeneralData()
        ' SettingsFile finds the single *Data.xml under the config folder; neither the password
        ' nor the key may appear in it as typed.
        Dim text As String = File.ReadAllText(SettingsFile)
        Assert.DoesNotContain("StandIn-Pass1", text)
        Assert.DoesNotContain("STANDIN-LICENSE-0001", text)

        ' The three values are blanked so the read below must bring them back from the file, which
        ' shows the stored form turns back into the typed text.
        gblAvalaraKey = ""
        gblAvalaraPassword = ""
        gblAvalaraSecurityMethod = ""
        ReadXMLGeneralData()
        Assert.Equal("STANDIN-LICENSE-0001", gblAvalaraKey)
        Assert.Equal("StandIn-Pass1", gblAvalaraPassword)
        Assert.Equal("AccountKey", gblAvalaraSecurityMethod)
        Assert.Equal("2000100", gblAvalaraAccount)
    End Sub

    <Fact>
    Public Sub TestConnectionShowsTheAccountAndRefusesAWrongPassword()
        Settings()
        ' wrongShown starts True, so the False checked later can only come from reading the group
        ' box after the second test.
        Dim account As String = Nothing, wrongShown As Boolean = True
        ' One step does the whole exchange: a good test connection, then a wrong password typed
        ' after Edit and committed with Leave as when the user tabs away, then a second test.
        [When](Of formConfiguration)(Sub(f)
                                         ' Index 1 is the second tab of TabControl1, the one that
                                         ' holds the Conn_ controls.
                                         f.TabControl1.SelectedIndex = 1
                                         Raise(f.Conn_Button_TestConnection, "Click")
                                         account = f.Conn_Account_Label_AccountName.Text
                                         Raise(f.Conn_Security_Button_Edit, "Click")
                                         f.Conn_Security_Textbox_Password.Text = "wrong"
                                         Raise(f.Conn_Security_Textbox_Password, "Leave")
                                         Raise(f.Conn_Button_TestConnection, "Click")
                                         ' A refused login leaves the account group box hidden.
                                         wrongShown = f.Conn_GroupBox_Account.Visible
                                         f.Close()
                                     End Sub)
        Run(Function() New formConfiguration)
        Assert.Equal("Stand-in Test Account", account)
        Assert.False(wrongShown)
        ' The failed query shows up in Messages, where Tick notes each message box by its text and
        ' each frmAvaTaxError that no step waits for by its title.
        Assert.Contains(Messages, Function(m) m.StartsWith("Query Accounts"))
    End Sub

    <Fact>
    Public Sub CompanyIsFoundPickedAndItsCodeLookedUp()
        Settings()
        Dim name As String = Nothing
        ' Steps are queued in the order the dialogs open: the click on Select Company shows
        ' frmSelectSage50Company modally and the timer keeps ticking inside it, so the next queued
        ' steps run there before the click returns and the name label is read.
        [When](Of formConfiguration)(Sub(f)
                                         Raise(f.Sage_Button_SelectCompany, "Click")
                                         name = f.Sage_Label_CompanyName.Text
                                         Raise(f.Sage_Button_ShowCompanies, "Click")
                                         f.Close()
                                     End Sub)
        ' Find opens frmSelectPeachtreeDatabase, where the extra companies are listed and the
        ' fixture's registered company is picked by its name before Exit.
        [When](Of frmSelectSage50Company)(Sub(f) Raise(f.btnFind, "Click"))
        [When](Of frmSelectPeachtreeDatabase)(Sub(f)
                                                  Raise(f.btnAdditionalCompanies, "Click")
                                                  f.lvPreviousCompanies.Items.Cast(Of ListViewItem).First(Function(i) i.Text = company.Name).Selected = True
                                                  Raise(f.btnExit, "Click")
                                              End Sub)
        ' Show Companies lists the account's company codes; picking BELLWOOD and OK is the last
        ' step, after which the outer step closes the configuration.
        [When](Of frmAvaTaxCompanyCodes)(Sub(f)
                                             f.ListView_CompanyCode.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "BELLWOOD").Selected = True
                                             Raise(f.btnOK, "Click")
                                         End Sub)
        Licensed(Sub() Run(Function() New formConfiguration))
        Assert.Equal(company.Name, name)
        Assert.Equal(102, gblSage50CompanyID)
        ' The choice is saved straight away: the settings file holds the code and a path that
        ' begins with the company folder.
        Dim text As String = File.ReadAllText(SettingsFile)
        Assert.Contains("<Code>BELLWOOD</Code>", text)
        Assert.Contains("<Path>" & company.Folder, text)
    End Sub

    <Fact>
    Public Sub CredentialsSetInConfigurationReachTheSharedClient()
        ' Settings saves the good password and the wrong one is then saved over it, so formMain
        ' starts from a file holding the wrong password.
        Settings(CompanyFolder:=company.Folder, CompanyCode:="BELLWOOD")
        gblAvalaraPassword = "wrong"
        UpdateXmlGeneralData()
        Dim idBeforeClose As Integer = 0
        ' PerformClick opens formConfiguration from the menu while formMain's step waits, so
        ' formMain closes only after the configuration step is done.
        [When](Of formMain)(Sub(f)
                                f.ToolStrip_MenuItem_Configuration.PerformClick()
                                f.Close()
                            End Sub)
        [When](Of formConfiguration)(Sub(f)
                                         ' The good password is typed and committed by the box's
                                         ' Leave, as the user leaving the field would.
                                         Raise(f.Conn_Security_Button_Edit, "Click")
                                         f.Conn_Security_Textbox_Password.Text = "StandIn-Pass1"
                                         Raise(f.Conn_Security_Textbox_Password, "Leave")
                                         ' The id is zeroed just before the company code box's
                                         ' Leave and read right after it, so a nonzero id can only
                                         ' come from a lookup that ran after the password change.
                                         gblSage50CompanyID = 0
                                         Raise(f.Sage_TextBox_CompanyCode, "Leave")
                                         ' The id is read inside the step, before Close, so
                                         ' nothing the dialog does while closing can change what
                                         ' is checked.
                                         idBeforeClose = gblSage50CompanyID
                                         f.Close()
                                     End Sub)
        Licensed(Sub() Run(Function() New formMain))
        Assert.Equal(102, idBeforeClose)
    End Sub

    ''' <summary>
    ''' The drive "/" lists its folders; the company chosen in the folder tree is taken, with the
    ''' version text read from its folder, whose name has lower-case letters.
    ''' </summary>
    <Fact>
    Public Sub CompanyIsChosenInTheFolderTreeWithItsVersion()
        ' Settings without a folder leaves no company selected, so the name and version labels can
        ' only show what the folder tree picks.
        Settings()
        Dim shown As String() = Nothing
        [When](Of formConfiguration)(Sub(f)
                                         Raise(f.Sage_Button_SelectCompany, "Click")
                                         shown = {f.Sage_Label_CompanyName.Text, f.Sage_Label_Version.Text}
                                         f.Close()
                                     End Sub)
        [When](Of frmSelectSage50Company)(Sub(f)
                                              ' The drive list's entry for the root starts with
                                              ' "/" and two spaces; choosing it fills
                                              ' tvDirectories with its root node.
                                              f.cbDrives.SelectedItem = f.cbDrives.Items.Cast(Of String).First(Function(d) d.StartsWith("/  "))
                                              Dim node As TreeNode = f.tvDirectories.Nodes(0)
                                              ' Place.Root is walked one folder name at a time
                                              ' from the root node, each node expanded before its
                                              ' child of that name is looked up, as a user opening
                                              ' the folders would.
                                              For Each folder In Place.Root.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)
                                                  node.Expand()
                                                  node = node.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = folder)
                                              Next
                                              f.tvDirectories.SelectedNode = node
                                              ' lvCompanies shows the company name in its second
                                              ' column; the row is selected and the list clicked
                                              ' before OK, so the dialog sees the choice as a
                                              ' user's click.
                                              f.lvCompanies.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = company.Name).Selected = True
                                              Raise(f.lvCompanies, "Click")
                                              Raise(f.btnOK, "Click")
                                          End Sub)
        Licensed(Sub() Run(Function() New formConfiguration))
        Assert.Equal({company.Name, "Accounting 2020"}, shown)
    End Sub

    <Fact>
    Public Sub AccountDataAndAuditLogAreShown()
        ' Query Accounts and Show Event Log each put their result up in a message box; Tick
        ' records the text and closes the box, so the assertions read Messages after Run.
        Settings()
        [When](Of formConfiguration)(Sub(f)
                                         Raise(f.Sage_Button_QueryAccounts, "Click")
                                         Raise(f.btnShowEventLog, "Click")
                                         f.Close()
                                     End Sub)
        Run(Function() New formConfiguration)
        ' One message starts with the account's name line, and the audit log message starts with a
        ' Transaction ID line.
        Assert.Contains(Messages, Function(m) m.StartsWith("Name:  Stand-in Test Account"))
        Assert.Contains(Messages, Function(m) m.StartsWith("Transaction ID:"))
    End Sub

    <Fact>
    Public Sub ItemsAndShipMethodsAreSynchronisedAndMapped()
        Settings(CompanyFolder:=company.Folder, CompanyCode:="BELLWOOD")
        ' The mapping file is read and item I3 added to the books first, so the synchronise below
        ' meets an item with no mapping; both need the library registered.
        Licensed(Sub()
                     ReadXMLItemTaxCodes()
                     company.Insert("LINEITEM.DAT", New PawCom2.LineItems, {"ItemID", "I3"})
                 End Sub)
        [When](Of formConfiguration)(Sub(f)
                                         ' Tab index 2 holds the TaxCodes_ controls; Enter is
                                         ' raised by hand, as a user entering the tab would,
                                         ' before Synchronize lists the items and ship methods.
                                         f.TabControl1.SelectedIndex = 2
                                         Raise(f.TaxCodes_TabPage, "Enter")
                                         Raise(f.TaxCodes_Button_Synchronize, "Click")
                                         ' Each row click opens a picker answered by the next
                                         ' queued step: I3 gets BW-TOOLS, Courier gets FR020000,
                                         ' and the second click on I3 checks that the picker opens
                                         ' with the saved BW-TOOLS already selected.
                                         ClickRow(f.TaxCodes_ListView_ItemCodes, "I3")
                                         ClickRow(f.TaxCodes_ListView_ShipOptions, "Courier")
                                         ClickRow(f.TaxCodes_ListView_ItemCodes, "I3")
                                         f.Close()
                                     End Sub)
        [When](Of frmItemTaxCode)(Sub(f)
                                      f.lvItemTaxCode.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "BW-TOOLS").Selected = True
                                      Raise(f.buttonOK, "Click")
                                  End Sub)
        [When](Of frmShipOption)(Sub(f)
                                     f.lvShipOption.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "FR020000").Selected = True
                                     Raise(f.buttonOK, "Click")
                                 End Sub)
        Dim preselected As String = Nothing
        [When](Of frmItemTaxCode)(Sub(f)
                                      preselected = f.lvItemTaxCode.SelectedItems(0).Text
                                      Raise(f.buttonOK, "Click")
                                  End Sub)
        Licensed(Sub() Run(Function() New formConfiguration))
        Assert.Equal("BW-TOOLS", preselected)
        ' Both mappings are written to XML files in the company folder, one for items and one for
        ' ship methods.
        Assert.Contains("<ItemID>I3</ItemID><TaxCode>BW-TOOLS</TaxCode>", File.ReadAllText(Path.Combine(company.Folder, "AvaTaxItemTaxCodes.xml")))
        Assert.Contains(">Courier</ShipMethod><TaxCode xmlns=""FR020000"">FR020000</TaxCode>", File.ReadAllText(Path.Combine(company.Folder, "AvaTaxShipOptions.xml")))
    End Sub

    <Fact>
    Public Sub CustomerEntityUseCodeIsSaved()
        Settings(CompanyFolder:=company.Folder, CompanyCode:="BELLWOOD")
        [When](Of formConfiguration)(Sub(f)
                                         ' Tab index 3 holds the entity use code controls; after
                                         ' Enter and the customer synchronise, clicking C2 opens
                                         ' frmCustomerEntityUseCode.
                                         f.TabControl1.SelectedIndex = 3
                                         Raise(f.EntityUseCodes_TabPage, "Enter")
                                         Raise(f.EntityUseCodes_Button_CustomerSynchronize, "Click")
                                         ClickRow(f.EntityUseCodes_ListView_Customers, "C2")
                                         f.Close()
                                     End Sub)
        [When](Of frmCustomerEntityUseCode)(Sub(f)
                                                f.lvEntityUseCode.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "G").Selected = True
                                                Raise(f.buttonOK, "Click")
                                            End Sub)
        Licensed(Sub() Run(Function() New formConfiguration))
        ' The saved record holds the customer, the chosen code and the description the picker
        ' pairs with it.
        Assert.Contains("<CustomerID>C2</CustomerID><EntityUseCode>G</EntityUseCode><CodeDescription>Resale</CodeDescription>", File.ReadAllText(Path.Combine(company.Folder, "AvaTaxCustomerEntityUseCodes.xml")))
    End Sub

    <Fact>
    Public Sub OptionsAreSavedAndTheEventLogListsAndClears()
        Settings()
        ' left starts at -1, so the zero checked later must have been read after Clear Log.
        Dim listed As New List(Of String), left As Integer = -1
        [When](Of formConfiguration)(Sub(f)
                                         ' A click ticks the unticked boxes, as the user's does.
                                         Raise(f.Options_CheckBox_EnableLogging, "Click")
                                         Raise(f.Options_CheckBox_AlwaysVerifyAddress, "Click")
                                         ' With logging just ticked, a test connection writes the
                                         ' "Testing Connection started" entry that the event log
                                         ' step later finds.
                                         Raise(f.Conn_Button_TestConnection, "Click")
                                         f.Close()
                                     End Sub)
        ' This Run must finish and clear its steps before the frmEventLog step is queued, since
        ' Run fails on any step left over and Tick only ever looks at the first one.
        Run(Function() New formConfiguration)
        ' The Options tab's Show Event Log button opens frmEventLog modeless; here it is shown modally,
        ' and closed once its modal loop runs.
        [When](Of frmEventLog)(Sub(log)
                                   ' Column 3 of each row holds the entry's message text.
                                   listed.AddRange(log.ListView_EventLog.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(3).Text))
                                   Raise(log.Button_ClearLog, "Click")
                                   ' Clear Log is checked against gblLocalEventLog itself, not
                                   ' against the list view.
                                   left = gblLocalEventLog.Entries.Count
                                   log.BeginInvoke(New Action(AddressOf log.Close))
                               End Sub)
        Run(Function() New frmEventLog)
        Assert.Contains(listed, Function(m) m.StartsWith("Testing Connection started"))
        Assert.Equal(0, left)
        ' The flag is set false in memory, so only ReadXMLGeneralData can make it true again from
        ' the saved options.
        gblEventLogging = False
        ReadXMLGeneralData()
        Assert.True(gblEventLogging)
        ' AlwaysValidateAddress lives in the user settings rather than the XML, so they are
        ' reloaded from disk to see what the dialog saved.
        AvaTax_for_Sage_50.My.MySettings.Default.Reload()
        Assert.True(AvaTax_for_Sage_50.My.MySettings.Default.AlwaysValidateAddress)
    End Sub

    <Fact>
    Public Sub ServiceErrorIsShownWithItsDetails()
        ' Settings saves a wrong password, so the account query is refused.
        Settings(Password:="wrong")
        Dim title As String = Nothing, number As String = Nothing, message As String = Nothing
        [When](Of formConfiguration)(Sub(f)
                                         Raise(f.Sage_Button_QueryAccounts, "Click")
                                         f.Close()
                                     End Sub)
        ' Because a step waits for frmAvaTaxError, Tick runs this step instead of noting and
        ' closing the dialog; the labels are read before ButtonClose shuts it.
        [When](Of frmAvaTaxError)(Sub(f)
                                      title = f.LabelTitle.Text
                                      number = f.LabelNumber.Text
                                      message = f.LabelMessage.Text
                                      Raise(f.ButtonClose, "Click")
                                  End Sub)
        Run(Function() New formConfiguration)
        ' The title starts with the action name and " : ", and the number label shows an error
        ' number holding a digit from 1 to 9.
        Assert.StartsWith("Query Accounts : ", title)
        Assert.Matches("AvaTax Error Number [1-9]", number)
        Assert.NotEqual("", message)
    End Sub

End Class
