' Lets a user pick a Sage 50 customer, view one of its bill-to or ship-to addresses, resolve that
' address through the AvaTax client, and write either the typed or the resolved address back to
' Sage 50. The constructor makes sure a company is chosen and fills the customer list. Picking a
' customer loads its addresses into myCustomerAddresses and fills the address-type combo, and
' picking a combo entry copies that address into the text boxes. ValidateAddress fills the "valid"
' labels and enables the validated save only when the result fits. Both save handlers depend on
' myCustomerIndex and myCustomerAddresses, which are set by the last customer click.
Option Explicit On
Imports Avalara.AvaTax.RestClient

Public Class frmValidateCustomerAddress
    Dim myCustomers As New List(Of Sage50CustomerModel)
    ''' <summary>
    ''' Addresses of the selected customer, in the same order as cbAddressType: position 0 is "Bill
    ''' To" and position n is "Ship To n". The save handlers index this list by the combo's
    ''' SelectedIndex.
    ''' </summary>
    Dim myCustomerAddresses As New List(Of Sage50AddressModel)
    Dim ASR As New AccountingSoftwareRoutines
    ''' <summary>
    ''' Taken from the hidden Index column of the clicked row, and passed to ASR when saving.
    ''' </summary>
    Dim myCustomerIndex As Integer = 0
    Dim myAddressIndex As Integer = 0

    Public Sub New()
        InitializeComponent()
        ' An empty global path means no company is open yet, so the user is asked to pick one.
        ' Otherwise the stored company details are shown.
        If gblSage50CompanyPath = "" Then
            SelectCompany()
        Else
            lblCompanyName.Text = gblSage50CompanyName
            lblDataLocation.Text = gblSage50CompanyPath
            LblVersion.Text = gblSage50CompanyVersion
        End If

        ClearPTAddress()
        ClearValidAddress()
        ' Stays disabled until ValidateAddress returns a result whose lines fit Sage 50.
        AddressButtonSaveValidated.Enabled = False
        lblStatus.Text = ""
        Me.Refresh()

        ' Starts unchecked, so loading addresses does not call Avalara until the user opts in.
        cbAutovalidate.Checked = False

        FillCustomerList()

    End Sub

    Private Sub SelectCompany()
        Dim myFrm As New frmSelectSage50Company
        myFrm.ShowDialog()
        ' An empty CompanyPath means the dialog closed without a choice, so the globals and the
        ' list are left unchanged.
        If myFrm.CompanyPath <> "" Then
            gblSage50CompanyPath = myFrm.CompanyPath
            gblSage50CompanyName = myFrm.CompanyName
            Me.lblCompanyName.Text = gblSage50CompanyName
            Me.lblDataLocation.Text = gblSage50CompanyPath
            Me.Refresh()

            ClearPTAddress()
            ClearValidAddress()
            FillCustomerList()
        End If
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub FillCustomerList()
        Me.Cursor = Cursors.WaitCursor

        With lvCustomer
            ' ListView.Clear also removes the columns, which is why they are added again on every
            ' fill.
            .Clear()
            ' Zero width hides this column. The click handler reads it back as the item's Text to
            ' identify the customer to ASR.
            .Columns.Add("Index", 0, HorizontalAlignment.Left)
            .Columns.Add("CustomerID", 150, HorizontalAlignment.Left)
            .Columns.Add("BillTo Name", 200, HorizontalAlignment.Left)
        End With
        Dim customerList As List(Of Sage50CustomerModel)
        Try
            customerList = ASR.GetSage50Customers
            ' With no customers the list keeps only its headers.
            If customerList.Count = 0 Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            For Each foundCustomer In customerList
                Dim lvi = New ListViewItem(foundCustomer.Index)
                lvi.SubItems.Add(foundCustomer.CustomerID)
                lvi.SubItems.Add(foundCustomer.CustomerBillToName)
                lvCustomer.Items.Add(lvi)
            Next
        Catch ex As Exception
            MsgBox("Fill Customer List error:" & vbCrLf & ex.Message)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub lvCustomer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvCustomer.SelectedIndexChanged
        ' Forwarded so that keyboard selection changes also load addresses.
        lvCustomer_Click(sender, e)
    End Sub
    Private Sub lvCustomer_Click(sender As Object, e As EventArgs) Handles lvCustomer.Click
        Try
            ' SelectedIndexChanged also fires when the old item is deselected and nothing is
            ' selected. SelectedItems(0) then throws, and the handler leaves quietly. The Text is
            ' converted implicitly to Integer.
            myCustomerIndex = lvCustomer.SelectedItems(0).Text
        Catch ex As Exception
            Exit Sub
        End Try

        Me.Cursor = Cursors.WaitCursor
        ClearValidAddress()
        cbAddressType.Items.Clear()

        ' If Nothing comes back, the combo stays empty and the text boxes keep their previous
        ' contents.
        myCustomerAddresses = ASR.GetSage50CustomerAddresses(myCustomerIndex)

        If Not myCustomerAddresses Is Nothing Then

            ' Fills the text boxes before the combo exists. With cbAutovalidate checked, both this
            ' load and the one raised by SelectedIndex call ValidateAddress.
            LoadAddress(0)

            ' For three addresses this adds "Bill To", "Ship To 1" and "Ship To 2", so each combo
            ' position equals its list index.
            For AddressIndex = 0 To myCustomerAddresses.Count - 1
                If AddressIndex = 0 Then
                    cbAddressType.Items.Add("Bill To")
                    ' Setting SelectedIndex raises cbAddressType_SelectedIndexChanged, which clears
                    ' the validated fields and loads address 0 again.
                    cbAddressType.SelectedIndex = 0
                Else
                    cbAddressType.Items.Add("Ship To " & AddressIndex)
                End If
            Next

        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Copies list entry Index into the editable text boxes. Index must be a valid position in
    ''' myCustomerAddresses. The validated save is disabled because the labels no longer match what
    ''' is shown.
    ''' </summary>
    Private Sub LoadAddress(Index As Integer)
        tbPTName.Text = myCustomerAddresses.Item(Index).Name
        tbPTAddressLine1.Text = myCustomerAddresses.Item(Index).Address1
        tbPTAddressLine2.Text = myCustomerAddresses.Item(Index).Address2
        tbPTCity.Text = myCustomerAddresses.Item(Index).City
        tbPTState.Text = myCustomerAddresses.Item(Index).State
        tbPTZipcode.Text = myCustomerAddresses.Item(Index).Zipcode
        tbPTCountry.Text = myCustomerAddresses.Item(Index).Country
        tbPTTaxCode.Text = myCustomerAddresses.Item(Index).TaxCode
        AddressButtonSaveValidated.Enabled = False

        If cbAutovalidate.Checked = True Then
            ValidateAddress()
        End If

    End Sub

    Private Sub cbAddressType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbAddressType.SelectedIndexChanged
        ' Blanks the previous result and hides its coordinates before the newly selected entry is
        ' loaded.
        ClearValidatedData()
        LoadAddress(cbAddressType.SelectedIndex)
    End Sub

    Private Sub btnValidate_Click(sender As Object, e As EventArgs) Handles btnValidate.Click
        ValidateAddress()
    End Sub

    ''' <summary>
    ''' Sends the text-box address to the AvaTax client and shows the first resolved address in the
    ''' labels. Errors from the call itself are handled by the inner Try; errors while reading the
    ''' result fall to the outer Catch blocks. The cursor and status are reset on every path.
    ''' </summary>
    Private Sub ValidateAddress()
        Dim foundValidatedAddresses As New AddressResolutionModel

        Try
            ClearValidatedData()
            AddressButtonSaveValidated.Enabled = False

            Me.Cursor = Cursors.WaitCursor
            lblStatus.LinkColor = Color.Blue
            lblStatus.LinkBehavior = LinkBehavior.NeverUnderline
            lblStatus.Text = "Getting valid address from Avalara . . ."
            lblStatus.Refresh()

            ' Nullable because ResolveAddress takes a nullable TextCase. The global flag chooses
            ' upper or mixed case for the returned text.
            Dim myTextCase As TextCase?
            If gblReturnAddressInUppercase = True Then
                myTextCase = TextCase.Upper
            Else
                myTextCase = TextCase.Mixed
            End If

            Try
                foundValidatedAddresses = gblLocalClient.ResolveAddress(tbPTName.Text,
                                                                         tbPTAddressLine1.Text,
                                                                         tbPTAddressLine2.Text,
                                                                         tbPTCity.Text,
                                                                         tbPTState.Text,
                                                                         tbPTZipcode.Text,
                                                                         tbPTCountry.Text,
                                                                         myTextCase)
            Catch ex As AvaTaxError
                ' Only the first error detail is shown.
                MsgBox("AvaTax error validating address: " & ex.error.error.target & vbCrLf _
                                & ex.error.error.message & vbCrLf & vbCrLf _
                                & ex.error.error.details(0).description)
                ClearCoordinates()
                Me.Cursor = Cursors.Default
                lblStatus.Text = ""
                Exit Sub
            Catch ex As Exception
                MsgBox("ResolveAddress failed" & vbCrLf _
                    & ex.Message)
                ClearValidAddress()
                Me.Cursor = Cursors.Default
                lblStatus.Text = ""
                Exit Sub
            End Try

            ' Success needs a non-Nothing result with at least one validated address. Only the
            ' first one is used.
            If Not foundValidatedAddresses Is Nothing AndAlso foundValidatedAddresses.validatedAddresses.Count > 0 Then
                With foundValidatedAddresses.validatedAddresses(0)
                    ' Resolved line1 to line3 map back to Name, Address1 and Address2, mirroring
                    ' the order in which they were sent.
                    lblValidName.Text = .line1
                    lblValidAddressLine1.Text = .line2
                    lblValidAddressLine2.Text = .line3
                    lblValidCity.Text = .city
                    lblValidState.Text = .region
                    lblValidZipcode.Text = .postalCode
                    lblValidCountry.Text = .country
                    ' The tax code is not sent to Avalara. It is copied here so the validated save
                    ' keeps it.
                    lblValidTaxCode.Text = tbPTTaxCode.Text

                    If .line2.Length > 30 Then
                        lblStatus.LinkColor = Color.Red
                        lblStatus.Text = "Validated Address line 1 is too long for Sage50 by " & .line2.Length - 30 & " characters."
                        lblStatus.Refresh()
                        AddressButtonSaveValidated.Enabled = False
                    ElseIf .line3.Length > 30 Then
                        lblStatus.LinkColor = Color.Red
                        lblStatus.Text = "Validated Address line 2 is too long for Sage50 by " & .line3.Length - 30 & " characters."
                        lblStatus.Refresh()
                        AddressButtonSaveValidated.Enabled = False
                    Else
                        lblStatus.LinkColor = Color.Blue
                        lblStatus.Text = ""
                        AddressButtonSaveValidated.Enabled = True
                    End If

                End With
                ' Coordinates are shown only when an address was resolved.
                SetCoordinates(foundValidatedAddresses.coordinates.latitude, foundValidatedAddresses.coordinates.longitude)
            Else
                ClearValidAddress()
                lblStatus.LinkColor = Color.Red
                AddressButtonSaveValidated.Enabled = False
                ' With no address returned, each message's details are joined with line breaks and
                ' shown in red.
                Dim Msgs As String = ""
                For i = 0 To foundValidatedAddresses.messages.Count - 1
                    If i > 0 Then
                        Msgs += vbCrLf
                    End If
                    Msgs += foundValidatedAddresses.messages(i).details
                Next
                lblStatus.Text = Msgs
            End If

        Catch exA As AvaTaxError
            ClearCoordinates()
            MsgBox("btValidate_Click threw error:" & vbCrLf & exA.error.ToString)
            lblStatus.Text = ""
        Catch ex As Exception
            ClearCoordinates()
            MsgBox("btValidate_Click error: " & ex.Message & If(foundValidatedAddresses IsNot Nothing AndAlso foundValidatedAddresses.messages IsNot Nothing AndAlso foundValidatedAddresses.messages.Count > 0, vbCrLf & foundValidatedAddresses.messages(0).ToString, ""))
            lblStatus.Text = ""
        End Try

        Me.Cursor = Cursors.Default
        ' Returns focus to the customer list so keyboard navigation can continue.
        lvCustomer.Focus()

    End Sub

    ''' <summary>
    ''' Only hides the latitude and longitude labels; their text stays.
    ''' </summary>
    Private Sub ClearCoordinates()
        LblLatitudeTitle.Visible = False
        LblLatitudeValue.Visible = False
        lblLongitudeTitle.Visible = False
        lblLongitudeValue.Visible = False
    End Sub
    ''' <summary>
    ''' Calling ToString on a Nullable with no value gives an empty string, so missing coordinates
    ''' show blank.
    ''' </summary>
    Private Sub SetCoordinates(Latitude As Decimal?, Longitude As Decimal?)
        LblLatitudeTitle.Visible = True
        LblLatitudeValue.Visible = True
        LblLatitudeValue.Text = Latitude.ToString
        lblLongitudeTitle.Visible = True
        lblLongitudeValue.Visible = True
        lblLongitudeValue.Text = Longitude.ToString
    End Sub
    ''' <summary>
    ''' Like ClearValidAddress, but it also hides the coordinates.
    ''' </summary>
    Private Sub ClearValidatedData()
        lblValidName.Text = ""
        lblValidAddressLine1.Text = ""
        lblValidAddressLine2.Text = ""
        lblValidCity.Text = ""
        lblValidState.Text = ""
        lblValidZipcode.Text = ""
        lblValidCountry.Text = ""
        lblValidTaxCode.Text = ""
        ClearCoordinates()
    End Sub

    Public Sub ClearPTAddress()
        tbPTName.Text = ""
        tbPTAddressLine1.Text = ""
        tbPTAddressLine2.Text = ""
        tbPTCity.Text = ""
        tbPTState.Text = ""
        tbPTZipcode.Text = ""
        tbPTCountry.Text = ""
        tbPTTaxCode.Text = ""
    End Sub
    Private Sub ClearValidAddress()
        lblValidName.Text = ""
        lblValidAddressLine1.Text = ""
        lblValidAddressLine2.Text = ""
        lblValidCity.Text = ""
        lblValidState.Text = ""
        lblValidZipcode.Text = ""
        lblValidZipcode.Text = ""
        lblValidCountry.Text = ""
        lblValidTaxCode.Text = ""
    End Sub

    Private Sub AddressButtonSaveUnvalidated_Click(sender As Object, e As EventArgs) Handles AddressButtonSaveUnvalidated.Click
        ' With no customer selected there is nothing to save.
        If lvCustomer.SelectedItems.Count = 0 Then Exit Sub
        Dim CustomerIndex As Integer = lvCustomer.SelectedItems(0).Text
        Dim AddressTypeIndex As Integer = cbAddressType.SelectedIndex
        ' Needs an address type selected, since the combo position indexes myCustomerAddresses.
        ' The edited text-box values are assigned to that entry, and the whole list goes to ASR
        ' together with the customer and address positions.
        Dim myAddress As Sage50AddressModel = myCustomerAddresses.Item(AddressTypeIndex)
        myAddress.Name = tbPTName.Text
        myAddress.Address1 = tbPTAddressLine1.Text
        myAddress.Address2 = tbPTAddressLine2.Text
        myAddress.City = tbPTCity.Text
        myAddress.State = tbPTState.Text
        myAddress.Zipcode = tbPTZipcode.Text
        myAddress.Country = tbPTCountry.Text
        myAddress.TaxCode = tbPTTaxCode.Text
        Try
            ASR.UpdateSage50CustomerAddress(myCustomerIndex, AddressTypeIndex, myCustomerAddresses)
        Catch ex As Exception
            MsgBox("Save address:" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub AddressButtonSaveValidated_Click(sender As Object, e As EventArgs) Handles AddressButtonSaveValidated.Click
        If lvCustomer.SelectedItems.Count = 0 Then Exit Sub
        ' Nothing is selected only when there is no customer. The enable rules in ValidateAddress
        ' and LoadAddress mean this runs only after a resolution that fit the 30-character limit.
        Dim CustomerIndex As Integer = lvCustomer.SelectedItems(0).Text
        Dim AddressTypeIndex As Integer = cbAddressType.SelectedIndex
        Dim myAddress As Sage50AddressModel = myCustomerAddresses.Item(AddressTypeIndex)
        ' Saves the label text, that is, the resolved address plus the copied tax code, rather
        ' than the edited text boxes.
        myAddress.Name = lblValidName.Text
        myAddress.Address1 = lblValidAddressLine1.Text
        myAddress.Address2 = lblValidAddressLine2.Text
        myAddress.City = lblValidCity.Text
        myAddress.State = lblValidState.Text
        myAddress.Zipcode = lblValidZipcode.Text
        myAddress.Country = lblValidCountry.Text
        myAddress.TaxCode = lblValidTaxCode.Text
        Try
            ASR.UpdateSage50CustomerAddress(myCustomerIndex, AddressTypeIndex, myCustomerAddresses)
        Catch ex As Exception
            MsgBox("Save address:" & vbCrLf & ex.Message)
        End Try
    End Sub
End Class
