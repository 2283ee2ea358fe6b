' Drives the configuration form's Tax Codes, Entity Use Codes, Address, Options and About tabs.
' Item tax codes and customer entity/use codes are held in global arrays, each with its own record
' count. The synchronize handlers reconcile those arrays with the lists from
' AccountingSoftwareRoutines, save them through the XML update routines and redraw them with the
' Fill methods. Clicking a list row maps it back to an array slot, stores that slot in a shared
' selection global and opens a modal editor, after which the list is redrawn. Tax codes come from
' the AvaTax REST client and are copied into a global table of active codes.
Imports Avalara.AvaTax.RestClient
Partial Public Class formConfiguration
    Inherits System.Windows.Forms.Form

#Region "Tax Codes"
    ''' <summary>
    ''' Reconciles gblItemTaxCodes with the result of GetSage50LineItems in two passes. The first
    ''' pass compacts the array in place, keeping only records still backed by an active item. The
    ''' second pass appends every item that has no record. The result is saved with
    ''' UpdateXmlItemTaxCodes and redrawn with FillItemCodes.
    ''' </summary>
    Private Sub TaxCodes_Button_Synchronize_Click(sender As Object, e As EventArgs) Handles TaxCodes_Button_Synchronize.Click
        Dim acctSoftware As New AccountingSoftwareRoutines
        Dim sage50LineItems As New List(Of Sage50LineItemModel)

        Try
            sage50LineItems = acctSoftware.GetSage50LineItems()
        Catch ex As Exception
            MsgBox("Error syncronizing tax codes: " & vbCrLf & ex.Message)
        End Try

        ' If the fetch throws, the list keeps its empty initial value, so this check ends the
        ' handler and the existing records stay unchanged. The wait cursor is set only when there
        ' is work to do.
        If sage50LineItems.Count = 0 Then
            Exit Sub
        Else
            Me.Cursor = Cursors.WaitCursor
        End If

        ' j is the write position of the compaction. Because j never passes i, copying slot i into
        ' slot j never overwrites a record that has not been read yet. Example: records A, B, C
        ' with item A active and item C inactive keep only A, so the count drops from 3 to 1.
        Dim j As Integer = 0
        Dim k As Integer = 0

        'First update/delete the existing item-tax codes

        For i As Integer = 0 To gblNumberOfItemTaxCodeRecords - 1

            ' A record with no ItemID is carried over without searching the line items.
            If gblItemTaxCodes(i).ItemID Is Nothing Then
                gblItemTaxCodes(j) = gblItemTaxCodes(i)
                j = j + 1
                Continue For
            Else
                For k = 0 To sage50LineItems.Count - 1
                    ' A match on an inactive item drops the record by leaving j unchanged. A
                    ' record with no matching item is also dropped, because the inner loop ends
                    ' without copying it.
                    If gblItemTaxCodes(i).ItemID = sage50LineItems(k).ItemID Then
                        If sage50LineItems(k).Inactive = True Then
                            Exit For
                        Else
                            gblItemTaxCodes(j) = gblItemTaxCodes(i)
                            j = j + 1
                            Exit For
                        End If
                    End If

                Next
            End If

        Next

        ' Only the count shrinks, and slots from j onward are not cleared. Every reader therefore
        ' has to stop at gblNumberOfItemTaxCodeRecords.
        gblNumberOfItemTaxCodeRecords = j

        'Then add any brand new item-tax codes

        For i As Integer = 0 To sage50LineItems.Count - 1
            ' A linear search of the kept records runs for each line item.
            Dim itemTaxCodeFound As Boolean = False
            For j = 0 To gblNumberOfItemTaxCodeRecords - 1
                If gblItemTaxCodes(j).ItemID = sage50LineItems(i).ItemID Then
                    itemTaxCodeFound = True
                    Exit For
                End If
            Next
            If itemTaxCodeFound = False Then
                gblNumberOfItemTaxCodeRecords += 1
                ' j is set to the new last slot, since it was used as the search loop variable
                ' just above.
                j = gblNumberOfItemTaxCodeRecords - 1
                ' The array grows by exactly one slot for each missing item, and the new record
                ' gets an empty TaxCode.
                ReDim Preserve gblItemTaxCodes(j)
                gblItemTaxCodes(j).ItemID = sage50LineItems(i).ItemID
                gblItemTaxCodes(j).TaxCode = ""
            End If
        Next

        'And finally do the global and XML update

        UpdateXmlItemTaxCodes()
        ' The list is redrawn from the array after it has been saved.
        FillItemCodes()
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' The list is sorted ascending, so the clicked row index need not match the array slot. The
    ''' row's ItemID text is looked up in gblItemTaxCodes, and the matching slot replaces the row
    ''' index in gblSelectedItemTaxCode before the dialog opens.
    ''' </summary>
    Private Sub TaxCodes_ListView_ItemCodes_Click(sender As Object, e As EventArgs) Handles TaxCodes_ListView_ItemCodes.Click

        Dim itemid As String
        Dim selectedRecord As Integer = Me.TaxCodes_ListView_ItemCodes.SelectedIndices(0)

        gblSelectedItemTaxCode = selectedRecord.ToString

        itemid = Me.TaxCodes_ListView_ItemCodes.SelectedItems.Item(0).Text

        For i As Integer = 0 To gblNumberOfItemTaxCodeRecords - 1
            If itemid = gblItemTaxCodes(i).ItemID Then
                gblSelectedItemTaxCode = i
                ' ShowDialog blocks until the editor closes, so FillItemCodes then shows any
                ' change made in it.
                frmItemTaxCode.ShowDialog()
                FillItemCodes()
                Return
            End If
        Next
        ' Reached only when no record within the current count has that ItemID.
        MsgBox("Could not find item " & itemid)
    End Sub
    ''' <summary>
    ''' Stores the selected row position as text in gblSelectedShipOption. The ship option list is
    ''' never re-sorted, so its rows follow the order of the non-empty gblShipOptions slots.
    ''' </summary>
    Private Sub TaxCodes_ListView_ShipOptions_Click(sender As Object, e As EventArgs) Handles TaxCodes_ListView_ShipOptions.Click
        gblSelectedShipOption = Me.TaxCodes_ListView_ShipOptions.SelectedIndices(0).ToString
        frmShipOption.ShowDialog()
        FillShipOptions()
    End Sub
    ''' <summary>
    ''' TaxCodesTabLoaded limits the loading to the first entry into the tab. UpdateTaxCodes fills
    ''' both lists itself when its fetch succeeds; the explicit fills still populate them when it
    ''' returns early. The flag is set even if the fetch failed, so later entries do not retry.
    ''' </summary>
    Private Sub TaxCodes_TabPage_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TaxCodes_TabPage.Enter
        If TaxCodesTabLoaded = False Then
            UpdateTaxCodes()
            FillShipOptions()
            FillItemCodes()
            TaxCodesTabLoaded = True
            Me.Refresh()
        End If
    End Sub
