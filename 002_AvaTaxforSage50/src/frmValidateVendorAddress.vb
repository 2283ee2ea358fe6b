Imports System.Data.Odbc
Imports PostLink
Imports Avalara.AvaTax.RestClient
Public Class frmValidateVendorAddress
    Dim myVendors As New List(Of Sage50VendorModel)
    Dim myVendorAddresses As New List(Of Sage50AddressModel)
    Private ASR As New AccountingSoftwareRoutines
    Private myVendorIndex As Integer = 0
    Private myAddressIndex As Integer = 0
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        If gblSage50CompanyPath = "" Then
            SelectCompany()
        Else
            lblCompanyName.Text = gblSage50CompanyName
            lblDataLocation.Text = gblSage50CompanyPath
            LblVersion.Text = gblSage50CompanyVersion
        End If
        ClearPTAddress()
        ClearValidAddress()
        AddressButtonSaveValidated.Enabled = False
        lblStatus.Text = ""
        Me.Refresh()
        cbAutovalidate.Checked = False
        FillVendorList() 'Populate the vendor listview
    End Sub
    Private Sub SelectCompany()
        Dim myForm = New frmSelectSage50Company
        myForm.ShowDialog()
        ' An empty path means no company was chosen, and the current company settings are left as
        ' they are.
        If myForm.CompanyPath <> "" Then
            gblSage50CompanyPath = myForm.CompanyPath
            gblSage50CompanyName = myForm.CompanyName
            lblCompanyName.Text = gblSage50CompanyName
            lblDataLocation.Text = gblSage50CompanyPath
            Me.Refresh()
            ClearPTAddress()
            ClearValidAddress()
            FillVendorList() 'Populate the vendor listview 
        End If
    End Sub
    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    Private Sub FillVendorList()
        Me.Cursor = Cursors.WaitCursor
        With Me.lvVendor
            .Clear()
            ' Clear removes the designer's columns as well, so they are added again. The
            ' zero-width Index column must stay first because the click handler reads the item
            ' text as the vendor index.
            .Columns.Add("Index", 0, HorizontalAlignment.Left)
            .Columns.Add("VendorID", 150, HorizontalAlignment.Left)
            .Columns.Add("MailTo Name", 200, HorizontalAlignment.Left)
        End With

        Try
            Dim vendors = ASR.GetSage50Vendors()
            ' Exit Sub skips the cursor reset at the end of the method, so the cursor is restored
            ' here first.
            If vendors.Count = 0 Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            For Each myvendor In vendors
                Dim vendornum As New ListViewItem(CStr(myvendor.Index))
                vendornum.SubItems.Add(myvendor.VendorID)
                vendornum.SubItems.Add(myvendor.VendorName)
                lvVendor.Items.Add(vendornum)
            Next
        Catch ex As Exception
            MsgBox("Fill Vendor List error:" & vbCrLf & ex.Message)
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub lvVendor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvVendor.SelectedIndexChanged
        ' A mouse click raises both this event and Click, so the vendor load can run twice for one
        ' selection.
        lvVendor_Click(sender, e)
    End Sub

    Private Sub lvVendor_Click(sender As Object, e As EventArgs) Handles lvVendor.Click
        'Select Vendor. Vendor update is not allowed, only address. 
        Try
            ' SelectedItems is empty when the selection is cleared, so indexing it throws. The
            ' catch leaves the current vendor unchanged. The hidden first column holds the vendor
            ' index parsed here.
            myVendorIndex = CType(lvVendor.SelectedItems(0).Text, Int32)
        Catch
            Exit Sub
        End Try
        Me.Cursor = Cursors.WaitCursor
        ClearValidAddress()
        cbAddressType.Items.Clear() 'Clear encase this is user selecting another vendor
        myVendorAddresses = ASR.GetSage50VendorAddresses(myVendorIndex)
        ' When Nothing is returned, the textboxes keep the previous vendor's text and the combo
        ' stays empty.
        If myVendorAddresses IsNot Nothing Then
            LoadAddress(0)
            'Show all ship to addresses available from Sage50
            For addressIndex As Integer = 0 To myVendorAddresses.Count - 1
                ' Position 0 is the bill-to address and later positions are ship-to addresses
                ' numbered from 1. The combo position equals the list index that LoadAddress and
                ' the save handlers use.
                If addressIndex = 0 Then
                    cbAddressType.Items.Add("Bill To")
                    ' Setting SelectedIndex raises cbAddressType_SelectedIndexChanged, which clears
                    ' the validated labels and loads address 0 again.
                    cbAddressType.SelectedIndex = 0
                Else
                    cbAddressType.Items.Add("Ship To " & addressIndex)
                End If
            Next
        End If
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub LoadAddress(Index As Int32)
        'Load the Sage50 data textboxes
        myAddressIndex = Index 'tracking so we can save to the correct index when/if user clicks on a different combobox item

        tbPTName.Text = myVendorAddresses(Index).Name
        tbPTAddressLine1.Text = myVendorAddresses(Index).Address1
        tbPTAddressLine2.Text = myVendorAddresses(Index).Address2
        tbPTCity.Text = myVendorAddresses(Index).City
        tbPTState.Text = myVendorAddresses(Index).State
        tbPTZipcode.Text = myVendorAddresses(Index).Zipcode
        tbPTCountry.Text = myVendorAddresses(Index).Country
        tbPTTaxCode.Text = myVendorAddresses(Index).TaxCode


        ' Save stays disabled until a validation for this address succeeds. This keeps an earlier
        ' result from being written onto a different address.
        AddressButtonSaveValidated.Enabled = False
        If cbAutovalidate.Checked Then
            ValidateAddress()
        End If
    End Sub

    Private Sub cbAddressType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbAddressType.SelectedIndexChanged
        ClearValidatedData()
        LoadAddress(cbAddressType.SelectedIndex)
    End Sub

    Private Sub btnValidate_Click(sender As Object, e As EventArgs) Handles btnValidate.Click
        ValidateAddress()
    End Sub
    ''' <summary>
    ''' Sends the textbox address to AvaTax and fills the validated labels and coordinates from the
    ''' first result. When there is no result, the service messages are shown in the status line
    ''' instead.
    ''' </summary>
    Private Sub ValidateAddress()
        'Validate Sage50 address with AvaTax
        Dim addresses As New Avalara.AvaTax.RestClient.AddressResolutionModel
        Try
            ClearValidatedData()
            AddressButtonSaveValidated.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            lblStatus.LinkColor = Color.Blue
            lblStatus.LinkBehavior = LinkBehavior.NeverUnderline
            lblStatus.Text = "Getting valid address from Avalara . . ."
            lblStatus.Refresh()
            Dim letter As System.Nullable(Of TextCase)
            If gblReturnAddressInUppercase Then
                letter = TextCase.Upper 'Return address in uppercase
            Else
                letter = TextCase.Mixed 'Return address in same case as imput
            End If
            Try
                'Resolve the address
                addresses = gblLocalClient.ResolveAddress(tbPTName.Text, tbPTAddressLine1.Text, tbPTAddressLine2.Text, tbPTCity.Text, tbPTState.Text, tbPTZipcode.Text, tbPTCountry.Text, letter)
            Catch ex As AvaTaxError
                MsgBox("AvaTax error validating address: " & ex.error.error.target & vbCrLf & ex.error.error.message & vbCrLf & vbCrLf & ex.error.error.details.Item(0).description)
                ClearCoordinates()
                Me.Cursor = Cursors.Default
                lblStatus.Text = ""
                Exit Sub
            Catch ex As Exception
                'Output error
                MsgBox("ResolveAddress failed" & vbCrLf & ex.Message)
                ClearValidAddress()
                Me.Cursor = Cursors.Default
                lblStatus.Text = ""
                Exit Sub
            End Try

            If Not addresses Is Nothing Then
                If addresses.validatedAddresses.Count > 0 Then
                    'An address was returned
                    Dim validaddress = addresses.validatedAddresses.Item(0)
                    lblValidName.Text = validaddress.line1
                    lblValidAddressLine1.Text = validaddress.line2
                    lblValidAddressLine2.Text = validaddress.line3
                    lblValidCity.Text = validaddress.city
                    lblValidState.Text = validaddress.region
                    lblValidZipcode.Text = validaddress.postalCode
                    lblValidCountry.Text = validaddress.country
                    ' The resolve call returns no tax code here, so the input tax code is carried
                    ' over and saved back unchanged.
                    lblValidTaxCode.Text = tbPTTaxCode.Text
                    ' Address lines over 30 characters fail this check, because they would not fit
                    ' in Sage50. For example, a 34-character line2 reports "too long by 4
                    ' characters". Only the first long line is reported, and save stays disabled.
                    If validaddress.line2.Length > 30 Then
                        lblStatus.LinkColor = Color.Red
                        lblStatus.Text = "Validated Address line 1 is too long for Sage50 by " & validaddress.line2.Length - 30 & " characters."
                        lblStatus.Refresh()
                        AddressButtonSaveValidated.Enabled = False
                    ElseIf validaddress.line3.Length > 30 Then
                        lblStatus.LinkColor = Color.Red
                        lblStatus.Text = "Validated Address line 2 is too long for Sage50 by " & validaddress.line3.Length - 30 & " characters."
                        lblStatus.Refresh()
                        AddressButtonSaveValidated.Enabled = False
                    Else
                        lblStatus.LinkColor = Color.Blue
                        lblStatus.Text = ""
                        AddressButtonSaveValidated.Enabled = True
                    End If
                    SetCoordinates(addresses.coordinates.latitude, addresses.coordinates.longitude)


                Else
                    ClearValidAddress()
                    lblStatus.LinkColor = Color.Red
                    AddressButtonSaveValidated.Enabled = False
                    Dim errormsg As String = ""
                    ' Messages are joined with a line break between them and none at the end. For
                    ' example, two messages give "A" & vbCrLf & "B".
                    For msgIndex As Integer = 0 To addresses.messages.Count - 1
                        If msgIndex > 0 Then
                            errormsg = errormsg & vbCrLf
                        End If
                        errormsg = errormsg & addresses.messages(msgIndex).details
                    Next
                    lblStatus.Text = errormsg
                End If
            End If
        Catch ex As AvaTaxError
            ClearCoordinates()
            MsgBox("btValidate_Click threw error:" & vbCrLf & ex.error.ToString)
            lblStatus.Text = ""

        Catch ex As Exception
            ClearCoordinates()
            MsgBox("btValidate_Click error: " & ex.Message & vbCrLf & If(addresses.messages IsNot Nothing AndAlso addresses.messages.Count > 0, addresses.messages(0).ToString, ""))
            lblStatus.Text = ""

        End Try
        Me.Cursor = Cursors.Default

        ' Focus is moved back to the vendor list after each validation.
        lvVendor.Focus()
    End Sub
    ''' <summary>
    ''' The labels are hidden rather than emptied, and SetCoordinates shows them again.
    ''' </summary>
    Private Sub ClearCoordinates()
        LblLatitudeTitle.Visible = False
        LblLatitudeValue.Visible = False
        lblLongitudeTitle.Visible = False
        lblLongitudeValue.Visible = False
    End Sub
    Private Sub SetCoordinates(Latitude As System.Nullable(Of Decimal), Longitude As System.Nullable(Of Decimal))
        LblLatitudeTitle.Visible = True
        LblLatitudeValue.Visible = True
        ' A Nullable with no value gives an empty string here, so a missing coordinate shows
        ' blank.
        LblLatitudeValue.Text = Latitude.ToString
        lblLongitudeTitle.Visible = True
        lblLongitudeValue.Visible = True
        lblLongitudeValue.Text = Longitude.ToString
    End Sub
    ''' <summary>
    ''' Unlike ClearValidAddress, this also hides the coordinates.
    ''' </summary>
    Private Sub ClearValidatedData()
        'Clear validated address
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
        'Clear address block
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
        'Clear address block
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

    ''' <summary>
    ''' The designer sets this button hidden, so this runs only if it is made visible.
    ''' </summary>
    Private Sub AddressButtonSaveUnvalidated_Click(sender As Object, e As EventArgs) Handles AddressButtonSaveUnvalidated.Click
        'Update the Vendor address in Sage50 with the client data
        If lvVendor.SelectedItems.Count = 0 Then Exit Sub
        Dim vendorindex As Int32 = CType(lvVendor.SelectedItems(0).Text, Int32)
        Dim addresstype = cbAddressType.SelectedIndex
        With myVendorAddresses(myAddressIndex)
            .Name = tbPTName.Text
            .Address1 = tbPTAddressLine1.Text
            .Address2 = tbPTAddressLine2.Text
            .City = tbPTCity.Text
            .State = tbPTState.Text
            .Zipcode = tbPTZipcode.Text
            .Country = tbPTCountry.Text
            .TaxCode = tbPTTaxCode.Text
        End With
        Try

            ' The whole list is passed along with the combo position. Only the entry at
            ' myAddressIndex was changed above.
            ASR.UpdateSage50VendorAddress(myVendorIndex, addresstype, myVendorAddresses)
        Catch ex As Exception
            MsgBox("Save address failed:" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub AddressButtonSaveValidated_Click(sender As Object, e As EventArgs) Handles AddressButtonSaveValidated.Click
        'Update the Vendor address in Sage50 with the validated data
        If lvVendor.SelectedItems.Count = 0 Then Exit Sub
        Dim vendorindex As Int32 = CType(lvVendor.SelectedItems(0).Text, Int32)
        Dim addresstype As Int32 = cbAddressType.SelectedIndex
        With myVendorAddresses(myAddressIndex)
            .Name = lblValidName.Text
            .Address1 = lblValidAddressLine1.Text
            .Address2 = lblValidAddressLine2.Text
            .City = lblValidCity.Text
            .State = lblValidState.Text
            .Zipcode = lblValidZipcode.Text
            .Country = lblValidCountry.Text
            ' This is the input tax code copied during validation.
            .TaxCode = lblValidTaxCode.Text
        End With
        Try
            ASR.UpdateSage50VendorAddress(myVendorIndex, addresstype, myVendorAddresses)
        Catch ex As Exception
            MsgBox("Save address failed:" & vbCrLf & ex.Message)
        End Try
    End Sub

End Class
