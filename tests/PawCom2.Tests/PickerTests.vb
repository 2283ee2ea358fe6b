Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports PawCom2

''' <summary>
''' A company made by the accounting program's stand-in and registered for the company picker
''' (registry and UserData.ini), with three records in each file the pickers list.
''' </summary>
Public NotInheritable Class PickerCompany
    Implements IDisposable

    ''' <summary>
    ''' Each fixture gets a fresh folder, and the eight hex characters from a new GUID keep the name
    ''' apart from entries earlier runs left in the registry, which Dispose does not remove.
    ''' </summary>
    Public ReadOnly Folder As String = NewFolder()
    Public ReadOnly Name As String = "Picker " & Guid.NewGuid.ToString("N").Substring(0, 8)
    ''' <summary>
    ''' The field initializer runs before the constructor body repoints HOMEDRIVE, so this holds the
    ''' value from before the fixture and Dispose can restore it.
    ''' </summary>
    Private ReadOnly homeDrive As String = Environment.GetEnvironmentVariable("HOMEDRIVE")
    ''' <summary>
    ''' HOMEDRIVE points at this throwaway folder while the fixture lives; Dispose deletes it.
    ''' </summary>
    Private ReadOnly home As String = NewFolder()
    Private ReadOnly Names() As String = {"Alpha", "Beta", "Gamma"}

    Public Sub New()
        ' Set first, so whatever Create, Register and the pickers read or write through HOMEDRIVE
        ' lands in the throwaway folder rather than the real home drive.
        Environment.SetEnvironmentVariable("HOMEDRIVE", home)
        AccountingProgram.Company.Create(Folder)
        AccountingProgram.Company.Register(Folder, Name)
        Licensed(Sub()
                     ' Fields(1) is a one-element array here, so Fill inserts a single company
                     ' record carrying the fixture's name.
                     Fill("COMPANY.DAT", New CompanyInformation, "CompanyName", {Name})
                     Fill("CHART.DAT", New Chart, "AccountID", {"1010", "1020", "1030"}, "AccountDescription", Names)
                     ' Values line up by position, so C3 is the only inactive customer; the
                     ' ExcludeInactive test relies on this to see C2 as the last row.
                     Fill("CUSTOMER.DAT", New Customers, "CustomerID", {"C1", "C2", "C3"}, "Index", {1, 2, 3}, "CustomerBillToName", Names, "Inactive", {False, False, True})
                     ' E2 and E3 are sales reps and E3 is inactive, so the sales-rep picker's
                     ' second row is E3 while the employee picker's is E2.
                     Fill("EMPLOYEE.DAT", New Employees, "EmployeeID", {"E1", "E2", "E3"}, "EmployeeName", Names, "SalesRep", {False, True, True}, "Inactive", {False, False, True})
                     Fill("LINEITEM.DAT", New LineItems, "ItemID", {"I1", "I2", "I3"}, "ItemDescription", Names, "Inactive", {False, False, True})
                     Fill("VENDOR.DAT", New Vendors, "VendorID", {"V1", "V2", "V3"}, "VendorName", Names)
                     Fill("TAXCODE.DAT", New TaxCodeRecord, "SalesTaxCode", {"T1", "T2", "T3"}, "Description", Names)
                     ' CustomerIndex values point at the customers' Index values, so job J2 (Index
                     ' 2) belongs to customer C2, whose ID shows in J2's tree node.
                     Fill("JOBS.DAT", New JobData, "JobID", {"J1", "J2", "J3"}, "Index", {1, 2, 3}, "CustomerIndex", {1, 2, 3}, "UsePhases", {True, True, True})
                     ' UsePhases and UseCostCodes are set so the job tree nests phases under each
                     ' job and cost codes under each phase, which is the path the SelectJob test
                     ' walks.
                     Fill("PHASE.DAT", New Phase, "PhaseID", {"P1", "P2", "P3"}, "Index", {1, 2, 3}, "UseCostCodes", {True, True, True})
                     Fill("COSTCODE.DAT", New Cost, "CostID", {"K1", "K2", "K3"}, "Index", {1, 2, 3})
                 End Sub)
    End Sub

    ''' <summary>
    ''' Inserts one record for each value of the first field through the record class. Fields
    ''' are pairs of a property name and its values, one a record.
    ''' </summary>
    Private Sub Fill(ByVal File As String, ByVal Record As Object, ByVal ParamArray Fields() As Object)
        ' Each call uses its own Btrieve object, and its ThreadIndex is the slot the record class
        ' binds to in Initialize.
        Dim b As New Btrieve
        ' Status 0 is success; any other status fails the fixture before a half-filled file can
        ' mislead the tests.
        Assert.Equal(0S, b.btOpen(Folder & "\" & File, 0))
        ' Record is typed Object, so Initialize, ClearRecord and the property sets are late-bound,
        ' and any record class with these members can be passed.
        Record.Initialize(b.ThreadIndex)
        ' The record count comes from the first field's values, so every other value array must be
        ' at least as long or indexing it throws.
        For i As Integer = 0 To Fields(1).Length - 1
            ' Cleared for each record, so fields not named start empty instead of keeping the
            ' previous record's values.
            Record.ClearRecord()
            For f As Integer = 0 To Fields.Length - 1 Step 2
                ' CallByName with CallType.Let assigns the i-th value to the property named in
                ' Fields(f), walking the name and value pairs two entries at a time.
                CallByName(Record, Fields(f), CallType.Let, Fields(f + 1)(i))
            Next
            Assert.Equal(0S, b.btInsert(0))
        Next
        b.btClose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' HOMEDRIVE is restored before the folders are deleted, so later code in the process sees
        ' the original value.
        Environment.SetEnvironmentVariable("HOMEDRIVE", homeDrive)
        ' The registry entry stays; without its folder no picker lists it.
        Directory.Delete(Folder, True)
        Directory.Delete(home, True)
    End Sub

End Class

''' <summary>
''' Each Select* class as a caller uses it: the dialog opens on the company folder (passed with a
''' trailing separator), the test picks in it, and the wrapper hands back the pick.
''' </summary>
Public Class PickerTests
    Implements IClassFixture(Of PickerCompany)

    Private ReadOnly company As PickerCompany
    Private ReadOnly folder As String

    ''' <summary>
    ''' xUnit creates one PickerCompany for the class and hands it to each test instance, so every
    ''' test here reads the same company data.
    ''' </summary>
    Public Sub New(ByVal Fixture As PickerCompany)
        company = Fixture
        ' Pickers get the folder with a trailing backslash, while the SelectCompany tests compare
        ' against company.Folder, which has none.
        folder = Fixture.Folder & "\"
    End Sub

    ''' <summary>
    ''' Runs Show; as soon as the dialog of type T is up and its Load handler (which may pump
    ''' messages) has returned, Act works it. Returns what Show returns.
    ''' </summary>
    Private Shared Function Drive(Of T As Form)(ByVal Show As Func(Of Boolean), ByVal Act As Action(Of T)) As Boolean
        ' Carries an exception out of the tick handler so it can be rethrown after Show returns,
        ' with the original as the inner exception.
        Dim failure As Exception = Nothing
        ' A Windows Forms timer ticks on the UI thread through the message loop the modal dialog
        ' runs, which is how Act reaches the dialog while Show is still blocked.
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       ' Polls every 50 ms until a visible form of type T is open;
                                       ' earlier ticks just return.
                                       Dim dialog As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible)
                                       If dialog Is Nothing Then Return
                                       ' Waits while the dialog's own Load handler is on the
                                       ' stack: Load can pump messages, so a tick can fire inside
                                       ' it and would then work a half-loaded form. A frame counts
                                       ' when its method name ends in _Load and the dialog is an
                                       ' instance of its type.
                                       If New Diagnostics.StackTrace().GetFrames.Any(Function(s) s.GetMethod.Name.EndsWith("_Load") AndAlso s.GetMethod.DeclaringType.IsInstanceOfType(dialog)) Then Return
                                       ' Stopped before Act runs, so neither messages Act pumps
                                       ' nor a nested Drive can run Act a second time.
                                       timer.Stop()
                                       Try
                                           Act(dialog)
                                       Catch ex As Exception
                                           failure = ex
                                           ' Closing the dialog ends its modal loop, so Show
                                           ' returns and the failure is rethrown instead of the
                                           ' test hanging.
                                           dialog.Close()
                                       End Try
                                   End Sub
            timer.Start()
            ' Blocks until the dialog closes, and the timer's ticks run in the meantime.
            Dim result As Boolean = Show()
            If failure IsNot Nothing Then Throw New Exception("In the dialog", failure)
            Return result
        End Using
    End Function

    ''' <summary>
    ''' Selecting a row and clicking accept is the user's path; which item becomes the pick is up to
    ''' the picker.
    ''' </summary>
    Private Shared Sub Choose(ByVal List As ListView, ByVal Row As Integer, ByVal Accept As Button)
        List.Items(Row).Selected = True
        Accept.PerformClick()
    End Sub

    <Fact>
    Public Sub ListPickersHandBackTheSecondRowAndFalseOnCancel()
        Licensed(Sub()
                     Using p As New SelectAccount
                         ' Row 1 is the second of three records, so accepting hands back 1020,
                         ' while cancelling makes ShowDialog return False.
                         Assert.True(Drive(Of AccountPickerForm)(Function() p.ShowDialog(folder), Sub(f) Choose(f.lstAccounts, 1, f.btnSelect)))
                         Assert.Equal("1020", p.AccountID)
                         Assert.False(Drive(Of AccountPickerForm)(Function() p.ShowDialog(folder), Sub(f) f.btnCancel.PerformClick()))
                     End Using
                     Using p As New SelectCustomer
                         Assert.True(Drive(Of CustomerSearchForm)(Function() p.ShowDialog(folder), Sub(f) Choose(f.lstCustomers, 1, f.btnSelect)))
                         Assert.Equal("C2", p.CustomerID)
                         Assert.False(Drive(Of CustomerSearchForm)(Function() p.ShowDialog(folder), Sub(f) f.btnCancel.PerformClick()))
                     End Using
                     Using p As New SelectEmployee
                         Assert.True(Drive(Of EmployeeLookupForm)(Function() p.ShowDialog(folder), Sub(f) Choose(f.EmployeeList, 1, f.OkButton)))
                         Assert.Equal("E2", p.EmployeeID)
                         Assert.False(Drive(Of EmployeeLookupForm)(Function() p.ShowDialog(folder), Sub(f) f.CancelButton.PerformClick()))
                     End Using
                     Using p As New SelectLineItem
                         Assert.True(Drive(Of ItemPickerForm)(Function() p.ShowDialog(folder), Sub(f) Choose(f.ItemListView, 1, f.OkButton)))
                         Assert.Equal("I2", p.ItemID)
                         Assert.False(Drive(Of ItemPickerForm)(Function() p.ShowDialog(folder), Sub(f) f.CancelButton.PerformClick()))
                     End Using
                     Using p As New SelectVendor
                         Assert.True(Drive(Of VendorDialog)(Function() p.ShowDialog(folder), Sub(f) Choose(f.ItemListView, 1, f.OkButton)))
                         Assert.Equal("V2", p.VendorID)
                         Assert.False(Drive(Of VendorDialog)(Function() p.ShowDialog(folder), Sub(f) f.CancelButton.PerformClick()))
                     End Using
                     ' Only E2 and E3 are sales reps.
                     Using p As New SelectSalesRep
                         Assert.True(Drive(Of SalesRepDialog)(Function() p.ShowDialog(folder), Sub(f) Choose(f.ItemListView, 1, f.OkButton)))
                         ' The list has only two rows, E2 then E3, so row 1 is E3 here rather than
                         ' E2 as in the employee picker.
                         Assert.Equal("E3", p.EmployeeID)
                         Assert.False(Drive(Of SalesRepDialog)(Function() p.ShowDialog(folder), Sub(f) f.CancelButton.PerformClick()))
                     End Using
                     Using p As New SelectSalesTaxCode
                         Assert.True(Drive(Of SalesTaxCodeDialog)(Function() p.ShowDialog(folder), Sub(f) Choose(f.ItemListView, 1, f.OkButton)))
                         Assert.Equal("T2", p.SalesTaxCode)
                         Assert.False(Drive(Of SalesTaxCodeDialog)(Function() p.ShowDialog(folder), Sub(f) f.CancelButton.PerformClick()))
                     End Using
                 End Sub)
    End Sub

    ''' <summary>The last row a list picker shows; the picker is then cancelled.</summary>
    Private Shared Function LastRow(Of T As Form)(ByVal Show As Func(Of Boolean), ByVal List As Func(Of T, ListView), ByVal Cancel As Func(Of T, Button)) As String
        Dim text As String = Nothing
        Drive(Of T)(Show, Sub(f)
                              ' The list is measured by VirtualListSize, so these pickers run the
                              ' ListView in virtual mode, where reading Items at an index fetches
                              ' that row on demand; the last index is the size minus one.
                              text = List(f).Items(List(f).VirtualListSize - 1).Text
                              ' Cancelling closes the dialog so Show returns; the result comes
                              ' from the captured text.
                              Cancel(f).PerformClick()
                          End Sub)
        Return text
    End Function

    <Fact>
    Public Sub ExcludeInactiveLeavesOutTheInactiveCustomerEmployeeAndItem()
        Dim lastRows As New List(Of String)
        Licensed(Sub()
                     ' Each pass appends the customer, employee and item rows in that order, first
                     ' with inactive records shown and then without.
                     For Each exclude In {False, True}
                         ' New pickers are made on each pass so ExcludeInactive is set before
                         ' ShowDialog.
                         Using c As New SelectCustomer With {.ExcludeInactive = exclude}, e As New SelectEmployee With {.ExcludeInactive = exclude}, i As New SelectLineItem With {.ExcludeInactive = exclude}
                             lastRows.Add(LastRow(Of CustomerSearchForm)(Function() c.ShowDialog(folder), Function(f) f.lstCustomers, Function(f) f.btnCancel))
                             lastRows.Add(LastRow(Of EmployeeLookupForm)(Function() e.ShowDialog(folder), Function(f) f.EmployeeList, Function(f) f.CancelButton))
                             lastRows.Add(LastRow(Of ItemPickerForm)(Function() i.ShowDialog(folder), Function(f) f.ItemListView, Function(f) f.CancelButton))
                         End Using
                     Next
                 End Sub)
        ' With all records shown the last rows are C3, E3 and I3. Excluding inactive drops exactly
        ' those, the only inactive records Fill set, leaving C2, E2 and I2.
        Assert.Equal({"C3", "E3", "I3", "C2", "E2", "I2"}, lastRows)
    End Sub

    <Fact>
    Public Sub SelectJobHandsBackJobPhaseAndCostAndShowsTheJobsCustomer()
        Licensed(Sub()
                     Using p As New SelectJob
                         Dim jobText As String = Nothing
                         Assert.True(Drive(Of JobTreeForm)(Function() p.ShowDialog(folder),
                                                            Sub(f)
                                                                ' Nodes(1) is the second job, J2, whose
                                                                ' CustomerIndex of 2 points at C2.
                                                                jobText = f.TreeView_JobData.Nodes(1).Text
                                                                ' Second job, first phase, third cost code; counted
                                                                ' from one, these positions are the 2, 1, 3 asserted
                                                                ' below.
                                                                f.TreeView_JobData.SelectedNode = f.TreeView_JobData.Nodes(1).Nodes(0).Nodes(2)
                                                                f.mwbtner_OKAY.PerformClick()
                                                            End Sub))
                         Assert.Equal({2, 1, 3}, {p.JobIndex, p.Phaseindex, p.CostIndex})
                         Assert.EndsWith("C2", jobText)
                         Assert.False(Drive(Of JobTreeForm)(Function() p.ShowDialog(folder), Sub(f) f.mwbtner_Cancel.PerformClick()))
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub FindMovesToTheTypedEntry()
        Licensed(Sub()
                     Using p As New SelectLineItem
                         Assert.True(Drive(Of ItemPickerForm)(Function() p.ShowDialog(folder),
                                                               Sub(f)
                                                                   ' This Drive is nested: clicking FindButton shows
                                                                   ' frmFind modally from inside the outer tick, and
                                                                   ' the inner timer works it. The outer timer is
                                                                   ' already stopped, so it does not act again.
                                                                   Drive(Of frmFind)(Function()
                                                                                         f.FindButton.PerformClick()
                                                                                         ' True is returned only to fit Drive's Func(Of
                                                                                         ' Boolean); the find dialog's result is not checked.
                                                                                         Return True
                                                                                     End Function,
                                                                                     Sub(find)
                                                                                         ' The search is lowercase gam against the
                                                                                         ' description Gamma, and I3 being picked shows the
                                                                                         ' find matches a partial entry without regard to
                                                                                         ' case.
                                                                                         find.TxtSearch.Text = "gam"
                                                                                         find.CmdOK.PerformClick()
                                                                                     End Sub)
                                                                   ' OK hands back whichever row Find moved the
                                                                   ' selection to.
                                                                   f.OkButton.PerformClick()
                                                               End Sub))
                         Assert.Equal("I3", p.ItemID)
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub SelectCompanyListsTheCompanyFromTheRegistryAndUserDataIni()
        Licensed(Sub()
                     Using p As New SelectCompany
                         Dim found As Integer
                         ' This ShowDialog returns a number, and comparing it with 1 gives the
                         ' Boolean Drive expects; the result is not asserted.
                         Drive(Of frmSelectCompany)(Function() p.ShowDialog() = 1,
                                                    Sub(f)
                                                        ' Rows are matched on the second column, which holds
                                                        ' the folder without a trailing separator. The
                                                        ' company appears once from the registry and once
                                                        ' from UserData.ini.
                                                        Dim rows = f.CompanyList.Items.Cast(Of ListViewItem).Where(Function(r) r.SubItems(1).Text = company.Folder).ToList
                                                        found = rows.Count
                                                        ' Registry rows come first, the UserData.ini rows last.
                                                        rows(1).Selected = True
                                                        ' b_Search accepts the selected row here, after
                                                        ' which p reports that row's path and name.
                                                        f.b_Search.PerformClick()
                                                    End Sub)
                         Assert.Equal(2, found)
                         Assert.Equal(company.Folder, p.CompanyPath)
                         Assert.Equal(company.Name, p.CompanyName)
                     End Using
                 End Sub)
    End Sub

    ''' <summary>
    ''' A preset folder, given with its separator, is preselected and handed back on OK; a preset
    ''' folder that no row lists comes back without the earlier pick's name and version; a cancel
    ''' after a row was clicked hands back nothing.
    ''' </summary>
    <Fact>
    Public Sub SelectCompanyPreselectsThePresetPathAndHandsBackNothingOnCancel()
        Licensed(Sub()
                     Using p As New SelectCompany
                         ' The preset path has a trailing separator, and it comes back without
                         ' one.
                         p.CompanyPath = folder
                         Drive(Of frmSelectCompany)(Function() p.ShowDialog() = 1, Sub(f) f.b_Search.PerformClick())
                         Assert.Equal({company.Folder, company.Name, "27.1"}, {p.CompanyPath, p.CompanyName, p.CompanyVersion})
                         p.CompanyPath = company.Folder & "-unlisted\"
                         Drive(Of frmSelectCompany)(Function() p.ShowDialog() = 1, Sub(f) f.b_Search.PerformClick())
                         ' The unlisted path is kept, minus its separator, but the name and
                         ' version are cleared rather than kept from the previous pick.
                         Assert.Equal({company.Folder & "-unlisted", "", ""}, {p.CompanyPath, p.CompanyName, p.CompanyVersion})
                         Drive(Of frmSelectCompany)(Function() p.ShowDialog() = 1,
                                                    Sub(f)
                                                        f.CompanyList.Items(0).Selected = True
                                                        ' Setting Selected does not raise Click, so the
                                                        ' private lv_Click handler declared on
                                                        ' CompanyLocatorForm is invoked through reflection.
                                                        ' That Invoke needs f to be a CompanyLocatorForm or
                                                        ' derived from it.
                                                        GetType(CompanyLocatorForm).GetMethod("lv_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f.CompanyList, EventArgs.Empty})
                                                        ' b_CI closes without accepting, and after the row
                                                        ' click all three values come back empty rather than
                                                        ' holding the earlier unlisted path.
                                                        f.b_CI.PerformClick()
                                                    End Sub)
                         Assert.Equal({"", "", ""}, {p.CompanyPath, p.CompanyName, p.CompanyVersion})
                     End Using
                 End Sub)
    End Sub

    ''' <summary>On a company with no records, OK in a list picker hands back the empty search text.</summary>
    <Fact>
    Public Sub ListPickersOnAnEmptyCompanyHandBackTheSearchText()
        ' This company has no records and is not registered, so only the list pickers given its
        ' path see it.
        Dim empty As String = NewFolder()
        AccountingProgram.Company.Create(empty)
        Licensed(Sub()
                     Using a As New SelectAccount, c As New SelectCustomer, e As New SelectEmployee, i As New SelectLineItem
                         ' Accepting with nothing listed hands back the search text, which is
                         ' empty because nothing was typed.
                         Drive(Of AccountPickerForm)(Function() a.ShowDialog(empty & "\"), Sub(f) f.btnSelect.PerformClick())
                         Drive(Of CustomerSearchForm)(Function() c.ShowDialog(empty & "\"), Sub(f) f.btnSelect.PerformClick())
                         Drive(Of EmployeeLookupForm)(Function() e.ShowDialog(empty & "\"), Sub(f) f.OkButton.PerformClick())
                         Drive(Of ItemPickerForm)(Function() i.ShowDialog(empty & "\"), Sub(f) f.OkButton.PerformClick())
                         Assert.Equal({"", "", "", ""}, {a.AccountID, c.CustomerID, e.EmployeeID, i.ItemID})
                     End Using
                 End Sub)
        Directory.Delete(empty, True)
    End Sub

    <Fact>
    Public Sub SelectDateHandsBackThePickedDate()
        Using p As New SelectDate
            p.SelectedDate = #3/15/2024#
            ' AddressOf binds the parameterless ShowDialog as the Func(Of Boolean) that Drive
            ' takes.
            Assert.True(Drive(Of DateSelectorForm)(AddressOf p.ShowDialog,
                                                   Sub(f)
                                                       ' SetDate alone moves the calendar without raising
                                                       ' DateSelected.
                                                       f.CalendarMonth1.SetDate(#3/20/2024#)
                                                       ' Invoking the protected OnDateSelected through
                                                       ' reflection raises DateSelected as a user's pick
                                                       ' would. Drive returning True shows the form then
                                                       ' closed with the pick accepted.
                                                       GetType(MonthCalendar).GetMethod("OnDateSelected", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.CalendarMonth1, {New DateRangeEventArgs(#3/20/2024#, #3/20/2024#)})
                                                   End Sub))
            ' The date handed back is the picked one, not the preset.
            Assert.Equal(#3/20/2024#, p.SelectedDate)
        End Using
    End Sub

End Class