#End Region

#Region "Entity Use Codes"
    ''' <summary>
    ''' Applies the same two-pass reconciliation as the tax code synchronize, here to gblCustomers
    ''' and GetSage50Customers. New customers get an empty EntityUseCode and CodeDescription. Unlike
    ''' the tax code handler, it sets the wait cursor first and restores it on each early exit.
    ''' </summary>
    Private Sub EntityUseCodes_Button_CustomerSynchronize_Click(sender As Object, e As EventArgs) Handles EntityUseCodes_Button_CustomerSynchronize.Click
        Me.Cursor = Cursors.WaitCursor
        Dim acctSoftware As New AccountingSoftwareRoutines
        Dim sage50Customers As New List(Of Sage50CustomerModel)

        Try
            sage50Customers = acctSoftware.GetSage50Customers()
        Catch ex As Exception
            MsgBox("Customer Synchronization failed: " & ex.Message)
            Me.Cursor = Cursors.Default
            Return
        End Try

        'Write-back changes to Global array and XML file

        If sage50Customers.Count = 0 Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim j As Integer = 0
        Dim k As Integer = 0

        'First update/delete the existing customer-use codes

        For i As Integer = 0 To gblNumberOfCustomerRecords - 1

            ' An entry without a CustomerID is carried over unchanged.
            If gblCustomers(i).CustomerID Is Nothing Then
                gblCustomers(j) = gblCustomers(i)
                j = j + 1
                Continue For
            Else
                For k = 0 To sage50Customers.Count - 1
                    If gblCustomers(i).CustomerID = sage50Customers(k).CustomerID Then
                        ' Inactive or unmatched customers are dropped by not advancing j.
                        If sage50Customers(k).Inactive = True Then
                            Exit For
                        Else
                            gblCustomers(j) = gblCustomers(i)
                            j = j + 1
                            Exit For
                        End If
                    End If
                Next
            End If
        Next

        gblNumberOfCustomerRecords = j

        'Then add any brand new customer-tax codes

        For i As Integer = 0 To sage50Customers.Count - 1
            Dim entityUseCodeFound As Boolean = False
            For j = 0 To gblNumberOfCustomerRecords - 1
                If gblCustomers(j).CustomerID = sage50Customers(i).CustomerID Then
                    entityUseCodeFound = True
                    Exit For
                End If
            Next
            If entityUseCodeFound = False Then
                gblNumberOfCustomerRecords += 1
                j = gblNumberOfCustomerRecords - 1
                ' The array grows by one slot for each new customer.
                ReDim Preserve gblCustomers(j)
                gblCustomers(j).CustomerID = sage50Customers(i).CustomerID
                gblCustomers(j).EntityUseCode = ""
                gblCustomers(j).CodeDescription = ""
            End If
        Next

        'And finally do the global and XML update

        UpdateXmlCustomerEntityUseCodes()
        FillCustomerEntityUseCodes()
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' The clicked row's first-column text is the CustomerID. Matching it against gblCustomers
    ''' gives the array slot to store in gblSelectedCustomer, because the ascending sort makes row
    ''' and slot positions differ.
    ''' </summary>
    Private Sub EntityUseCodes_ListView_Customers_Click(sender As Object, e As EventArgs) Handles EntityUseCodes_ListView_Customers.Click
        Dim CustomerID As String
        Dim selectedRecord As Integer = Me.EntityUseCodes_ListView_Customers.SelectedIndices(0)

        gblSelectedCustomer = selectedRecord.ToString
        CustomerID = Me.EntityUseCodes_ListView_Customers.Items(gblSelectedCustomer).Text
        For i As Integer = 0 To gblNumberOfCustomerRecords - 1
            If CustomerID = gblCustomers(i).CustomerID Then
                gblSelectedCustomer = i
                frmCustomerEntityUseCode.ShowDialog()
                FillCustomerEntityUseCodes()
                Return
            End If
        Next
        ' Shown when the ID is not among the first gblNumberOfCustomerRecords entries.
        MsgBox("Could not find customer" & CustomerID)
    End Sub
    ''' <summary>
    ''' CustomerTabLoaded makes the list fill only on the first entry into the tab. After that, the
    ''' synchronize and click handlers redraw it.
    ''' </summary>
    Private Sub EntityUseCodes_TabPage_Enter(sender As Object, e As EventArgs) Handles EntityUseCodes_TabPage.Enter
        If CustomerTabLoaded = False Then
            FillCustomerEntityUseCodes()
            CustomerTabLoaded = True
            Me.Refresh()
        End If

    End Sub
