Imports Avalara.AvaTax.RestClient
Public Class frmValidateCompanyAddress
    Dim myCompany As New Sage50CompanyDataModel
    Dim ASR As New AccountingSoftwareRoutines

    Sub New()
        InitializeComponent()
        ' With no company selected, the selection dialog fills in the name and path. The version
        ' label is set only when a company was already chosen.
        If gblSage50CompanyPath = "" Then 'If there was no selected company when the form was called, prompt the user to select one before doing anything else
            SelectCompany()
        Else
            lblCompanyName.Text = gblSage50CompanyName
            lblDataLocation.Text = gblSage50CompanyPath
            LblVersion.Text = gblSage50CompanyVersion
        End If
        ClearPTAddress() 'The Sage50 Company's address data
        ClearValidAddress() 'The Avalara validated address data
        FillCompanyFields()
        ' Saving the validated address stays disabled until a validation passes the length checks.
        AddressButtonSaveValidated.Enabled = False
        lblStatus.Text = ""
        Me.Refresh()
    End Sub

    Private Sub SelectCompany()
        Dim nf As New frmSelectSage50Company()

        nf.ShowDialog()

        ' If the dialog is closed without a company, the globals and labels are left unchanged.
        If nf.CompanyPath = "" Then
            Return
        Else
            gblSage50CompanyPath = nf.CompanyPath
            gblSage50CompanyName = nf.CompanyName
            lblCompanyName.Text = gblSage50CompanyName
            lblDataLocation.Text = gblSage50CompanyPath
            Me.Refresh()
            ClearPTAddress()
            ClearValidAddress()
        End If
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    Private Sub FillCompanyFields()
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim AddressModel As Sage50AddressModel
            AddressModel = ASR.GetSage50CompanyData.Address
            tbPTName.Text = AddressModel.Name
            tbPTAddressLine1.Text = AddressModel.Address1
            tbPTAddressLine2.Text = AddressModel.Address2
            tbPTCity.Text = AddressModel.City
            tbPTState.Text = AddressModel.State
            tbPTZipcode.Text = AddressModel.Zipcode
            tbPTCountry.Text = AddressModel.Country
            tbPTTaxCode.Text = "" 'There is no company tax code



            AddressModel = Nothing
        Catch ex As Exception
            MsgBox("FillCompanyFields failed: " & vbCrLf & ex.Message)
        End Try
        ' The cursor is reset outside the Try so it is restored after a failure too.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnValidate_Click(sender As Object, e As EventArgs) Handles btnValidate.Click
        ValidateAddress()
    End Sub
    Private Sub ValidateAddress()
        Dim ARM As New AddressResolutionModel
        Try
            ' Earlier results are cleared first so a failed or rejected run never leaves a stale
            ' address or coordinates on screen.
            ClearValidatedData()
            AddressButtonSaveValidated.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            lblStatus.LinkColor = Color.Blue
            lblStatus.LinkBehavior = LinkBehavior.NeverUnderline
            lblStatus.Text = "Getting valid address from Avalara . . ."
            ' The status is repainted now because the service call blocks the UI thread until it
            ' returns.
            lblStatus.Refresh()
            Dim myCasing As TextCase?
            ' The casing setting decides whether the service returns the address in upper or mixed
            ' case.
            If gblReturnAddressInUppercase = True Then
                myCasing = TextCase.Upper
            Else
                myCasing = TextCase.Mixed
            End If
            Try
                ARM = gblLocalClient.ResolveAddress(tbPTName.Text, tbPTAddressLine1.Text, tbPTAddressLine2.Text, tbPTCity.Text, tbPTState.Text, tbPTZipcode.Text, tbPTCountry.Text, myCasing)
            Catch ex As AvaTaxError
                gblLocalEventLog.WriteEntry("Validate Address error: " & ex.Message, EventLogEntryType.Error)
                ShowAvataxError("Validate Address", ex)
                ClearCoordinates()
                Me.Cursor = Cursors.Default
                lblStatus.Text = ""
                Return
            Catch ex As Exception
                MsgBox("ResolveAddress failed" & vbCrLf & ex.Message)
                ClearValidAddress()
                Me.Cursor = Cursors.Default
                lblStatus.Text = ""
                Return
            End Try

            ' Only the first validated address is used. Any others returned are ignored.
            If ARM IsNot Nothing AndAlso ARM.validatedAddresses.Count > 0 Then 'If we got a valid address from Avalara, show it
                Dim ValidatedAddress As ValidatedAddressInfo
                ValidatedAddress = ARM.validatedAddresses(0)
                lblValidName.Text = ValidatedAddress.line1
                lblValidAddressLine1.Text = ValidatedAddress.line2
                lblValidAddressLine2.Text = ValidatedAddress.line3
                lblValidCity.Text = ValidatedAddress.city
                lblValidState.Text = ValidatedAddress.region
                lblValidZipcode.Text = ValidatedAddress.postalCode
                lblValidCountry.Text = ValidatedAddress.country
                ' The service returns no tax code and the company has none, so the entered text is
                ' echoed back.
                lblValidTaxCode.Text = tbPTTaxCode.Text
                If Not ValidatedAddress.line2 Is Nothing Then
                    ' Only line2 and line3 are checked against the 30-character limit, because
                    ' they are what gets saved as Address1 and Address2. For example, a
                    ' 34-character line2 reports "too long by 4 characters."
                    If ValidatedAddress.line2.Length > 30 Then
                        lblStatus.LinkColor = Color.Red
                        lblStatus.Text = "Validated Address line 1 is too long for Sage50 by " & ValidatedAddress.line2.Length - 30 & " characters."
                        lblStatus.Refresh()
                        AddressButtonSaveValidated.Enabled = False
                        Me.Cursor = Cursors.Default
                        ' The validated labels stay filled but saving stays disabled. The
                        ' coordinates stay hidden, since ClearValidatedData hid them and
                        ' SetCoordinates is not reached.
                        Return
                    ElseIf Not ValidatedAddress.line3 Is Nothing Then
                        If ValidatedAddress.line3.Length > 30 Then
                            lblStatus.LinkColor = Color.Red
                            lblStatus.Text = "Validated Address line 2 is too long for Sage50 by " & ValidatedAddress.line3.Length - 30 & " characters."
                            lblStatus.Refresh()
                            AddressButtonSaveValidated.Enabled = False
                            Me.Cursor = Cursors.Default
                            Return
                        End If

                    End If
                End If
                lblStatus.LinkColor = Color.Blue
                lblStatus.Text = ""
                AddressButtonSaveValidated.Enabled = True
                ' Coordinates are shown only after both lines pass the length check. A null
                ' latitude or longitude shows as an empty label.
                SetCoordinates(ARM.coordinates.latitude, ARM.coordinates.longitude)
            Else
                ClearValidAddress()
                lblStatus.LinkColor = Color.Red
                AddressButtonSaveValidated.Enabled = False
                Dim msgText As String = ""
                ' With no validated address, all service messages are joined one per line into the
                ' status label.
                For I = 0 To ARM.messages.Count - 1
                    If I > 0 Then msgText &= vbCrLf
                    msgText &= ARM.messages(I).details
                Next I
                lblStatus.Text = msgText
            End If

        Catch ex As AvaTaxError
            ClearCoordinates()
            gblLocalEventLog.WriteEntry("Validate Address error: " & ex.Message, EventLogEntryType.Error)
            ShowAvataxError("Validate Address", ex)
            lblStatus.Text = ""
        Catch ex As Exception
            ClearCoordinates()
            MsgBox("btValidate_Click error: " & ex.Message & If(ARM IsNot Nothing AndAlso ARM.messages IsNot Nothing AndAlso ARM.messages.Count > 0, vbCrLf & ARM.messages(0).ToString, ""))
            lblStatus.Text = ""
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ClearCoordinates()
        LblLatitudeTitle.Visible = False
        LblLatitudeValue.Visible = False
        lblLongitudeTitle.Visible = False
        lblLongitudeValue.Visible = False
    End Sub
    Private Sub SetCoordinates(Latitude As Decimal?, Longitude As Decimal?)
        LblLatitudeTitle.Visible = True
        LblLatitudeValue.Visible = True
        LblLatitudeValue.Text = Latitude.ToString
        lblLongitudeTitle.Visible = True
        lblLongitudeValue.Visible = True
        lblLongitudeValue.Text = Longitude.ToString
    End Sub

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
        Dim AddressModel As Sage50AddressModel
        AddressModel = myCompany.Address
        AddressModel.Name = tbPTName.Text
        AddressModel.Address1 = tbPTAddressLine1.Text
        AddressModel.Address2 = tbPTAddressLine2.Text
        AddressModel.City = tbPTCity.Text
        AddressModel.State = tbPTState.Text
        AddressModel.Zipcode = tbPTZipcode.Text
        AddressModel.Country = tbPTCountry.Text
        Try
            ASR.UpdateSage50CompanyData(myCompany)
            MsgBox("Address updated successfully.")
        Catch ex As Exception
            MsgBox("Update of Adddress failed: " & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub AddressButtonSaveValidated_Click(sender As Object, e As EventArgs) Handles AddressButtonSaveValidated.Click
        Dim AddressModel As Sage50AddressModel
        AddressModel = myCompany.Address
        ' The label texts are saved as they are shown. The tax code is never written back.
        AddressModel.Name = lblValidName.Text
        AddressModel.Address1 = lblValidAddressLine1.Text
        AddressModel.Address2 = lblValidAddressLine2.Text
        AddressModel.City = lblValidCity.Text
        AddressModel.State = lblValidState.Text
        AddressModel.Zipcode = lblValidZipcode.Text
        AddressModel.Country = lblValidCountry.Text
        Try
            ASR.UpdateSage50CompanyData(myCompany)
            MsgBox("Address updated successfully.")
        Catch ex As Exception
            MsgBox("Update of Address failed:" & vbCrLf & ex.Message)
        End Try
    End Sub

End Class
