Imports System.Reflection
Imports AvaTax_for_Sage_50
Imports Avalara.AvaTax.RestClient

''' <summary>
''' The document jobs: select, compute and write back, commit, inspect, server history,
''' auto-update and the customers' tax codes, each on a fresh company and an empty service store.
''' </summary>
Public Class TransactionTests

    ''' <summary>
    ''' A field, so the new instance xUnit makes for each test gives every test its own Books: a new
    ''' SalesCompany folder and an emptied service store.
    ''' </summary>
    Private ReadOnly books As New Books

    <Fact>
    Public Sub SelectedDocumentsAreComputedWrittenBackAndCommitted()
        ' With code BELLWOOD, Settings also builds the shared client and looks up the company id
        ' before formMain opens.
        Settings(CompanyFolder:=books.Folder, CompanyCode:="BELLWOOD")
        Dim listed() As String = Nothing, statuses() As String = Nothing, opened As String = Nothing
        ' One formMain step runs the whole job; each click that shows a dialog is answered by the
        ' next queued step inside that dialog's modal loop.
        [When](Of formMain)(Sub(f)
                                Raise(f.ButtonSelectJournalTransaction, "Click")
                                ' Column 2 of lvTransactions holds the reference number; Rows
                                ' joins the chosen columns of each row with spaces.
                                listed = Rows(f.lvTransactions, 2)
                                Raise(f.buttonComputeTaxes, "Click")
                                ' Items(1) is 1002 in the listed order; clicking the list with it
                                ' selected opens formShowTransaction.
                                f.lvTransactions.Items(1).Selected = True
                                Raise(f.lvTransactions, "Click")
                                Raise(f.buttonCommitTax, "Click")
                                statuses = Rows(f.lvTransactions, 2, 6)
                                f.Close()
                            End Sub)
        [When](Of frmSelectTransaction)(Sub(f)
                                            ' The range covers March of last year only, so April's
                                            ' 1004 is left out and 1001, 1002 and 1003 are listed.
                                            f.dtpStartDate.Value = books.March(1)
                                            f.dtpEndDate.Value = books.March(31)
                                            Raise(f.buttonOK, "Click")
                                        End Sub)
        [When](Of formShowTransaction)(Sub(f)
                                           ' Find with True searches all nested controls for the
                                           ' reference label by its name.
                                           opened = f.Controls.Find("labelReferenceNo", True)(0).Text
                                           f.Close()
                                       End Sub)
        Licensed(Sub() Run(Function() New formMain))

        Assert.Equal({"1001", "1002", "1003"}, listed)
        Assert.Equal("1002", opened)
        ' 1001, posted without item rows, is still New, while 1002 and 1003 end up Committed.
        Assert.Equal({"1001 New", "1002 Committed", "1003 Committed"}, statuses)
        ' Invoice 1002: header, tax row, receivables and tax accounts, customer C1; credit memo
        ' 1003 (posted to the same accounts): header, new tax row, customer C2.
        Dim got As New List(Of Double)
        ' Each Look finds one record by key and adds the fields read, so the order of these calls
        ' is the order of the expected array.
        Licensed(Sub()
                     ' Key 1 of JRNLHDR.DAT is looked up by NRecord: header 2 is invoice 1002,
                     ' whose amount grows from 100 to 106.5 with the 6.5 tax.
                     books.Look("JRNLHDR.DAT", New PawCom2.JrnlHdr, 1, Sub(h) got.Add(h.Amount), 2)
                     books.Look("JRNLROW.DAT", New PawCom2.JrnlRow, 1, Sub(r) got.Add(r.Amount), 2, 2)
                     ' Period 17 is March of last year (15 + 0 × 12 + 3 - 1). Account 1 gets debit
                     ' 6.5, credit -3.25 and activity 3.25 (6.5 - 3.25); account 2 gets debit
                     ' 3.25, credit -6.5 and activity -3.25.
                     For Each account As Integer In {1, 2}
                         books.Look("CHART.DAT", New PawCom2.Chart, 3, Sub(c) got.AddRange({c.Debit(17S), c.Credit(17S), c.Activity(17S)}), account)
                     Next
                     ' Customer C1 (index 1) shows sales 6.5 and balance 6.5 for the added tax
                     ' alone, and a last invoice amount of 106.5.
                     books.Look("CUSTOMER.DAT", New PawCom2.Customers, 4, Sub(c) got.AddRange({c.Sales(17S), c.CurrentBalance, c.LastInvoiceAmount}), 1)
                     ' Credit memo 1003 goes from -50 to -53.25, its 3.25 tax being half the
                     ' invoice's on half the amount; customer C2's sales and balance both fall by
                     ' 3.25.
                     books.Look("JRNLHDR.DAT", New PawCom2.JrnlHdr, 1, Sub(h) got.Add(h.Amount), 3)
                     books.Look("JRNLROW.DAT", New PawCom2.JrnlRow, 1, Sub(r) got.Add(r.Amount), 3, 2)
                     books.Look("CUSTOMER.DAT", New PawCom2.Customers, 4, Sub(c) got.AddRange({c.Sales(17S), c.CurrentBalance}), 2)
                 End Sub)
        Assert.Equal({106.5, -6.5, 6.5, -3.25, 3.25, 3.25, -6.5, -3.25, 6.5, 6.5, 106.5, -53.25, 3.25, -3.25, -3.25}, got.ToArray)
    End Sub

    <Fact>
    Public Sub ServerHistoryListsSortsShowsLinesAndVoidsAndDeletes()
        Settings(CompanyFolder:=books.Folder, CompanyCode:="BELLWOOD")
        ' gblTransactions is loaded with March's documents and 1001 is dropped before ComputeTaxes
        ' runs; the history below expects exactly 1002 and 1003 in the service.
        Licensed(Sub()
                     gblTransactions = frmSelectTransaction.ReadTransactions(books.March(1), books.March(31), "All")
                     gblTransactions.RemoveAll(Function(t) t.Reference = "1001")
                     ComputeTaxes(New List(Of TransactionModel))
                 End Sub)
        Dim listed() As String = Nothing, left() As String = Nothing, line As String = Nothing, addresses As Integer
        [When](Of frmShowServerRecords)(Sub(f)
                                            ' Clicking the From box opens frmDate, whose step
                                            ' picks March 1 and raises DateSelected as a calendar
                                            ' pick would.
                                            Raise(f.ComboBoxFrom, "Click")
                                            ' Two clicks on column 3, the reference, sort it and
                                            ' then reverse it, so 1003 comes before 1002.
                                            RaiseWith(f.lvTransactions, "ColumnClick", New ColumnClickEventArgs(3))
                                            RaiseWith(f.lvTransactions, "ColumnClick", New ColumnClickEventArgs(3))
                                            listed = Rows(f.lvTransactions, 3, 4)
                                            ' Items(0) is 1003 after the sort; Lines and Addresses
                                            ' each open a dialog answered by a queued step, then
                                            ' Void cancels that record.
                                            f.lvTransactions.Items(0).Selected = True
                                            Raise(f.btnLines, "Click")
                                            Raise(f.btnAddresses, "Click")
                                            Raise(f.btnVoidSelected, "Click")
                                            ' 1002 is selected by its reference and deleted,
                                            ' leaving only the voided 1003 with status Cancelled.
                                            f.lvTransactions.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(3).Text = "1002").Selected = True
                                            Raise(f.btnDeleteSelected, "Click")
                                            left = Rows(f.lvTransactions, 3, 4)
                                            f.Close()
                                        End Sub)
        [When](Of frmDate)(Sub(f)
                               f.MonthCalendar1.SetDate(books.March(1))
                               RaiseWith(f.MonthCalendar1, "DateSelected", New DateRangeEventArgs(books.March(1), books.March(1)))
                           End Sub)
        [When](Of frmTransactionLines)(Sub(f)
                                           ' Column 6 of the first line holds its description,
                                           ' Return for 1003's item row.
                                           line = f.lvLines.Items(0).SubItems(6).Text
                                           f.Close()
                                       End Sub)
        [When](Of frmTransactionAddresses)(Sub(f)
                                               addresses = f.lvAddresses.Items.Count
                                               f.Close()
                                           End Sub)
        Licensed(Sub() Run(Function() New frmShowServerRecords))

        Assert.Equal({"1003 Saved", "1002 Saved"}, listed)
        Assert.Equal("Return", line)
        Assert.Equal(2, addresses)
        Assert.Equal({"1003 Cancelled"}, left)
    End Sub

    ''' <summary>
    ''' Service records made elsewhere: one with a book document's code, type, date and reference
    ''' code is that document, and one without a reference code is shown as missing from the books.
    ''' </summary>
    <Fact>
    Public Sub RecordsMadeElsewhereAreMatchedToTheBooksOrShownMissing()
        Settings(CompanyFolder:=books.Folder, CompanyCode:="BELLWOOD")
        Licensed(Sub()
                     ' GetTransactions builds each code as customer:reference, so C1:1002 is
                     ' invoice 1002 of customer C1.
                     Dim invoice = New AccountingSoftwareRoutines().GetTransactions(books.March(1), books.March(31), "All").Single(Function(t) t.code = "C1:1002")
                     ' The first record copies the book invoice's code, type, date and reference
                     ' code; the second, C2:2001, has no book document and no reference code.
                     For Each made In {invoice, New TransactionModel With {.code = "C2:2001", .type = DocumentType.SalesInvoice, .date = books.March(12)}}
                         Dim model As New CreateTransactionModel With {.code = made.code, .type = made.type, .date = made.date.Value, .referenceCode = made.referenceCode,
                             .companyCode = "BELLWOOD", .addresses = New AddressesModel With {.singleLocation = New AddressLocationInfo With {.region = "WA", .country = "US"}}}
                         model.lines.Add(New LineItemModel With {.amount = 100D})
                         ' Both go straight into the service store through the shared client, not
                         ' through the program's compute.
                         gblLocalClient.CreateTransaction(Nothing, model)
                     Next
                 End Sub)
        Dim shown() As String = Nothing
        [When](Of frmShowServerRecords)(Sub(f)
                                            Raise(f.ComboBoxFrom, "Click")
                                            ' Each row gives its reference and its ForeColor name:
                                            ' Black for a record matched to the books, Red for one
                                            ' missing from them.
                                            shown = f.lvTransactions.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(3).Text & " " & i.ForeColor.Name).ToArray
                                            f.Close()
                                        End Sub)
        ' The From click opens frmDate, answered here with March 1.
        [When](Of frmDate)(Sub(f) RaiseWith(f.MonthCalendar1, "DateSelected", New DateRangeEventArgs(books.March(1), books.March(1))))
        Licensed(Sub() Run(Function() New frmShowServerRecords))
        Assert.Equal({"1002 Black", "2001 Red"}, shown)
    End Sub

    ''' <summary>A line the service sends with its optional numbers empty still gets its row.</summary>
    <Fact>
    Public Sub TransactionLinesListALineWithEmptyOptionalFields()
        Dim rows As Integer
        [When](Of frmTransactionLines)(Sub(f)
                                           rows = f.lvLines.Items.Count
                                           f.Close()
                                       End Sub)
        ' The line sets only id, lineNumber and tax; its other fields keep their defaults.
        Run(Function() New frmTransactionLines(New List(Of TransactionLineModel) From {New TransactionLineModel With {.id = 7, .lineNumber = "1", .tax = 1.3D}}))
        Assert.Equal(1, rows)
        ' An empty Messages means no message box or unwaited error dialog came up while the list
        ' was filled.
        Assert.Empty(Messages)
    End Sub

    ''' <summary>
    ''' A row with no item after an item row takes the default code, not the code mapped to that
    ''' item.
    ''' </summary>
    <Fact>
    Public Sub ALineWithoutAnItemTakesTheDefaultTaxCode()
        Settings(CompanyFolder:=books.Folder, CompanyCode:="BELLWOOD")
        ' The item mapping is set in memory only: item I7 maps to BW-TOOLS.
        ReDim gblItemTaxCodes(0)
        gblItemTaxCodes(0).ItemID = "I7"
        gblItemTaxCodes(0).TaxCode = "BW-TOOLS"
        gblNumberOfItemTaxCodeRecords = 1
        Dim codes As String() = Nothing
        Licensed(Sub()
                     ' I7 is added with index 7, the ItemIndex the first row points at.
                     books.Put("LINEITEM.DAT", New PawCom2.LineItems, Sub(i)
                                                                         i.ItemID = "I7"
                                                                         i.Index = 7
                                                                     End Sub)
                     books.Put("JRNLROW.DAT", New PawCom2.JrnlRow, Sub(r)
                                                                      books.Row(6, 1, 0, -30, 0, "Widget").Invoke(r)
                                                                      r.ItemIndex = 7
                                                                  End Sub, books.Row(6, 2, 0, -5, 0, "Handling"))
                     ' GetTransactionLines(6) reads those rows and gives one tax code per line, in
                     ' line order.
                     codes = New AccountingSoftwareRoutines().GetTransactionLines(6).Select(Function(l) l.taxCode).ToArray
                 End Sub)
        ' The second row, having no item, gets O0000000 and must not inherit BW-TOOLS from the row
        ' above it.
        Assert.Equal({"BW-TOOLS", "O0000000"}, codes)
    End Sub

    <Fact>
    Public Sub AChangeToTheJournalComputesItsNewDocument()
        Settings(CompanyFolder:=books.Folder, CompanyCode:="BELLWOOD")
        ' Auto update is switched on, with its results shown, and saved, so formMain starts with
        ' it on.
        gblAutoUpdate = True
        gblShowAutoUpdateResults = CStr(True)
        UpdateXmlGeneralData()
        Dim started As Date = Now, shown() As String = Nothing
        [When](Of formMain)(Sub(f)
                                ' Header 5 and its rows are written while formMain is open and
                                ' dated today, after the start time taken above.
                                books.Put("JRNLHDR.DAT", New PawCom2.JrnlHdr, books.Header(5, "1005", 1, 8, Today, 20))
                                books.Put("JRNLROW.DAT", New PawCom2.JrnlRow, books.Row(5, 0, 0, 20, 1), books.Row(5, 1, 0, -20, 0, "Widget"))
                                ' The step polls, pumping messages, until the status label starts
                                ' with Auto update or 30 seconds pass; the update has to happen on
                                ' its own, not from a click.
                                Do Until f.Controls.Find("lblStatus", True)(0).Text.StartsWith("Auto update") OrElse (Now - started).TotalSeconds > 30
                                    Application.DoEvents()
                                    Threading.Thread.Sleep(50)
                                Loop
                                ' Columns 2, 5 and 6 are reference, tax and status: 1.30 on 20.00
                                ' is the same 6.5 per cent the service gave 1002 on 100.00.
                                shown = Rows(f.lvTransactions, 2, 5, 6)
                                f.Close()
                            End Sub)
        ' gblAutoUpdate is reset in Finally so that a failing Run cannot leave auto update on for
        ' later tests, which share the globals.
        Try
            Licensed(Sub() Run(Function() New formMain))
        Finally
            gblAutoUpdate = False
        End Try

        Assert.Equal({"1005 1.30 Saved"}, shown)
        ReadXMLGeneralData()
        ' The saved last timestamp must fall between one second before the start and now, so it
        ' was written during this run.
        Assert.InRange(gblSage50LastTimestamp, started.AddSeconds(-1), Now)
    End Sub

    <Fact>
    Public Sub SetCustomerTaxCodesChangesOnlyTheCheckedAddresses()
        Settings(CompanyFolder:=books.Folder, CompanyCode:="BELLWOOD")
        Dim shown() As String = Nothing
        [When](Of frmSetTaxcodes)(Sub(f)
                                      ' Two clicks on column 0 sort by customer and then reverse
                                      ' it, so C2's row comes first.
                                      RaiseWith(f.lvTaxCodes, "ColumnClick", New ColumnClickEventArgs(0))
                                      RaiseWith(f.lvTaxCodes, "ColumnClick", New ColumnClickEventArgs(0))
                                      ' Only C1's Ship To 1 address and C2's address are checked;
                                      ' C1's Bill To stays unchecked.
                                      For Each i As ListViewItem In f.lvTaxCodes.Items
                                          i.Checked = i.SubItems(4).Text = "Ship To 1" OrElse i.Text = "C2"
                                      Next
                                      ' AVATAX is applied to the checked rows; columns 0, 4 and 5
                                      ' give customer, address and tax code.
                                      f.cbTaxCodes.SelectedItem = "AVATAX"
                                      Raise(f.btnChangeTaxCodes, "Click")
                                      shown = Rows(f.lvTaxCodes, 0, 4, 5)
                                      f.Close()
                                  End Sub)
        Licensed(Sub() Run(Function() New frmSetTaxcodes))

        Assert.StartsWith("C2 ", shown(0))
        ' Sorted for a fixed order: the unchecked C1 Bill To keeps EXEMPT from the books and the
        ' two checked rows now read AVATAX.
        Assert.Equal({"C1 Bill To EXEMPT", "C1 Ship To 1 AVATAX", "C2 Bill To AVATAX"}, shown.OrderBy(Function(s) s).ToArray)
    End Sub

    ''' <summary>
    ''' Builds one string per row from the given columns joined by a space, e.g. columns 2 and 6
    ''' give "1002 Committed".
    ''' </summary>
    Private Shared Function Rows(ByVal List As ListView, ByVal ParamArray Columns() As Integer) As String()
        Return List.Items.Cast(Of ListViewItem).Select(Function(i) String.Join(" ", Columns.Select(Function(c) i.SubItems(c).Text))).ToArray
    End Function

    ''' <summary>
    ''' Like Raise, but finds the On&lt;Event&gt; overload by the argument's own type, such as
    ''' OnColumnClick(ColumnClickEventArgs), which Raise cannot reach because it only looks for an
    ''' EventArgs parameter.
    ''' </summary>
    Private Shared Sub RaiseWith(ByVal Control As Control, ByVal EventName As String, ByVal Args As EventArgs)
        Control.GetType.GetMethod("On" & EventName, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {Args.GetType}, Nothing).Invoke(Control, {Args})
    End Sub

