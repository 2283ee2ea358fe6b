<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmValidateCompanyAddress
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
        Me.lblStatus = New System.Windows.Forms.LinkLabel()
        Me.btnValidate = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblLongitudeValue = New System.Windows.Forms.Label()
        Me.lblLongitudeTitle = New System.Windows.Forms.Label()
        Me.LblLatitudeValue = New System.Windows.Forms.Label()
        Me.LblLatitudeTitle = New System.Windows.Forms.Label()
        Me.AddressButtonSaveValidated = New System.Windows.Forms.Button()
        Me.lblValidTaxCode = New System.Windows.Forms.Label()
        Me.lblValidCountry = New System.Windows.Forms.Label()
        Me.lblValidZipcode = New System.Windows.Forms.Label()
        Me.lblValidState = New System.Windows.Forms.Label()
        Me.lblValidCity = New System.Windows.Forms.Label()
        Me.lblValidAddressLine2 = New System.Windows.Forms.Label()
        Me.lblValidAddressLine1 = New System.Windows.Forms.Label()
        Me.lblValidName = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.AddressButtonSaveUnvalidated = New System.Windows.Forms.Button()
        Me.tbPTTaxCode = New System.Windows.Forms.TextBox()
        Me.tbPTCountry = New System.Windows.Forms.TextBox()
        Me.tbPTZipcode = New System.Windows.Forms.TextBox()
        Me.tbPTState = New System.Windows.Forms.TextBox()
        Me.tbPTCity = New System.Windows.Forms.TextBox()
        Me.tbPTAddressLine2 = New System.Windows.Forms.TextBox()
        Me.tbPTAddressLine1 = New System.Windows.Forms.TextBox()
        Me.tbPTName = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LblVersion = New System.Windows.Forms.Label()
        Me.LabelVersionLabel = New System.Windows.Forms.Label()
        Me.lblCompanyNameLabel = New System.Windows.Forms.Label()
        Me.lblDataLocationLabel = New System.Windows.Forms.Label()
        Me.lblDataLocation = New System.Windows.Forms.Label()
        Me.lblCompanyName = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(29, 418)
        Me.lblStatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(56, 13)
        Me.lblStatus.TabIndex = 29
        Me.lblStatus.TabStop = True
        Me.lblStatus.Text = "Link Label"
        '
        'btnValidate
        '
        Me.btnValidate.Location = New System.Drawing.Point(320, 222)
        Me.btnValidate.Margin = New System.Windows.Forms.Padding(4)
        Me.btnValidate.Name = "btnValidate"
        Me.btnValidate.Size = New System.Drawing.Size(99, 30)
        Me.btnValidate.TabIndex = 28
        Me.btnValidate.Text = "> Validate >"
        Me.btnValidate.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.GroupBox2.Controls.Add(Me.lblLongitudeValue)
        Me.GroupBox2.Controls.Add(Me.lblLongitudeTitle)
        Me.GroupBox2.Controls.Add(Me.LblLatitudeValue)
        Me.GroupBox2.Controls.Add(Me.LblLatitudeTitle)
        Me.GroupBox2.Controls.Add(Me.AddressButtonSaveValidated)
        Me.GroupBox2.Controls.Add(Me.lblValidTaxCode)
        Me.GroupBox2.Controls.Add(Me.lblValidCountry)
        Me.GroupBox2.Controls.Add(Me.lblValidZipcode)
        Me.GroupBox2.Controls.Add(Me.lblValidState)
        Me.GroupBox2.Controls.Add(Me.lblValidCity)
        Me.GroupBox2.Controls.Add(Me.lblValidAddressLine2)
        Me.GroupBox2.Controls.Add(Me.lblValidAddressLine1)
        Me.GroupBox2.Controls.Add(Me.lblValidName)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Location = New System.Drawing.Point(423, 138)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(300, 293)
        Me.GroupBox2.TabIndex = 27
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Validated data"
        '
        'lblLongitudeValue
        '
        Me.lblLongitudeValue.AutoSize = True
        Me.lblLongitudeValue.Location = New System.Drawing.Point(71, 276)
        Me.lblLongitudeValue.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLongitudeValue.Name = "lblLongitudeValue"
        Me.lblLongitudeValue.Size = New System.Drawing.Size(54, 13)
        Me.lblLongitudeValue.TabIndex = 34
        Me.lblLongitudeValue.Text = "Longitude"
        '
        'lblLongitudeTitle
        '
        Me.lblLongitudeTitle.AutoSize = True
        Me.lblLongitudeTitle.Location = New System.Drawing.Point(15, 276)
        Me.lblLongitudeTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLongitudeTitle.Name = "lblLongitudeTitle"
        Me.lblLongitudeTitle.Size = New System.Drawing.Size(57, 13)
        Me.lblLongitudeTitle.TabIndex = 33
        Me.lblLongitudeTitle.Text = "Longitude:"
        '
        'LblLatitudeValue
        '
        Me.LblLatitudeValue.AutoSize = True
        Me.LblLatitudeValue.Location = New System.Drawing.Point(217, 276)
        Me.LblLatitudeValue.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblLatitudeValue.Name = "LblLatitudeValue"
        Me.LblLatitudeValue.Size = New System.Drawing.Size(63, 13)
        Me.LblLatitudeValue.TabIndex = 32
        Me.LblLatitudeValue.Text = "Latitude      "
        '
        'LblLatitudeTitle
        '
        Me.LblLatitudeTitle.AutoSize = True
        Me.LblLatitudeTitle.Location = New System.Drawing.Point(172, 276)
        Me.LblLatitudeTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblLatitudeTitle.Name = "LblLatitudeTitle"
        Me.LblLatitudeTitle.Size = New System.Drawing.Size(48, 13)
        Me.LblLatitudeTitle.TabIndex = 31
        Me.LblLatitudeTitle.Text = "Latitude:"
        '
        'AddressButtonSaveValidated
        '
        Me.AddressButtonSaveValidated.Location = New System.Drawing.Point(33, 229)
        Me.AddressButtonSaveValidated.Margin = New System.Windows.Forms.Padding(4)
        Me.AddressButtonSaveValidated.Name = "AddressButtonSaveValidated"
        Me.AddressButtonSaveValidated.Size = New System.Drawing.Size(213, 30)
        Me.AddressButtonSaveValidated.TabIndex = 22
        Me.AddressButtonSaveValidated.Text = "Save to Sage50"
        Me.AddressButtonSaveValidated.UseVisualStyleBackColor = True
        '
        'lblValidTaxCode
        '
        Me.lblValidTaxCode.AutoSize = True
        Me.lblValidTaxCode.Location = New System.Drawing.Point(79, 197)
        Me.lblValidTaxCode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblValidTaxCode.Name = "lblValidTaxCode"
        Me.lblValidTaxCode.Size = New System.Drawing.Size(95, 13)
        Me.lblValidTaxCode.TabIndex = 15
        Me.lblValidTaxCode.Text = "Validated tax code"
        '
        'lblValidCountry
        '
        Me.lblValidCountry.AutoSize = True
        Me.lblValidCountry.Location = New System.Drawing.Point(79, 172)
        Me.lblValidCountry.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblValidCountry.Name = "lblValidCountry"
        Me.lblValidCountry.Size = New System.Drawing.Size(89, 13)
        Me.lblValidCountry.TabIndex = 14
        Me.lblValidCountry.Text = "Validated country"
        '
        'lblValidZipcode
        '
        Me.lblValidZipcode.AutoSize = True
        Me.lblValidZipcode.Location = New System.Drawing.Point(79, 148)
        Me.lblValidZipcode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblValidZipcode.Name = "lblValidZipcode"
        Me.lblValidZipcode.Size = New System.Drawing.Size(91, 13)
        Me.lblValidZipcode.TabIndex = 13
        Me.lblValidZipcode.Text = "Validated zipcode"
        '
        'lblValidState
        '
        Me.lblValidState.AutoSize = True
        Me.lblValidState.Location = New System.Drawing.Point(79, 123)
        Me.lblValidState.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblValidState.Name = "lblValidState"
        Me.lblValidState.Size = New System.Drawing.Size(77, 13)
        Me.lblValidState.TabIndex = 12
        Me.lblValidState.Text = "Validated state"
        '
        'lblValidCity
        '
        Me.lblValidCity.AutoSize = True
        Me.lblValidCity.Location = New System.Drawing.Point(79, 98)
        Me.lblValidCity.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblValidCity.Name = "lblValidCity"
        Me.lblValidCity.Size = New System.Drawing.Size(70, 13)
        Me.lblValidCity.TabIndex = 11
        Me.lblValidCity.Text = "Validated city"
        '
        'lblValidAddressLine2
        '
        Me.lblValidAddressLine2.AutoSize = True
        Me.lblValidAddressLine2.Location = New System.Drawing.Point(79, 74)
        Me.lblValidAddressLine2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblValidAddressLine2.Name = "lblValidAddressLine2"
        Me.lblValidAddressLine2.Size = New System.Drawing.Size(119, 13)
        Me.lblValidAddressLine2.TabIndex = 10
        Me.lblValidAddressLine2.Text = "Validated address line 2"
        '
        'lblValidAddressLine1
        '
        Me.lblValidAddressLine1.AutoSize = True
        Me.lblValidAddressLine1.Location = New System.Drawing.Point(79, 49)
        Me.lblValidAddressLine1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblValidAddressLine1.Name = "lblValidAddressLine1"
        Me.lblValidAddressLine1.Size = New System.Drawing.Size(119, 13)
        Me.lblValidAddressLine1.TabIndex = 9
        Me.lblValidAddressLine1.Text = "Validated address line 1"
        '
        'lblValidName
        '
        Me.lblValidName.AutoSize = True
        Me.lblValidName.Location = New System.Drawing.Point(79, 25)
        Me.lblValidName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblValidName.Name = "lblValidName"
        Me.lblValidName.Size = New System.Drawing.Size(80, 13)
        Me.lblValidName.TabIndex = 8
        Me.lblValidName.Text = "Validated name"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(15, 197)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(52, 13)
        Me.Label17.TabIndex = 7
        Me.Label17.Text = "Taxcode:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(13, 172)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(46, 13)
        Me.Label18.TabIndex = 6
        Me.Label18.Text = "Country:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(13, 148)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(49, 13)
        Me.Label19.TabIndex = 5
        Me.Label19.Text = "Zipcode:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(13, 123)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(35, 13)
        Me.Label20.TabIndex = 4
        Me.Label20.Text = "State:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(15, 98)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(27, 13)
        Me.Label21.TabIndex = 3
        Me.Label21.Text = "City:"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(15, 74)
        Me.Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(39, 13)
        Me.Label22.TabIndex = 2
        Me.Label22.Text = "Line 2:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(13, 49)
        Me.Label23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(39, 13)
        Me.Label23.TabIndex = 1
        Me.Label23.Text = "Line 1:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(13, 25)
        Me.Label24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(38, 13)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "Name:"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.GroupBox1.Controls.Add(Me.AddressButtonSaveUnvalidated)
        Me.GroupBox1.Controls.Add(Me.tbPTTaxCode)
        Me.GroupBox1.Controls.Add(Me.tbPTCountry)
        Me.GroupBox1.Controls.Add(Me.tbPTZipcode)
        Me.GroupBox1.Controls.Add(Me.tbPTState)
        Me.GroupBox1.Controls.Add(Me.tbPTCity)
        Me.GroupBox1.Controls.Add(Me.tbPTAddressLine2)
        Me.GroupBox1.Controls.Add(Me.tbPTAddressLine1)
        Me.GroupBox1.Controls.Add(Me.tbPTName)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.label1)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 138)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(300, 273)
        Me.GroupBox1.TabIndex = 26
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sage50 Data"
        '
        'AddressButtonSaveUnvalidated
        '
        Me.AddressButtonSaveUnvalidated.Location = New System.Drawing.Point(79, 229)
        Me.AddressButtonSaveUnvalidated.Margin = New System.Windows.Forms.Padding(4)
        Me.AddressButtonSaveUnvalidated.Name = "AddressButtonSaveUnvalidated"
        Me.AddressButtonSaveUnvalidated.Size = New System.Drawing.Size(213, 30)
        Me.AddressButtonSaveUnvalidated.TabIndex = 21
        Me.AddressButtonSaveUnvalidated.Text = "Save to Sage50"
        Me.AddressButtonSaveUnvalidated.UseVisualStyleBackColor = True
        Me.AddressButtonSaveUnvalidated.Visible = False
        '
        'tbPTTaxCode
        '
        Me.tbPTTaxCode.Location = New System.Drawing.Point(79, 193)
        Me.tbPTTaxCode.Margin = New System.Windows.Forms.Padding(4)
        Me.tbPTTaxCode.Name = "tbPTTaxCode"
        Me.tbPTTaxCode.Size = New System.Drawing.Size(212, 20)
        Me.tbPTTaxCode.TabIndex = 23
        '
        'tbPTCountry
        '
        Me.tbPTCountry.Location = New System.Drawing.Point(79, 168)
        Me.tbPTCountry.Margin = New System.Windows.Forms.Padding(4)
        Me.tbPTCountry.Name = "tbPTCountry"
        Me.tbPTCountry.Size = New System.Drawing.Size(212, 20)
        Me.tbPTCountry.TabIndex = 22
        '
        'tbPTZipcode
        '
        Me.tbPTZipcode.Location = New System.Drawing.Point(79, 144)
        Me.tbPTZipcode.Margin = New System.Windows.Forms.Padding(4)
        Me.tbPTZipcode.Name = "tbPTZipcode"
        Me.tbPTZipcode.Size = New System.Drawing.Size(212, 20)
        Me.tbPTZipcode.TabIndex = 21
        '
        'tbPTState
        '
        Me.tbPTState.Location = New System.Drawing.Point(79, 119)
        Me.tbPTState.Margin = New System.Windows.Forms.Padding(4)
        Me.tbPTState.Name = "tbPTState"
        Me.tbPTState.Size = New System.Drawing.Size(212, 20)
        Me.tbPTState.TabIndex = 20
        '
        'tbPTCity
        '
        Me.tbPTCity.Location = New System.Drawing.Point(79, 94)
        Me.tbPTCity.Margin = New System.Windows.Forms.Padding(4)
        Me.tbPTCity.Name = "tbPTCity"
        Me.tbPTCity.Size = New System.Drawing.Size(212, 20)
        Me.tbPTCity.TabIndex = 19
        '
        'tbPTAddressLine2
        '
        Me.tbPTAddressLine2.Location = New System.Drawing.Point(79, 70)
        Me.tbPTAddressLine2.Margin = New System.Windows.Forms.Padding(4)
        Me.tbPTAddressLine2.Name = "tbPTAddressLine2"
        Me.tbPTAddressLine2.Size = New System.Drawing.Size(212, 20)
        Me.tbPTAddressLine2.TabIndex = 18
        '
        'tbPTAddressLine1
        '
        Me.tbPTAddressLine1.Location = New System.Drawing.Point(79, 45)
        Me.tbPTAddressLine1.Margin = New System.Windows.Forms.Padding(4)
        Me.tbPTAddressLine1.Name = "tbPTAddressLine1"
        Me.tbPTAddressLine1.Size = New System.Drawing.Size(212, 20)
        Me.tbPTAddressLine1.TabIndex = 17
        '
        'tbPTName
        '
        Me.tbPTName.Location = New System.Drawing.Point(79, 21)
        Me.tbPTName.Margin = New System.Windows.Forms.Padding(4)
        Me.tbPTName.Name = "tbPTName"
        Me.tbPTName.Size = New System.Drawing.Size(212, 20)
        Me.tbPTName.TabIndex = 16
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 197)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Taxcode:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(13, 172)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Country:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 148)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Zipcode:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 123)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "State:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 98)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "City:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 74)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Line 2:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 49)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Line 1:"
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(13, 25)
        Me.label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(38, 13)
        Me.label1.TabIndex = 0
        Me.label1.Text = "Name:"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.LblVersion)
        Me.Panel1.Controls.Add(Me.LabelVersionLabel)
        Me.Panel1.Controls.Add(Me.lblCompanyNameLabel)
        Me.Panel1.Controls.Add(Me.lblDataLocationLabel)
        Me.Panel1.Controls.Add(Me.lblDataLocation)
        Me.Panel1.Controls.Add(Me.lblCompanyName)
        Me.Panel1.Location = New System.Drawing.Point(16, 15)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(706, 103)
        Me.Panel1.TabIndex = 23
        '
        'LblVersion
        '
        Me.LblVersion.AutoSize = True
        Me.LblVersion.Location = New System.Drawing.Point(131, 71)
        Me.LblVersion.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblVersion.Name = "LblVersion"
        Me.LblVersion.Size = New System.Drawing.Size(82, 13)
        Me.LblVersion.TabIndex = 8
        Me.LblVersion.Text = "Sage50 Version"
        '
        'LabelVersionLabel
        '
        Me.LabelVersionLabel.AutoSize = True
        Me.LabelVersionLabel.Location = New System.Drawing.Point(12, 71)
        Me.LabelVersionLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelVersionLabel.Name = "LabelVersionLabel"
        Me.LabelVersionLabel.Size = New System.Drawing.Size(45, 13)
        Me.LabelVersionLabel.TabIndex = 7
        Me.LabelVersionLabel.Text = "Version:"
        '
        'lblCompanyNameLabel
        '
        Me.lblCompanyNameLabel.AutoSize = True
        Me.lblCompanyNameLabel.Location = New System.Drawing.Point(9, 12)
        Me.lblCompanyNameLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCompanyNameLabel.Name = "lblCompanyNameLabel"
        Me.lblCompanyNameLabel.Size = New System.Drawing.Size(85, 13)
        Me.lblCompanyNameLabel.TabIndex = 3
        Me.lblCompanyNameLabel.Text = "Company Name:"
        '
        'lblDataLocationLabel
        '
        Me.lblDataLocationLabel.AutoSize = True
        Me.lblDataLocationLabel.Location = New System.Drawing.Point(9, 41)
        Me.lblDataLocationLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDataLocationLabel.Name = "lblDataLocationLabel"
        Me.lblDataLocationLabel.Size = New System.Drawing.Size(77, 13)
        Me.lblDataLocationLabel.TabIndex = 4
        Me.lblDataLocationLabel.Text = "Data Location:"
        '
        'lblDataLocation
        '
        Me.lblDataLocation.AutoSize = True
        Me.lblDataLocation.Location = New System.Drawing.Point(131, 41)
        Me.lblDataLocation.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDataLocation.Name = "lblDataLocation"
        Me.lblDataLocation.Size = New System.Drawing.Size(74, 13)
        Me.lblDataLocation.TabIndex = 6
        Me.lblDataLocation.Text = "Data Location"
        '
        'lblCompanyName
        '
        Me.lblCompanyName.AutoSize = True
        Me.lblCompanyName.Location = New System.Drawing.Point(131, 12)
        Me.lblCompanyName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCompanyName.Name = "lblCompanyName"
        Me.lblCompanyName.Size = New System.Drawing.Size(82, 13)
        Me.lblCompanyName.TabIndex = 5
        Me.lblCompanyName.Text = "Company Name"
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(573, 457)
        Me.btnExit.Margin = New System.Windows.Forms.Padding(4)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(149, 30)
        Me.btnExit.TabIndex = 22
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'frmValidateCompanyAddress
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(740, 510)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.btnValidate)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmValidateCompanyAddress"
        Me.Text = "Validate Company Address"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblStatus As System.Windows.Forms.LinkLabel
    Friend WithEvents btnValidate As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents AddressButtonSaveValidated As System.Windows.Forms.Button
    Friend WithEvents lblValidTaxCode As System.Windows.Forms.Label
    Friend WithEvents lblValidCountry As System.Windows.Forms.Label
    Friend WithEvents lblValidZipcode As System.Windows.Forms.Label
    Friend WithEvents lblValidState As System.Windows.Forms.Label
    Friend WithEvents lblValidCity As System.Windows.Forms.Label
    Friend WithEvents lblValidAddressLine2 As System.Windows.Forms.Label
    Friend WithEvents lblValidAddressLine1 As System.Windows.Forms.Label
    Friend WithEvents lblValidName As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents AddressButtonSaveUnvalidated As System.Windows.Forms.Button
    Friend WithEvents tbPTTaxCode As System.Windows.Forms.TextBox
    Friend WithEvents tbPTCountry As System.Windows.Forms.TextBox
    Friend WithEvents tbPTZipcode As System.Windows.Forms.TextBox
    Friend WithEvents tbPTState As System.Windows.Forms.TextBox
    Friend WithEvents tbPTCity As System.Windows.Forms.TextBox
    Friend WithEvents tbPTAddressLine2 As System.Windows.Forms.TextBox
    Friend WithEvents tbPTAddressLine1 As System.Windows.Forms.TextBox
    Friend WithEvents tbPTName As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LblVersion As System.Windows.Forms.Label
    Friend WithEvents LabelVersionLabel As System.Windows.Forms.Label
    Friend WithEvents lblCompanyNameLabel As System.Windows.Forms.Label
    Friend WithEvents lblDataLocationLabel As System.Windows.Forms.Label
    Friend WithEvents lblDataLocation As System.Windows.Forms.Label
    Friend WithEvents lblCompanyName As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents lblLongitudeValue As System.Windows.Forms.Label
    Friend WithEvents lblLongitudeTitle As System.Windows.Forms.Label
    Friend WithEvents LblLatitudeValue As System.Windows.Forms.Label
    Friend WithEvents LblLatitudeTitle As System.Windows.Forms.Label
End Class