#End Region

#Region "Address Validation"
    ''' <summary>
    ''' Each address button opens a new dialog instance modally, with this form set as its Owner.
    ''' </summary>
    Private Sub Address_Button_Company_Click(sender As Object, e As EventArgs) Handles Address_Button_Company.Click
        Dim validate = New frmValidateCompanyAddress

        validate.Owner = Me
        validate.ShowDialog()


    End Sub
    Private Sub Address_Button_Customer_Click(sender As Object, e As EventArgs) Handles Address_Button_Customer.Click
        Dim validate = New frmValidateCustomerAddress

        validate.Owner = Me
        validate.ShowDialog()

    End Sub
    Private Sub Address_Button_Vendor_Click(sender As Object, e As EventArgs) Handles Address_Button_Vendor.Click
        Dim validate = New frmValidateVendorAddress

        validate.Owner = Me
        validate.ShowDialog()
    End Sub
    ''' <summary>
    ''' Updates both the global and the user setting, but does not call My.Settings.Save, unlike the
    ''' AlwaysVerifyAddress handler.
    ''' </summary>
    Private Sub Address_CheckBox_ReturnAddressInUppercase_CheckedChanged(sender As Object, e As EventArgs) Handles Address_CheckBox_ReturnAddressInUppercase.CheckedChanged
        gblReturnAddressInUppercase = Address_CheckBox_ReturnAddressInUppercase.Checked
        My.Settings.ReturnResultsInUpperCase = Address_CheckBox_ReturnAddressInUppercase.Checked
    End Sub

#End Region

#Region "Options"
    ''' <summary>
    ''' Show is modeless, so each click opens another event log window alongside this form.
    ''' </summary>
    Private Sub Options_Button_ShowEventLog_Click(sender As Object, e As EventArgs) Handles Options_Button_ShowEventLog.Click
        Dim pgm As New frmEventLog
        pgm.Show()
    End Sub
    ''' <summary>
    ''' Handled on Click rather than CheckedChanged, so the tab's Enter handler can set Checked
    ''' without saving. By the time Click fires, the check box has already toggled.
    ''' </summary>
    Private Sub Options_CheckBox_AlwaysVerifyAddress_Click(sender As Object, e As EventArgs) Handles Options_CheckBox_AlwaysVerifyAddress.Click
        My.Settings.AlwaysValidateAddress = Options_CheckBox_AlwaysVerifyAddress.Checked
        My.Settings.Save()
    End Sub
    ''' <summary>
    ''' Saved with the other general data through UpdateXmlGeneralData rather than in user settings.
    ''' </summary>
    Private Sub Options_CheckBox_DisableWarningMessages_Click(sender As Object, e As EventArgs) Handles Options_CheckBox_DisableWarningMessages.Click
        gblDisableWarningMessages = Options_CheckBox_DisableWarningMessages.Checked
        UpdateXmlGeneralData()
    End Sub
    Private Sub Options_CheckBox_EnableLogging_Click(sender As Object, e As EventArgs) Handles Options_CheckBox_EnableLogging.Click
        gblEventLogging = Options_CheckBox_EnableLogging.Checked
        UpdateXmlGeneralData()
    End Sub
    Private Sub Options_ComboBox_DefaultTransactionDateRange_SelectedValueChanged(sender As Object, e As EventArgs) Handles Options_ComboBox_DefaultTransactionDateRange.SelectedValueChanged

        ' Loading prevents a save while the combo box is being populated. A failed save is
        ' ignored.
        If Loading = False Then
            Try
                My.Settings.DefaultTransactionDateRange = Options_ComboBox_DefaultTransactionDateRange.Text
                My.Settings.Save()
            Catch ex As Exception

            End Try

        End If


    End Sub
    ''' <summary>
    ''' Runs on every entry into the tab. It resets RequestTimeoutChanged and reloads two check
    ''' boxes from their stored values; these assignments save nothing, since the save handlers
    ''' listen to Click.
    ''' </summary>
    Private Sub Options_TabPage_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Options_TabPage.Enter
        RequestTimeoutChanged = False

        Options_CheckBox_DisableWarningMessages.Checked = gblDisableWarningMessages
        Options_CheckBox_AlwaysVerifyAddress.Checked = My.Settings.AlwaysValidateAddress

        Me.Refresh()
    End Sub

