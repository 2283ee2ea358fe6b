Imports AvaTax_for_Sage_50

''' <summary>
''' Configuration > Address Validation: the company's, a customer's and a vendor's address resolved
''' by the service's stand-in and saved back into the company's data.
''' </summary>
Public Class AddressTests
    Implements IClassFixture(Of SalesCompany)

    ''' <summary>
    ''' The one SalesCompany instance that xUnit shares among all the tests of this class, so every
    ''' test reads and writes records in the same company folder.
    ''' </summary>
    Private ReadOnly company As SalesCompany

    Public Sub New(ByVal Fixture As SalesCompany)
        company = Fixture
    End Sub

    <Fact>
    Public Sub CompanyAddressIsSavedAsValidatedInUpperCase()
        Settings(CompanyFolder:=company.Folder, CompanyCode:="BELLWOOD")
        Licensed(Sub()
                     ' The company record is read with btStepFirst and rewritten with btUpdate(0),
                     ' so that it holds lowercase values with stray spaces; the assertion at the
                     ' end then shows what validation changed.
                     Dim b As New PawCom2.Btrieve, c As New PawCom2.CompanyInformation
                     Assert.Equal(0S, b.btOpen(company.Folder & "\COMPANY.DAT", 0))
                     c.Initialize(b.ThreadIndex)
                     Assert.Equal(0S, b.btStepFirst())
                     c.Address1 = " 1200  harbor ave " : c.City = "seattle" : c.State = "wa" : c.Zipcode = "98101" : c.Country = "US"
                     Assert.Equal(0S, b.btUpdate(0))
                     b.btClose()
                 End Sub)
        ' The window handlers are set up here, before Run opens the Configuration window further
        ' down. On tab index 4, the company address button leads to the company address window
        ' handled next.
        [When](Of formConfiguration)(Sub(f)
                                         f.TabControl1.SelectedIndex = 4
                                         Raise(f.Address_Button_Company, "Click")
                                         f.Close()
                                     End Sub)
        [When](Of frmValidateCompanyAddress)(Sub(f)
                                                 Raise(f.btnValidate, "Click")
                                                 Raise(f.AddressButtonSaveValidated, "Click")
                                                 f.Close()
                                             End Sub)
        ' The option's stored value, which the Configuration window reads (its check box is hidden).
        Dim options = Global.AvaTax_for_Sage_50.My.MySettings.Default
        ' The stored option is switched on only for this run. The Finally block turns it off
        ' again, and also clears gblReturnAddressInUppercase, so that the other tests in this
        ' class get addresses in their normal case.
        options.ReturnResultsInUpperCase = True
        Try
            Licensed(Sub() Run(Function() New formConfiguration))
        Finally
            options.ReturnResultsInUpperCase = False
            gblReturnAddressInUppercase = False
        End Try
        Assert.Contains("Address updated successfully.", Messages)
        ' Uppercasing reaches the company name as well. The empty Address2 gives the two adjacent
        ' bars, and " 1200  harbor ave " is expected back trimmed, with single spaces and in
        ' uppercase.
        Assert.Equal(company.Name.ToUpperInvariant & "|1200 HARBOR AVE||SEATTLE|WA|98101|US",
                     Stored("COMPANY.DAT", New PawCom2.CompanyInformation, "CompanyName,Address1,Address2,City,State,Zipcode,Country"))
    End Sub

    <Fact>
    Public Sub CustomerAddressIsValidatedAutomaticallyAndAnUnknownOneIsLeftAlone()
        Settings(CompanyFolder:=company.Folder, CompanyCode:="BELLWOOD")
        Licensed(Sub() company.Insert("ADDRESS.DAT", New PawCom2.Addresses,
                                      {"AddressRecordNumber", 1, "CustomerRecordNumber", 1, "AddressTypeNumber", 0, "Name", "Bellwood Hardware", "AddressLine1", " 450  pine st",
                                       "City", "seattle", "State", "wa", "ZIP", "98104", "Country", "US", "TaxCode", "AVATAX"},
                                      {"AddressRecordNumber", 2, "CustomerRecordNumber", 1, "AddressTypeNumber", 1, "Name", "Dock 9", "AddressLine1", "1 pier rd",
                                       "City", "nowhere", "State", "zz", "ZIP", "00001"}))
        Dim status As String = Nothing, saveable As Boolean = True
        [When](Of formConfiguration)(Sub(f)
                                         f.TabControl1.SelectedIndex = 4
                                         Raise(f.Address_Button_Customer, "Click")
                                         f.Close()
                                     End Sub)
        ' With automatic validation on, choosing address type 1 validates the unknown address. Its
        ' status text and the state of the save button are captured before the form switches back
        ' to type 0 and saves that address.
        [When](Of frmValidateCustomerAddress)(Sub(f)
                                                  f.cbAutovalidate.Checked = True
                                                  ClickRow(f.lvCustomer, "1")
                                                  f.cbAddressType.SelectedIndex = 1
                                                  status = f.lblStatus.Text
                                                  saveable = f.AddressButtonSaveValidated.Enabled
                                                  f.cbAddressType.SelectedIndex = 0
                                                  Raise(f.AddressButtonSaveValidated, "Click")
                                                  ' With the customer unselected both saves do nothing.
                                                  f.lvCustomer.SelectedItems.Clear()
                                                  Raise(f.AddressButtonSaveValidated, "Click")
                                                  Raise(f.AddressButtonSaveUnvalidated, "Click")
                                                  f.Close()
                                              End Sub)
        Licensed(Sub() Run(Function() New formConfiguration))
        ' The region is reported in uppercase even though it was stored as "zz".
        Assert.Equal("The region 'ZZ' is not known to the service.", status)
        Assert.False(saveable)
        ' Assert.Single requires exactly one message, so the two saves made with no customer
        ' selected must add none.
        Assert.Single(Messages, "Sage50 Address updated successfully.")
        Dim fields As String = "Name,AddressLine1,City,State,ZIP,Country,TaxCode"
        ' Key 2 with segment values 1 and 0 finds customer 1's type 0 address. Spaces are trimmed
        ' and collapsed and the state is uppercased, but the city stays lowercase because the
        ' uppercase option is off in this test.
        Assert.Equal("Bellwood Hardware|450 pine st|seattle|WA|98104|US|AVATAX", Stored("ADDRESS.DAT", New PawCom2.Addresses, fields, 2, 1, 0))
        ' The unknown address is left as it was stored: the region is still "zz", and the empty
        ' country and tax code end the line in two bars.
        Assert.Equal("Dock 9|1 pier rd|nowhere|zz|00001||", Stored("ADDRESS.DAT", New PawCom2.Addresses, fields, 2, 1, 1))
    End Sub

    <Fact>
    Public Sub VendorAddressIsValidatedAndSaved()
        Settings(CompanyFolder:=company.Folder, CompanyCode:="BELLWOOD")
        Licensed(Sub()
                     company.Insert("VENDOR.DAT", New PawCom2.Vendors, {"VendorID", "V1", "VendorIndex", 1, "VendorName", "Harbor Supply"})
                     company.Insert("ADDRESS.DAT", New PawCom2.Addresses, {"AddressRecordNumber", 3, "VendorRecordNumber", 1, "Name", "Harbor Supply",
                                    "AddressLine1", "88  dock rd ", "City", "portland", "State", "or", "ZIP", "97201", "Country", "US"})
                 End Sub)
        [When](Of formConfiguration)(Sub(f)
                                         f.TabControl1.SelectedIndex = 4
                                         Raise(f.Address_Button_Vendor, "Click")
                                         f.Close()
                                     End Sub)
        ' As in the customer test, the first save stores the validated address. After the
        ' selection is cleared, neither save may add a message.
        [When](Of frmValidateVendorAddress)(Sub(f)
                                                ClickRow(f.lvVendor, "1")
                                                Raise(f.btnValidate, "Click")
                                                Raise(f.AddressButtonSaveValidated, "Click")
                                                f.lvVendor.SelectedItems.Clear()
                                                Raise(f.AddressButtonSaveValidated, "Click")
                                                Raise(f.AddressButtonSaveUnvalidated, "Click")
                                                f.Close()
                                            End Sub)
        Licensed(Sub() Run(Function() New formConfiguration))
        Assert.Single(Messages, "Sage50 Address updated successfully.")
        ' Key 1 with the single segment value 1 finds address record 3, which is the vendor's only
        ' address.
        Assert.Equal("Harbor Supply|88 dock rd|portland|OR|97201", Stored("ADDRESS.DAT", New PawCom2.Addresses, "Name,AddressLine1,City,State,ZIP", 1, 1, 0))
    End Sub

    ''' <summary>
    ''' The fields of a record read through its PawCom2 class: the first one, or the one that a key
    ''' of Int32 segments finds.
    ''' </summary>
    Private Function Stored(ByVal File As String, ByVal Record As Object, ByVal Fields As String, ByVal ParamArray KeyAndValues() As Integer) As String
        ' The text is assigned inside the Licensed callback and returned once that callback has
        ' finished.
        Dim text As String = Nothing
        Licensed(Sub()
                     Dim b As New PawCom2.Btrieve
                     Assert.Equal(0S, b.btOpen(company.Folder & "\" & File, 0))
                     Record.Initialize(b.ThreadIndex)
                     ' KeyAndValues(0) is the key number. Each value after it is written as an
                     ' Int32 at offset 4 * (i - 1); the arguments 2, 1, 0 put 1 at offset 0 and 0
                     ' at offset 4.
                     For i As Integer = 1 To KeyAndValues.Length - 1
                         b.SetKeyInt32(KeyAndValues(i), CShort(4 * (i - 1)))
                     Next
                     ' With no key arguments, the first record is read by stepping. Otherwise
                     ' btGetEqual on the given key must find a match, with status 0.
                     Assert.Equal(0S, If(KeyAndValues.Length = 0, b.btStepFirst(), b.btGetEqual(CShort(KeyAndValues(0)))))
                     ' Each named property is read late-bound through CallByName and the values
                     ' are joined with bars; an empty field shows as two adjacent bars.
                     text = String.Join("|", Fields.Split(","c).Select(Function(f) CStr(CallByName(Record, f, CallType.Get))))
                     b.btClose()
                 End Sub)
        Return text
    End Function

End Class