End Class

''' <summary>
''' The company the document jobs work on: SalesCompany's customers C1 (index 1) and C2 (2),
''' chart accounts 1 (receivables) and 2 (sales tax), the tax code AVATAX of authority AVA
''' (account 2) and EXEMPT, periods 15 to 38 for the months of last year and this, three customer
''' addresses with code EXEMPT, and posted sales documents shipped to Washington: in March of last
''' year invoice 1001 without lines, invoice 1002 of 100.00 with a tax row and credit memo 1003
''' of 50.00; invoice 1004 of 10.00 in April.
''' </summary>
Public NotInheritable Class Books

    ''' <summary>
    ''' Each Books makes its own SalesCompany, so each test's documents go to a new folder.
    ''' </summary>
    Private ReadOnly Company As New SalesCompany
    ''' <summary>
    ''' Initialised after Company because field initialisers run in declaration order; placed above
    ''' it, Company would still be Nothing here.
    ''' </summary>
    Public ReadOnly Folder As String = Company.Folder
    ''' <summary>
    ''' Shared, so computed once: last year, the year of the March documents and of periods 15 to
    ''' 26.
    ''' </summary>
    Private Shared ReadOnly Year As Integer = Today.Year - 1

    Public Sub New()
        ' The Sandbox store file under the store folder that Place sets up; deleting it empties
        ' what the service holds before this company's documents are sent.
        Dim store As String = Path.Combine(Place.Root, "store", "Sandbox.xml")
        If File.Exists(store) Then File.Delete(store)
        Licensed(Sub()
                     ' Chart indexes 1 and 2 are the receivables and sales tax accounts that rows
                     ' name by AccountIndex and Look finds by key 3.
                     Company.Insert("CHART.DAT", New PawCom2.Chart, {"AccountID", "11000", "Index", 1}, {"AccountID", "23100", "Index", 2})
                     ' Authority AVA posts to account index 2, the account the tax rows also use.
                     Company.Insert("TAXAUTH.DAT", New PawCom2.TaxAuthority, {"ID", "AVA", "AccountIndex", 2})
                     Put("TAXCODE.DAT", New PawCom2.SalesTaxCode, Sub(c)
                                                                     c.SalesTaxCode = "AVATAX"
                                                                     c.Authority(1) = "AVA"
                                                                 End Sub, Sub(c) c.SalesTaxCode = "EXEMPT")
                     Put("GENERAL.DAT", New PawCom2.GeneralData, Sub(g)
                                                                    ' CurrentPeriod is today's period; in June, for
                                                                    ' example, it is 15 + 12 + 6 - 1 = 32.
                                                                    g.CurrentPeriod = Period(Today)
                                                                    ' Period p covers month p - 14 from January of last
                                                                    ' year, and DateSerial rolls months above 12 into
                                                                    ' this year, so 15 is January of last year and 38
                                                                    ' December of this year; day 0 of the next month is
                                                                    ' the last day, e.g. p = 15 ends on January 31.
                                                                    For p As Short = 15 To 38
                                                                        g.PeriodStartDate(p) = DateSerial(Year, p - 14, 1)
                                                                        g.PeriodEndDate(p) = DateSerial(Year, p - 13, 0)
                                                                    Next
                                                                End Sub)
                     ' Address type 0 shows as Bill To and type 1 as Ship To 1; every address
                     ' starts with EXEMPT, which frmSetTaxcodes later changes.
                     Company.Insert("ADDRESS.DAT", New PawCom2.Addresses,
                                    {"AddressRecordNumber", 1, "CustomerRecordNumber", 1, "AddressTypeNumber", 0, "Name", "Harbor Office", "TaxCode", "EXEMPT"},
                                    {"AddressRecordNumber", 2, "CustomerRecordNumber", 1, "AddressTypeNumber", 1, "Name", "Dock 9", "TaxCode", "EXEMPT"},
                                    {"AddressRecordNumber", 3, "CustomerRecordNumber", 2, "AddressTypeNumber", 0, "Name", "Bellwood Hardware", "TaxCode", "EXEMPT"})
                     ' 1001 has amount 0 and no rows, invoice 1002 is for 100, credit memo 1003
                     ' (JournalEx 9) is for -50 on customer 2, and 1004 falls in April.
                     Put("JRNLHDR.DAT", New PawCom2.JrnlHdr, Header(1, "1001", 1, 8, March(3), 0), Header(2, "1002", 1, 8, March(10), 100),
                         Header(3, "1003", 2, 9, March(20), -50), Header(4, "1004", 1, 8, New Date(Year, 4, 5), 10))
                     Put("JRNLROW.DAT", New PawCom2.JrnlRow, Row(2, 0, 0, 100, 1), Row(2, 1, 0, -100, 0, "Widget"), Row(2, 2, 5, 0, 2),
                         Row(3, 0, 0, -50, 1), Row(3, 1, 0, 50, 0, "Return"), Row(4, 0, 0, 10, 1), Row(4, 1, 0, -10, 0, "Widget"))
                 End Sub)
    End Sub

    ''' <summary>
    ''' Dates in March of last year, the month the tests select.
    ''' </summary>
    Public Function March(ByVal Day As Integer) As Date
        Return New Date(Year, 3, Day)
    End Function

    ''' <summary>
    ''' 15 for January of last year, plus 12 per later year and one per month, e.g. 10 March of last
    ''' year gives 15 + 0 + 2 = 17.
    ''' </summary>
    Private Shared Function Period(ByVal Day As Date) As Short
        Return CShort(15 + (Day.Year - Year) * 12 + Day.Month - 1)
    End Function

    ''' <summary>A posted header of journal 3 (JournalEx 8 an invoice, 9 a credit memo) with code AVATAX.</summary>
    Public Function Header(ByVal NRecord As Integer, ByVal Reference As String, ByVal Customer As Integer, ByVal JournalEx As Short, ByVal Day As Date, ByVal Amount As Double) As Action(Of PawCom2.JrnlHdr)
        Return Sub(h)
                   ' JrnlTypeEx 2 goes with a credit memo (JournalEx 9), 0 with an invoice.
                   h.NRecord = NRecord : h.JournalID = 3 : h.JournalEx = JournalEx : h.JrnlTypeEx = If(JournalEx = 9, 2S, 0S)
                   h.Period = Period(Day) : h.Reference = Reference : h.IDNumber = Customer : h.TrxDate = Day : h.Posted = True
                   h.SalesTaxCode = "AVATAX" : h.Amount = Amount
                   ' Every header ships to the same Seattle, WA address, so all documents share
                   ' one ship-to location.
                   h.ShipToCity = "Seattle" : h.ShipToState = "WA" : h.ShipToZipcode = "98104" : h.ShipToCountry = "US"
               End Sub
    End Function

    ''' <summary>A row (TrxType 0 an item or, at line 0, the summary; 5 the tax) on an account index.</summary>
    Public Function Row(ByVal NRecord As Integer, ByVal LineNo As Short, ByVal TrxType As Short, ByVal Amount As Double, ByVal Account As Integer, Optional ByVal Description As String = "") As Action(Of PawCom2.JrnlRow)
        Return Sub(r)
                   r.NRecord = NRecord : r.LineNo = LineNo : r.JournalID = 3 : r.TrxType = TrxType : r.Amount = Amount
                   ' Only tax rows (TrxType 5) carry the tax code AVATAX; every other row is left
                   ' blank.
                   r.AccountIndex = Account : r.Description = Description : r.TaxCode = If(TrxType = 5, "AVATAX", "")
               End Sub
    End Function

    ''' <summary>Inserts one record per Fill through the record class.</summary>
    Public Sub Put(Of T)(ByVal File As String, ByVal Record As T, ByVal ParamArray Fills() As Action(Of T))
        Dim b As New PawCom2.Btrieve
        Assert.Equal(0S, b.btOpen(Folder & "\" & File, 0))
        ' T has no constraint, so Initialize and ClearRecord are called late bound through
        ' CallByName.
        CallByName(Record, "Initialize", CallType.Method, b.ThreadIndex)
        For Each Fill As Action(Of T) In Fills
            ' The record is reused for every Fill, so it is cleared first; otherwise fields set
            ' for the previous record would be inserted again.
            CallByName(Record, "ClearRecord", CallType.Method)
            Fill(Record)
            ' Each Fill inserts one record, and any status other than 0 fails the test at once.
            Assert.Equal(0S, b.btInsert(0))
        Next
        b.btClose()
    End Sub

    ''' <summary>Hands Read the record found on Key by its Int32 parts (an Int16 part takes one too).</summary>
    Public Sub Look(Of T)(ByVal File As String, ByVal Record As T, ByVal Key As Short, ByVal Read As Action(Of T), ByVal ParamArray Parts() As Integer)
        Dim b As New PawCom2.Btrieve
        Assert.Equal(0S, b.btOpen(Folder & "\" & File, 0))
        CallByName(Record, "Initialize", CallType.Method, b.ThreadIndex)
        For i As Integer = 0 To Parts.Length - 1
            ' Part i is written as an Int32 at byte offset 4 × i, so parts (2, 2) fill offsets 0
            ' and 4; an Int16 key field still takes a full 4-byte part.
            b.SetKeyInt32(Parts(i), CShort(4 * i))
        Next
        ' btGetEqual on the given key number loads the matching record into Record, and a miss
        ' fails the assertion before Read runs.
        Assert.Equal(0S, b.btGetEqual(Key))
        ' Read sees the record while the file is still open; the file is closed only afterwards.
        Read(Record)
        b.btClose()
    End Sub

End Class