#End Region

#Region "About"
    ''' <summary>
    ''' Each link handler marks its link visited and passes the target to Process.Start, which hands
    ''' it to the shell. Any failure is reported in a message box.
    ''' </summary>
    Private Sub About_LinkLabel_HelpCenter_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles About_LinkLabel_HelpCenter.LinkClicked
        About_LinkLabel_HelpCenter.LinkVisited = True

        Try
            Process.Start("http://help.avalara.com/?cid=LP-126")
        Catch ex As Exception
            MsgBox("Link label error:" & vbCrLf & ex.Message)
        End Try
    End Sub
    Private Sub About_LinkLabel_Publisher_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles About_LinkLabel_Publisher.LinkClicked
        About_LinkLabel_Publisher.LinkVisited = True

        Try
            Process.Start("http://www.Avalara.com")
        Catch ex As Exception
            MsgBox("Link label error:" & vbCrLf & ex.Message)
        End Try
    End Sub
    Private Sub About_LinkLabel_SupportInfo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles About_LinkLabel_SupportInfo.LinkClicked
        About_LinkLabel_SupportInfo.LinkVisited = True

        Try
            Process.Start("http://help.avalara.com/?cid=LP-193")
        Catch ex As Exception
            MsgBox("Link label error:" & vbCrLf & ex.Message)
        End Try
    End Sub
    Private Sub About_LinkLabel_TechSupport_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles About_LinkLabel_TechSupport.LinkClicked
        About_LinkLabel_TechSupport.LinkVisited = True

        Try
            Process.Start("mailto:support@avalara.com")
        Catch ex As Exception
            MsgBox("Link label error:" & vbCrLf & ex.Message)
        End Try
    End Sub
    Private Sub About_LinkLabel_Updates_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles About_LinkLabel_Updates.LinkClicked
        About_LinkLabel_Updates.LinkVisited = True

        Try
            Process.Start("http://product-updates.example")
        Catch ex As Exception
            MsgBox("Link label error:" & vbCrLf & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The title is rebuilt from gblPluginVersion on each click of the tab page.
    ''' </summary>
    Private Sub About_TabPage_Click(sender As Object, e As EventArgs) Handles About_TabPage.Click
        About_Label_AppName.Text = "AvaTax for Sage50, version " & gblPluginVersion
    End Sub
#End Region

    ''' <summary>
    ''' Blanks the three status labels.
    ''' </summary>
    Private Sub ClearStatus()
        Label_Status_1.Text = ""
        Label_Status_2.Text = ""
        Label_Status_3.Text = ""
    End Sub


    ''' <summary>
    ''' Rebuilds the customer list from the first gblNumberOfCustomerRecords entries. Sorting is off
    ''' while rows are added and switched to ascending at the end, so the list is sorted once. Each
    ''' row's Tag keeps its array slot. It is declared Friend so other forms in the assembly can
    ''' call it.
    ''' </summary>
    Friend Sub FillCustomerEntityUseCodes()

        With Me.EntityUseCodes_ListView_Customers
            .Visible = True
            .Items.Clear()

            .View = View.Details
            .Sorting = SortOrder.None
            .HeaderStyle = ColumnHeaderStyle.Clickable
            .FullRowSelect = True

            For i As Integer = 0 To gblNumberOfCustomerRecords - 1
                Try
                    Dim itm As ListViewItem = New ListViewItem(gblCustomers(i).CustomerID)
                    itm.SubItems.Add(gblCustomers(i).EntityUseCode)
                    itm.SubItems.Add(gblCustomers(i).CodeDescription)
                    itm.Tag = i
                    .Items.Add(itm)
                Catch ex As Exception
                    MsgBox("Error filling Customer Entity/Use Code list:" & vbCrLf & ex.Message)
                    Return
                End Try
            Next

            .Sorting = SortOrder.Ascending
        End With
    End Sub

    ''' <summary>
    ''' Performs the same rebuild for item tax codes, with ItemID and TaxCode columns and no per-row
    ''' error handling.
    ''' </summary>
    Friend Sub FillItemCodes()

        With Me.TaxCodes_ListView_ItemCodes
            .Visible = True
            .Items.Clear()

            .View = View.Details
            .Sorting = SortOrder.None
            .HeaderStyle = ColumnHeaderStyle.Clickable
            .FullRowSelect = True

            For i As Integer = 0 To gblNumberOfItemTaxCodeRecords - 1
                Dim itm As ListViewItem = New ListViewItem(gblItemTaxCodes(i).ItemID)
                itm.SubItems.Add(gblItemTaxCodes(i).TaxCode)
                itm.Tag = i
                .Items.Add(itm)
            Next

            .Sorting = SortOrder.Ascending
        End With
    End Sub

    ''' <summary>
    ''' Lists the ship methods in gblShipOptions slots 0 to 9 with their tax codes. Rows appear in
    ''' slot order, since sorting stays off. GetShipMethods is called before any slot is read.
    ''' </summary>
    Private Sub FillShipOptions()
        Dim shipCode As String = ""

        Dim sis As New AccountingSoftwareRoutines
        sis.GetShipMethods()

        With Me.TaxCodes_ListView_ShipOptions
            .Visible = True
            .Items.Clear()

            .View = View.Details
            .Sorting = SortOrder.None
            .HeaderStyle = ColumnHeaderStyle.Clickable
            .FullRowSelect = True

            For i As Int16 = 0 To 9
                Try
                    shipCode = gblShipOptions(i).ShipMethod
                    ' VB string equality treats Nothing as equal to "", so unset slots are skipped
                    ' as well.
                    If shipCode = "" Then Continue For

                    Dim itm As ListViewItem = New ListViewItem(shipCode)
                    itm.SubItems.Add(gblShipOptions(i).TaxCode)
                    itm.Tag = i
                    .Items.Add(itm)
                Catch ex As Exception
                    MsgBox("Error filling Ship Options at line " & i & ":" & vbCrLf & ex.Message)
                End Try
            Next

        End With
    End Sub

    ''' <summary>
    ''' Returns the general AvaTax tax codes followed by the codes for gblSage50CompanyID. Any
    ''' failure of the general request returns Nothing, which UpdateTaxCodes treats as a failed
    ''' fetch. A failure of the company request is only reported, and the general codes are still
    ''' returned. Inactive codes are included.
    ''' </summary>
    Private Function GetTaxCodes() As List(Of TaxCodeModel)
        Dim testAPIGeneral As FetchResult(Of TaxCodeModel) = Nothing
        Dim testAPICompany As FetchResult(Of TaxCodeModel) = Nothing

        'Get the list of active general Avatax codes

        Try
            ' Called with no filter, 0 for both numeric arguments, and ordered by id.
            testAPIGeneral = gblLocalClient.ListTaxCodes(Nothing, 0, 0, "id ASC")

            If testAPIGeneral Is Nothing Then Return Nothing
        Catch ex As Avalara.AvaTax.RestClient.AvaTaxError
            ShowAvataxError("Get Tax Codes", ex)
            Return Nothing
        Catch ex As Exception
            MsgBox("Error in FetTaxCodes:" & vbCrLf & ex.Message)
            Return Nothing
        End Try

        ' convert the ienumerable array to a list
        Dim testListGeneral As List(Of TaxCodeModel) = testAPIGeneral.value.ToList

        'Now add in the active Company codes

        Try
            testAPICompany = gblLocalClient.ListTaxCodesByCompany(CStr(gblSage50CompanyID), Nothing, Nothing, 0, 0, "id ASC")
            If Not testAPICompany Is Nothing Then
                Dim listCompany As List(Of TaxCodeModel) = testAPICompany.value.ToList()
                For Each c As TaxCodeModel In listCompany
                    testListGeneral.Add(c)
                Next

            End If
        Catch ex As Avalara.AvaTax.RestClient.AvaTaxError
            ShowAvataxError("Get Tax Codes", ex)
        Catch ex As Exception
            MsgBox("Error in FetTaxCodes:" & vbCrLf & ex.Message)
        End Try

        Return testListGeneral
    End Function
    ''' <summary>
    ''' Disables the credential fields again and masks the password with '*'.
    ''' </summary>
    Private Sub UnDoEditMode()
        Me.Conn_Security_Textbox_Username.Enabled = False
        Me.Conn_Security_Textbox_Password.Enabled = False
        Me.Conn_Security_Textbox_Password.PasswordChar = "*"
        Me.Conn_Security_TextBox_AccountID.Enabled = False
        Me.Conn_Security_TextBox_LicenseKey.Enabled = False
    End Sub
    ''' <summary>
    ''' Copies the company fields shown on the form into the company globals and reloads data for
    ''' that company. It then marks the matching gblCompanyLookup entry as selected, appending one
    ''' for a new path, and saves with UpdateXmlGeneralData.
    ''' </summary>
    Private Sub UpdateCompanyData()
        Dim companyFound As Boolean = False

        gblSage50CompanyName = Me.Sage_Label_CompanyName.Text
        gblSage50CompanyPath = Me.Sage_Label_CompanyPath.Text
        gblSage50CompanyCode = Me.Sage_TextBox_CompanyCode.Text
        gblSage50CompanyVersion = Me.Sage_Label_Version.Text

        ' These calls run only after the globals above hold the form's values.
        GetCompanyID()
        ReadXMLShipOptions()
        ReadXMLItemTaxCodes()

        'Update the CompanyLookup array

        If gblNumberOfCompanyLookupRecords > 0 Then
            ' Every entry whose CompanyPath equals the current path is selected and given the
            ' current code; all others are deselected.
            For i As Integer = 0 To gblNumberOfCompanyLookupRecords - 1
                If gblCompanyLookup(i).CompanyPath = gblSage50CompanyPath Then
                    gblCompanyLookup(i).Selected = True
                    gblCompanyLookup(i).CompanyCode = gblSage50CompanyCode
                    companyFound = True
                Else
                    gblCompanyLookup(i).Selected = False
                End If
            Next
        End If

        ' A new path is appended already selected, and the loop above has cleared the others. A
        ' blank path adds nothing. Example: entries with paths P1 and P2 and current path P3 end
        ' as three entries, with only the P3 entry selected.
        If companyFound = False And Me.Sage_Label_CompanyPath.Text <> "" Then
            gblNumberOfCompanyLookupRecords += 1
            Dim i As Integer = gblNumberOfCompanyLookupRecords - 1
            ReDim Preserve gblCompanyLookup(i)
            gblCompanyLookup(i).CompanyCode = gblSage50CompanyCode
            gblCompanyLookup(i).CompanyName = gblSage50CompanyName
            gblCompanyLookup(i).CompanyPath = gblSage50CompanyPath
            gblCompanyLookup(i).CompanyVersion = gblSage50CompanyVersion
            gblCompanyLookup(i).Selected = True
        End If

        UpdateXmlGeneralData()

    End Sub
    ''' <summary>
    ''' Rebuilds the global AvaTax tax code table from GetTaxCodes and redraws both tax code lists.
    ''' If the fetch returns Nothing, the previous table and lists are left unchanged.
    ''' </summary>
    Private Sub UpdateTaxCodes()
        Me.Cursor = Cursors.WaitCursor

        Dim taxCodeInfo As List(Of TaxCodeModel) = GetTaxCodes()
        If taxCodeInfo Is Nothing Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ReDim gblAvaTaxTaxCodes(0)
        Dim i As Integer = 0
        gblAvaTaxTaxCodes(0).TaxCode = ""
        gblAvaTaxTaxCodes(0).Description = "<no code>"
        For Each t As TaxCodeModel In taxCodeInfo
            If t.isActive Then
                i += 1
                ReDim Preserve gblAvaTaxTaxCodes(i)
                gblAvaTaxTaxCodes(i - 1).TaxCode = t.taxCode
                gblAvaTaxTaxCodes(i - 1).Description = t.description

            End If
        Next
        ' The count equals the number of active codes. For example, 5 fetched codes with 2
        ' inactive give a count of 3.
        gblNumberOfAvaTaxTaxCodeRecords = i

        ' The lists are redrawn only after the table has been rebuilt.
        FillShipOptions()
        FillItemCodes()
        Me.Cursor = Cursors.Default

    End Sub
End Class
