Imports System.Reflection
Imports MaintainCompanyInformation

' The tests share the library's slot table, its licence state and the company picker's globals.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' MainForm run as a user runs it, on a company made by the accounting program's stand-in: the
''' company picker and any message box are answered from a timer while they are shown.
''' </summary>
Public NotInheritable Class MainFormTests
    Implements IDisposable

    ''' <summary>
    ''' Root is shared by every test run; each instance gets its own company folder under it, named
    ''' after Name.
    ''' </summary>
    Private Shared ReadOnly Root As String = Path.Combine(Path.GetTempPath, "maintain-company-tests")
    ''' <summary>
    ''' The eight random hex characters keep each test's company distinct. The same Name is the
    ''' stored CompanyName, the registry value removed in Dispose and the last part of the Open
    ''' History key.
    ''' </summary>
    Private ReadOnly Name As String = "Maintain Test " & Guid.NewGuid.ToString("N").Substring(0, 8)
    Private ReadOnly Folder As String = Path.Combine(Root, Name)
    ''' <summary>
    ''' Holds the text of each message box that the timer in Open closes, in the order they were
    ''' closed, so a test can assert on what the user would have seen.
    ''' </summary>
    Private ReadOnly Messages As New List(Of String)

    ''' <summary>The text boxes and the record fields they show.</summary>
    Private Shared ReadOnly Boxes As String(,) = {
        {"tbCompanyName", "CompanyName"}, {"tbAddress1", "Address1"}, {"tbAddress2", "Address2"},
        {"tbCity", "City"}, {"tbState", "State"}, {"tbZipcode", "Zipcode"}, {"tbCountry", "Country"},
        {"tbTelephone", "PhoneNumber"}, {"tbFax", "FaxNumber"}, {"tbStateEmployerID", "SEIN"},
        {"tbStateUnemploymentID", "SUIN"}, {"tbWebSite", "WebSite"}, {"tbEmail", "Email"},
        {"tbFedEmployerID", "FEIN"}}

    ''' <summary>The company record as stored.</summary>
    Private ReadOnly Record As New Dictionary(Of String, Object) From {
        {"CompanyName", Name}, {"Address1", "12 Harbour Road"}, {"Address2", "Suite 4"},
        {"City", "Albany"}, {"State", "NY"}, {"Zipcode", "12207"}, {"Country", "USA"},
        {"PhoneNumber", "518-555-0100"}, {"FaxNumber", "518-555-0101"}, {"SEIN", "SE-1"},
        {"SUIN", "SU-2"}, {"WebSite", "www.example.com"}, {"Email", "office@example.com"},
        {"FEIN", "12-3456789"}, {"CompanyType", 3S}, {"PostingType", 1S}, {"IsCashBasis", True},
        {"LastArchiveDate", #3/14/2023#}, {"DBNServer", "DBSERVER"}, {"UseAuditTrail", True},
        {"DirDepActive", False}}

    ''' <summary>
    ''' In Visual Basic, shared field initializers run before the body of Shared Sub New, so this
    ''' directory exists before HOMEDRIVE is pointed at it.
    ''' </summary>
    Private Shared ReadOnly Home As String = Directory.CreateDirectory(Path.Combine(Root, "home")).FullName

    ''' <summary>
    ''' Runs once, before the first instance constructor, so the variable is set before any company
    ''' is made or any MainForm opens the picker.
    ''' </summary>
    Shared Sub New()
        ' Windows always sets HOMEDRIVE: the picker reads UserData.ini there.
        Environment.SetEnvironmentVariable("HOMEDRIVE", Home)
    End Sub

    ''' <summary>The company, its record, and locations: a warehouse (type 1) before three states.</summary>
    Public Sub New()
        ' The company is created and registered first, because the block below opens COMPANY.DAT
        ' and AFLOCAT.DAT inside Folder.
        AccountingProgram.Company.Create(Folder)
        AccountingProgram.Company.Register(Folder, Name)
        ' The records are written inside Licensed because btOpen returns AccessToFileDenied until
        ' RegisteredState is set, as BtrieveTests shows.
        Licensed(Sub()
                     Dim b As New PawCom2.Btrieve
                     Assert.Equal(0S, b.btOpen(Folder & "\COMPANY.DAT", 0))
                     Dim c As New PawCom2.CompanyInformation
                     ' Initialize is given the open file's ThreadIndex, so the properties set
                     ' below fill the record that b.btInsert(0) writes.
                     c.Initialize(b.ThreadIndex)
                     c.ClearRecord()
                     For Each field In Record
                         ' Each property is set through its name, so every key in Record must
                         ' match a CompanyInformation property exactly. ReadBack reads the same
                         ' keys back.
                         CallByName(c, field.Key, CallType.Let, field.Value)
                     Next
                     Assert.Equal(0S, b.btInsert(0))
                     b.btClose()
                     Assert.Equal(0S, b.btOpen(Folder & "\AFLOCAT.DAT", 0))
                     Dim l As New PawCom2.Aflocat
                     l.Initialize(b.ThreadIndex)
                     ' Each entry is a type digit, a space and a description: "1 Main warehouse"
                     ' gives LocationType 1 and Description "Main warehouse". The type-1 row lets
                     ' the first test check that only the three type-2 rows reach cboState.
                     For Each location In {"1 Main warehouse", "2 CA", "2 NY", "2 TX"}
                         l.ClearRecord()
                         l.LocationType = CInt(location.Substring(0, 1))
                         l.Description = location.Substring(2)
                         ' The location buffer is cleared and refilled before each insert, so each
                         ' row carries only its own type and description.
                         Assert.Equal(0S, b.btInsert(0))
                     Next
                     b.btClose()
                 End Sub)
    End Sub

    ''' <summary>
    ''' Removes the company and its listing: the picker takes about a second over each listed
    ''' folder that is gone.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The delete is recursive and removes the .DAT files written by the constructor.
        Directory.Delete(Folder, True)
        File.Delete(Path.Combine(Home, "UserData.ini"))
        Using key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Pegasus\Common\SystemSetup\Companies\Network\Local", True)
            ' The False argument makes DeleteValue do nothing, rather than throw, when the value
            ' is already gone.
            key.DeleteValue(Name, False)
        End Using
        ' The False argument lets disposal succeed for a test that never opened the company, when
        ' this key does not exist.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\Peachtree\Version\" & AccountingProgram.Company.VersionText & "\Open History\" & Name, False)
    End Sub

    <Fact>
    Public Sub Shows_the_company_and_saves_the_changes_with_OK()
        Licensed(Sub()
                     ' PickCompany selects the row whose folder column equals Folder. No message
                     ' box is expected during loading.
                     Using form As MainForm = Open(AddressOf PickCompany)
                         Assert.Empty(Messages)
                         For i As Integer = 0 To Boxes.GetUpperBound(0)
                             ' Each text box must show the stored field it maps to in Boxes, for
                             ' example tbTelephone showing PhoneNumber "518-555-0100".
                             Assert.Equal(Record(Boxes(i, 1)), Box(form, i).Text)
                         Next
                         ' The stored CompanyType 3S must appear as this entry in the business
                         ' type list.
                         Assert.Equal("Sole Proprietorship", form.cboBusinessTypeCode.Text)
                         ' The labels show PostingType 1S as "Real-Time", IsCashBasis True as
                         ' "Cash Basis", LastArchiveDate as day/month/year, the booleans as "Yes"
                         ' and "No", and the company folder as the directory.
                         Assert.Equal({"Real-Time", "Cash Basis", "14/03/2023", "DBSERVER", "Yes", "No", "Version 27.1", Folder},
                                      {form.lblPostingMethod.Text, form.lblAccountingMethod.Text, form.lblLastArchiveDate.Text, form.lblServer.Text,
                                       form.lblUsesAuditTrail.Text, form.lblDirectDepositActive.Text, form.lblVersion.Text, form.lblDirectory.Text})
                         ' Only the type-2 locations are listed, in the order they were stored.
                         ' The warehouse row is left out.
                         Assert.Equal({"CA", "NY", "TX"}, form.cboState.Items.Cast(Of String))
                         ' The list starts on the record's own State, "NY".
                         Assert.Equal("NY", form.cboState.SelectedItem)

                         ' Clicking the state box shows the list; picking a state writes it back.
                         Raise(form.tbState, "Click")
                         Assert.True(form.cboState.Visible)
                         ' Index 2 is "TX" in the list above. Selecting it must copy the state
                         ' into tbState.
                         form.cboState.SelectedIndex = 2
                         Assert.Equal("TX", form.tbState.Text)

                         For i As Integer = 0 To Boxes.GetUpperBound(0)
                             ' The state box is left alone because its value comes from the list.
                             ' Every other box gets "New " and its row index, for example tbCity
                             ' (row 3) gets "New 3".
                             If Boxes(i, 1) <> "State" Then Box(form, i).Text = "New " & i
                         Next
                         ' List index 4 must be saved as CompanyType 4S.
                         form.cboBusinessTypeCode.SelectedIndex = 4
                         ' OK must save and close the form itself, which IsDisposed confirms.
                         form.ToolStripButtonOK.PerformClick()
                         Assert.True(form.IsDisposed)
                     End Using
                 End Sub)

        ' The record is read back from the file after the form is gone, so the values come from
        ' disk, not from the form.
        Dim saved = ReadBack()
        For i As Integer = 0 To Boxes.GetUpperBound(0)
            Assert.Equal(If(Boxes(i, 1) = "State", "TX", "New " & i), saved(Boxes(i, 1)))
        Next
        Assert.Equal(4S, saved("CompanyType"))
        ' LastArchiveDate has no text box. It must survive the save unchanged.
        Assert.Equal(Record("LastArchiveDate"), saved("LastArchiveDate"))
    End Sub

    <Fact>
    Public Sub Cancel_closes_without_saving()
        ' The file is compared byte for byte, so Cancel must not rewrite COMPANY.DAT, even with
        ' identical values.
        Dim before As Byte() = File.ReadAllBytes(Path.Combine(Folder, "COMPANY.DAT"))
        Licensed(Sub()
                     Using form As MainForm = Open(AddressOf PickCompany)
                         form.tbCompanyName.Text = "Changed"
                         form.ToolStripButtonCancel.PerformClick()
                         Assert.True(form.IsDisposed)
                     End Using
                 End Sub)
        Assert.Equal(before, File.ReadAllBytes(Path.Combine(Folder, "COMPANY.DAT")))
    End Sub

    <Fact>
    Public Sub No_company_picked_says_so_and_closes()
        Licensed(Sub()
                     Using form As MainForm = Open(Function(picker)
                                                       ' b_CI is pressed with no row selected. Returning
                                                       ' True stops the timer from answering the picker
                                                       ' again.
                                                       picker.b_CI.PerformClick()
                                                       Return True
                                                   End Function)
                         ' Exactly one message box must appear, with this text.
                         Assert.Equal({"No company was selected."}, Messages)
                         Assert.True(form.IsDisposed)
                     End Using
                 End Sub)
    End Sub

    ''' <summary>
    ''' Makes and shows MainForm as the program does. While it waits, a timer answers the company
    ''' picker through Answer once its list is loaded (Answer returns False to wait longer), and
    ''' closes each message box, keeping its text.
    ''' </summary>
    Private Function Open(ByVal Answer As Func(Of PawCom2.CompanyLocatorForm, Boolean)) As MainForm
        ' This flag flips once Answer returns True. Later ticks leave the picker alone but keep
        ' closing message boxes.
        Dim answered As Boolean = False
        ' A Windows Forms timer ticks on the UI thread only while messages are pumped: inside the
        ' picker's or a message box's modal loop, or in DoEvents. It is started before MainForm is
        ' made so it is already running when those appear. Using disposes it when Open returns.
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    ' The list is copied because closing a form changes Application.OpenForms
                    ' during the loop.
                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                        If f.GetType.Name = "MessageBoxForm" Then
                            ' The box's text is read from its non-public field before the box is
                            ' closed.
                            Messages.Add(CStr(f.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
                            f.Close()
                        ElseIf TypeOf f Is PawCom2.CompanyLocatorForm AndAlso Not answered AndAlso CType(f, PawCom2.CompanyLocatorForm).CountLabel.Text.StartsWith("There") Then
                            answered = Answer(CType(f, PawCom2.CompanyLocatorForm))
                        End If
                    Next
                End Sub
            timer.Start()
            Dim form As New MainForm
            form.Show()
            ' DoEvents lets messages already queued by Show run before the caller starts
            ' asserting.
            Application.DoEvents()
            Return form
        End Using
    End Function

    ''' <summary>Selects the company's row in the picker and presses its OK button.</summary>
    Private Function PickCompany(ByVal Picker As PawCom2.CompanyLocatorForm) As Boolean
        ' SubItems(1) holds the company folder. Returning False when the row is missing makes the
        ' next tick try again.
        Dim row = Picker.CompanyList.Items.Cast(Of ListViewItem).FirstOrDefault(Function(r) r.SubItems(1).Text = Folder)
        If row Is Nothing Then Return False
        row.Selected = True
        Picker.b_Search.PerformClick()
        Return True
    End Function

    Private Shared Function Box(ByVal Form As MainForm, ByVal Index As Integer) As Control
        ' The search includes nested containers. Indexing (0) throws if no control has the name
        ' given in Boxes.
        Return Form.Controls.Find(Boxes(Index, 0), True)(0)
    End Function

    ''' <summary>Raises a control's event as a user action would.</summary>
    Private Shared Sub Raise(ByVal Control As Control, ByVal EventName As String)
        ' The protected On<Event>(EventArgs) method is called by reflection, because an event
        ' cannot be raised from outside its control. For example, "Click" calls OnClick.
        Control.GetType.GetMethod("On" & EventName, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {GetType(EventArgs)}, Nothing).Invoke(Control, {EventArgs.Empty})
    End Sub

    ''' <summary>The company record read back through CompanyInformation.</summary>
    Private Function ReadBack() As Dictionary(Of String, Object)
        Dim values As New Dictionary(Of String, Object)
        Licensed(Sub()
                     Dim b As New PawCom2.Btrieve
                     Assert.Equal(0S, b.btOpen(Folder & "\COMPANY.DAT", 0))
                     Dim c As New PawCom2.CompanyInformation
                     c.Initialize(b.ThreadIndex)
                     ' The record is positioned on the first entry of key 0 before its properties
                     ' are read.
                     Assert.Equal(0S, b.btGetFirst(0))
                     For Each field As String In Record.Keys
                         ' Values come back as Object, so CompanyType compares equal only to a
                         ' boxed Short such as 4S.
                         values(field) = CallByName(c, field, CallType.Get)
                     Next
                     b.btClose()
                 End Sub)
        Return values
    End Function

    ''' <summary>Runs a body with the library registered, as only a test may do.</summary>
    Private Shared Sub Licensed(ByVal Body As Action)
        ' The Finally block clears the state even when an assertion throws, so a failed test never
        ' leaves the library registered for the next one.
        PawCom2.Globals.RegisteredState = True
        Try
            Body()
        Finally
            PawCom2.Globals.RegisteredState = False
        End Try
    End Sub

End Class
