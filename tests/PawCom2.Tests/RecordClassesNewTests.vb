Imports PawCom2

''' <summary>
''' The record classes that 001, 002 and PawCom2's forms use, on a company folder made by the
''' accounting program's stand-in: records go in and come back through the classes, and the seeks
''' the programs make find the records they should.
''' </summary>
Public Class RecordClassesNewTests

    ''' <summary>
    ''' Each instance gets its own folder under the temp directory, named by a fresh GUID in "N"
    ''' form (32 hex digits, no dashes). xUnit builds a new instance for each test, so no test sees
    ''' records that another test inserted.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath, "pawcom2-tests", Guid.NewGuid.ToString("N"))

    ''' <summary>
    ''' Runs before every test, so each test starts on a newly created company folder whose data
    ''' files Open can find.
    ''' </summary>
    Public Sub New()
        AccountingProgram.Company.Create(folder)
    End Sub

    ''' <summary>Opens a data file of the company the way the programs name it.</summary>
    Private Function Open(ByVal Name As String) As Btrieve
        ' Joins the folder and file name with a backslash and opens the file in mode 0. The test
        ' fails at once unless the status is 0, so callers can seek and insert straight away; each
        ' caller owns the handle and closes it with btClose.
        Dim b As New Btrieve
        Assert.Equal(0S, b.btOpen(folder & "\" & Name, 0))
        Return b
    End Function

    <Fact>
    Public Sub CompanyInformationReadsBackAndSavesTheNameTheAddressFormEdits()
        ' Records go in through a class, the file is closed and reopened, and they are then read
        ' back, so the checked values have been through the file.
        Licensed(Sub()
                     Dim b = Open("COMPANY.DAT")
                     Dim c As New CompanyInformation
                     ' Initialize ties the record class to the handle's ThreadIndex; the read-back
                     ' shows that the assignments below land in the record that btInsert(0)
                     ' writes.
                     c.Initialize(b.ThreadIndex)
                     ' ClearRecord comes before the fields are filled, so any field not set here
                     ' keeps the class's cleared value.
                     c.ClearRecord()
                     c.CompanyName = "Acme Tools" : c.Address1 = "1 Main Street" : c.Address2 = "Suite 2"
                     c.City = "Springfield" : c.State = "IL" : c.Zipcode = "62701" : c.Country = "USA"
                     c.PhoneNumber = "555-0100" : c.FaxNumber = "555-0101" : c.SEIN = "S-1" : c.SUIN = "U-2"
                     c.FEIN = "F-3" : c.WebSite = "acme.example" : c.Email = "info@acme.example"
                     c.CompanyType = 3 : c.PostingType = 1 : c.IsCashBasis = True
                     c.LastArchiveDate = #12/31/2023# : c.DBNServer = "SERVER1" : c.UseAuditTrail = True : c.DirDepActive = True
                     Assert.Equal(0S, b.btInsert(0))
                     b.btClose()

                     ' 001 reads the first record on key 0 and saves it back with btUpdate(0).
                     b = Open("COMPANY.DAT")
                     ' The reopened file is a new handle, so the class is tied again to its
                     ' ThreadIndex before the read; every reopen below repeats this step.
                     c.Initialize(b.ThreadIndex)
                     Assert.Equal(0S, b.btGetFirst(0, 0))
                     ' Version is never assigned, yet 27.1 is expected, so that value comes from
                     ' the record class. Literals such as 3S and 1S carry the types the properties
                     ' return, since the arrays are compared element by element.
                     Assert.Equal(New Object() {"Acme Tools", "1 Main Street", "Suite 2", "Springfield", "IL", "62701", "USA", "555-0100", "555-0101", "S-1", "U-2", "F-3", "acme.example", "info@acme.example", 3S, 1S, True, #12/31/2023#, "SERVER1", True, True, 27.1},
                                  New Object() {c.CompanyName, c.Address1, c.Address2, c.City, c.State, c.Zipcode, c.Country, c.PhoneNumber, c.FaxNumber, c.SEIN, c.SUIN, c.FEIN, c.WebSite, c.Email, c.CompanyType, c.PostingType, c.IsCashBasis, c.LastArchiveDate, c.DBNServer, c.UseAuditTrail, c.DirDepActive, c.Version})
                     ' 002's address form saves the name through Name; it reads it through CompanyName.
                     c.Name = "Acme Tool Works"
                     ' btUpdate(0, 0) rewrites the record last read with btGetFirst on key 0; the
                     ' reopen that follows shows the new name reached the file.
                     Assert.Equal(0S, b.btUpdate(0, 0))
                     b.btClose()
                     b = Open("COMPANY.DAT")
                     c.Initialize(b.ThreadIndex)
                     ' The file holds a single record, so btStepFirst(0) can only land on the one
                     ' just updated.
                     Assert.Equal(0S, b.btStepFirst(0))
                     Assert.Equal("Acme Tool Works", c.CompanyName)
                     b.btClose()
                 End Sub)
    End Sub

    <Fact>
    Public Sub CustomersAreFoundByIndexOnKeys1And4AndKeepTheirPeriodAmounts()
        Licensed(Sub()
                     Dim b = Open("CUSTOMER.DAT")
                     Dim c As New PawCom2.Customers
                     c.Initialize(b.ThreadIndex)
                     ' BETA (index 7) goes in before ALPHA (index 3), so the key 0 walk at the end
                     ' shows ID order rather than insertion order. Telephone1 gets the index
                     ' appended, e.g. "555-017" for 7.
                     For Each x In {(7, "BETA"), (3, "ALPHA")}
                         c.ClearRecord()
                         c.Index = x.Item1 : c.CustomerID = x.Item2 : c.CustomerBillToName = x.Item2 & " Inc"
                         c.Telephone1 = "555-01" & x.Item1 : c.ResaleNumber = "R-" & x.Item2
                         Assert.Equal(0S, b.btInsert(0))
                     Next

                     ' 002 updates the customer of a document on key 4.
                     b.SetKeyInt32(7, 0)
                     ' Key 4 is sought with the Int32 index set at key offset 0, so 7 finds BETA.
                     Assert.Equal(0S, b.btGetEqual(4, 0))
                     ' ClearRecord left Sales(15) at 0, so it becomes 0 + 12.5 = 12.5; Sales(16)
                     ' stays 0.0, which shows one period's column changes on its own.
                     c.Sales(15) = c.Sales(15) + 12.5 : c.Receipts(15) = 2.25
                     c.CurrentBalance = 10.25 : c.LastInvoiceAmount = 99.99 : c.Inactive = True
                     ' The update goes through key 4, the key the record was found on.
                     Assert.Equal(0S, b.btUpdate(4, 0))

                     ' PawCom2's job list looks the customer up on key 1.
                     b.SetKeyInt32(3, 0)
                     ' Key 1 takes the same Int32 index at offset 0 as key 4: 3 finds ALPHA, and 7
                     ' finds BETA with the values saved through key 4.
                     Assert.Equal(0S, b.btGetEqual(1, 0))
                     Assert.Equal("ALPHA", c.CustomerID)
                     b.SetKeyInt32(7, 0)
                     Assert.Equal(0S, b.btGetEqual(1, 0))
                     Assert.Equal(New Object() {"BETA", "BETA Inc", "555-017", "R-BETA", True, 12.5, 2.25, 0.0, 10.25, 99.99},
                                  New Object() {c.CustomerID, c.CustomerBillToName, c.Telephone1, c.ResaleNumber, c.Inactive, c.Sales(15), c.Receipts(15), c.Sales(16), c.CurrentBalance, c.LastInvoiceAmount})

                     ' The customer lists walk key 0 in ID order.
                     Assert.Equal(0S, b.btGetFirst(0, 0))
                     Assert.Equal("ALPHA", c.CustomerID)
                     Assert.Equal(0S, b.btGetNext(0, 0))
                     Assert.Equal("BETA", c.CustomerID)
                     b.btClose()
                 End Sub)
    End Sub

    <Fact>
    Public Sub JournalHeadersAreWalkedByJournalAndPeriodAndFoundByNRecordAndReference()
        Licensed(Sub()
                     Dim b = Open("JRNLHDR.DAT")
                     Dim h As New JrnlHdr
                     h.Initialize(b.ThreadIndex)
                     ' Five headers go in out of order: NRecord 1 (journal 3, period 14), 4 (3,
                     ' 17), 2 (3, 15, no reference), 5 (1, 15) and 3 (3, 16). NRecord 2's empty
                     ' reference is the one the walk below fills in.
                     For Each x In {(1, 3S, 14S, "INV-1"), (4, 3S, 17S, "INV-4"), (2, 3S, 15S, ""), (5, 1S, 15S, "R-5"), (3, 3S, 16S, "INV-3")}
                         h.ClearRecord()
                         h.NRecord = x.Item1 : h.JournalID = x.Item2 : h.Period = x.Item3 : h.Reference = x.Item4
                         ' The headers are inserted with key number 1, the NRecord key that the
                         ' document seek below uses.
                         Assert.Equal(0S, b.btInsert(1))
                     Next
                     ' A sixth header, in journal 11, carries every other field; it falls outside
                     ' the journal 3 walk and is checked on its own at the end.
                     h.ClearRecord()
                     h.NRecord = 6 : h.JournalID = 11 : h.Period = 20 : h.Reference = "SO-6" : h.JournalEx = 19 : h.JrnlTypeEx = 2
                     h.IDNumber = 7 : h.TrxDate = #3/15/2024# : h.Posted = True : h.SalesTaxCode = "AVATAX"
                     h.CustomerInvoiceNo = "PO-A" : h.PurchaseOrderNumber = "PO-B" : h.OrderNumber = "ORD-6" : h.SalesRepIndex = 12
                     h.ShipVia = "Courier" : h.Name = "Beta Inc" : h.Address1 = "2 Oak Road" : h.Address2 = "Unit 4" : h.City = "Dover"
                     h.State = "DE" : h.Zipcode = "19901" : h.Country = "USA" : h.ShipToName = "Beta Depot" : h.ShipToAddress1 = "9 Dock Lane"
                     h.ShipToAddress2 = "Gate 3" : h.ShipToCity = "Newark" : h.ShipToState = "NJ" : h.ShipToZipcode = "07102" : h.ShipToCountry = "USA"
                     h.Amount = 107.25 : h.AmountPaid = 7.25 : h.PaidOnInvoice = 100.0
                     Assert.Equal(0S, b.btInsert(1))

                     ' NextInvoiceNumber looks a reference up on key 4; its long text stays in the key buffer.
                     b.SetKeyString("INV-4" & Chr(0), 6, 0)
                     ' The key text is "INV-4" plus a zero byte, length 6, at offset 0, and it
                     ' matches the header with NRecord 4.
                     Assert.Equal(0S, b.btGetEqual(4, 0))
                     Assert.Equal(4, h.NRecord)

                     ' GetTransactions: journal 3 from period 15 to 16; a header without a reference
                     ' gets one through btUpdate(1), and the walk goes on.
                     b.SetKeyInt16(3, 0) : b.SetKeyInt16(15, 2) : b.SetKeyString(Chr(0), 1, 4)
                     ' Key 7 is built from journal 3 as Int16 at offset 0, period 15 as Int16 at
                     ' offset 2, and an empty zero-terminated string at offset 4. From there key 7
                     ' yields NRecord 2 (period 15), 3 (16) and then 4 (17). NRecord 5 is never
                     ' reached, since journal 1 sorts before the start.
                     Dim status As Short = b.btGetGreaterThanOrEqual(7, 0)
                     Dim found As New List(Of Integer)
                     ' Status, period and journal are all tested because key 7 runs on past period
                     ' 16 and into other journals; a non-zero status ends the walk at the end of
                     ' the file.
                     Do Until status <> 0 Or h.Period > 16 Or h.JournalID <> 3
                         found.Add(h.NRecord)
                         If h.Reference = "" Then
                             h.Reference = "INV-2"
                             ' The update inside the walk does not lose the place: the next
                             ' btGetNext(7, 0) still moves on to NRecord 3, as found = {2, 3}
                             ' shows.
                             Assert.Equal(0S, b.btUpdate(1, 0))
                         End If
                         status = b.btGetNext(7, 0)
                     Loop
                     Assert.Equal({2, 3}, found)
                     b.SetKeyString("INV-2" & Chr(0), 6, 0)
                     ' The reference written during the walk is now found on key 4, so the update
                     ' reached the reference key as well.
                     Assert.Equal(0S, b.btGetEqual(4, 0))
                     Assert.Equal(2, h.NRecord)

                     ' The document itself on key 1.
                     b.SetKeyInt32(6, 0)
                     ' Key 1 takes NRecord as Int32 at offset 0, and 6 is the fully filled header.
                     Assert.Equal(0S, b.btGetEqual(1, 0))
                     ' Each literal carries the type its property returns, such as 11S for a Short
                     ' JournalID and 7 for an Integer IDNumber, because Assert.Equal compares the
                     ' boxed values.
                     Assert.Equal(New Object() {11S, 20S, "SO-6", 19S, 2S, 7, #3/15/2024#, True, "AVATAX", "PO-A", "PO-B", "ORD-6", 12, "Courier", "Beta Inc", "2 Oak Road", "Unit 4", "Dover", "DE", "19901", "USA", "Beta Depot", "9 Dock Lane", "Gate 3", "Newark", "NJ", "07102", "USA", 107.25, 7.25, 100.0},
                                  New Object() {h.JournalID, h.Period, h.Reference, h.JournalEx, h.JrnlTypeEx, h.IDNumber, h.TrxDate, h.Posted, h.SalesTaxCode, h.CustomerInvoiceNo, h.PurchaseOrderNumber, h.OrderNumber, h.SalesRepIndex, h.ShipVia, h.Name, h.Address1, h.Address2, h.City, h.State, h.Zipcode, h.Country, h.ShipToName, h.ShipToAddress1, h.ShipToAddress2, h.ShipToCity, h.ShipToState, h.ShipToZipcode, h.ShipToCountry, h.Amount, h.AmountPaid, h.PaidOnInvoice})
                     b.btClose()
                 End Sub)
    End Sub

    <Fact>
    Public Sub JournalRowsAreWalkedByNRecordAndByNRecordAndLine()
        Licensed(Sub()
                     Dim b = Open("JRNLROW.DAT")
                     Dim r As New JrnlRow
                     r.Initialize(b.ThreadIndex)
                     ' Rows go in as (4,0), (3,2), (3,0), (3,1), so document 3's lines arrive out
                     ' of order.
                     For Each x In {(4, 0S), (3, 2S), (3, 0S), (3, 1S)}
                         r.ClearRecord()
                         r.NRecord = x.Item1 : r.LineNo = x.Item2
                         Assert.Equal(0S, b.btInsert(0))
                     Next

                     ' UpdateSage50Tax inserts a tax row the way 002 fills it.
                     r.ClearRecord()
                     r.AccountIndex = 40 : r.NRecord = 3 : r.LineNo = CShort(2 + 1S) : r.JournalID = CInt(3S)
                     r.TrxDate = #3/15/2024# : r.TrxType = 5 : r.Amount = -7.25 : r.Extension = -1.5
                     r.Description = "AVATAX" : r.CustomerIndex = 7 : r.TaxCode = "AVATAX" : r.InvoiceNumber = "INV-3"
                     ' NewGUID comes from the handle, and the value is kept to compare after the
                     ' read-back.
                     Dim guid As String = b.NewGUID
                     r.GUID = guid : r.TaxType = 2 : r.ItemIndex = 9 : r.OtherNRecord = 5 : r.Quantity = 2 : r.QuantityOrdered = 3
                     Assert.Equal(0S, b.btInsert(0))

                     ' Key 0: every row of a document, from its NRecord on.
                     Dim lines As New List(Of Short)
                     b.SetKeyInt32(3, 0)
                     ' Seeks the first row whose NRecord is 3 or more on key 0. The result {2, 0,
                     ' 1, 3} is document 3's insertion order, so key 0 orders on NRecord alone and
                     ' keeps equal entries in the order they were added.
                     Dim status As Short = b.btGetGreaterThanOrEqual(0, 0)
                     Do Until status <> 0 Or r.NRecord <> 3
                         lines.Add(r.LineNo)
                         status = b.btGetNext(0, 0)
                     Loop
                     Assert.Equal(New Short() {2, 0, 1, 3}, lines)

                     ' Key 1: GetTransactionLines starts at line 1 of the document.
                     lines.Clear()
                     b.SetKeyInt32(3, 0) : b.SetKeyInt16(1, 4)
                     status = b.btGetGreaterThanOrEqual(1, 0)
                     Do Until status <> 0 Or r.NRecord <> 3
                         lines.Add(r.LineNo)
                         status = b.btGetNext(1, 0)
                     Loop
                     Assert.Equal(New Short() {1, 2, 3}, lines)

                     b.SetKeyInt32(3, 0) : b.SetKeyInt16(3, 4)
                     Assert.Equal(0S, b.btGetEqual(1, 0))
                     ' Quantity and QuantityOrdered were assigned Integers 2 and 3 but read back
                     ' as the Doubles 2.0 and 3.0. NRecord and LineNo are left out because the
                     ' seek fixed them.
                     Assert.Equal(New Object() {40, 3S, #3/15/2024#, 5S, -7.25, -1.5, "AVATAX", 7, "AVATAX", "INV-3", guid, 2S, 9, 5, 2.0, 3.0},
                                  New Object() {r.AccountIndex, r.JournalID, r.TrxDate, r.TrxType, r.Amount, r.Extension, r.Description, r.CustomerIndex, r.TaxCode, r.InvoiceNumber, r.GUID, r.TaxType, r.ItemIndex, r.OtherNRecord, r.Quantity, r.QuantityOrdered})
                     b.btClose()
                 End Sub)
    End Sub

    <Fact>
    Public Sub GeneralFileFindsEachOfItsThreeRecords()
        Licensed(Sub()
                     Dim b = Open("GENERAL.DAT")
                     Dim customer As New DefaultCustomerData
                     Dim ship As New DefaultShipMethod
                     Dim general As New GeneralData
                     ' All three classes are tied to the same handle. The test never sets a record
                     ' kind, yet each insert is found under its own kind value on key 0, so the
                     ' classes supply that kind.
                     customer.Initialize(b.ThreadIndex) : ship.Initialize(b.ThreadIndex) : general.Initialize(b.ThreadIndex)
                     customer.ClearRecord()
                     customer.NextInvoiceNumber = "INV-100"
                     Assert.Equal(0S, b.btInsert(0))
                     ship.ClearRecord()
                     ' Slots 1 and 10 are filled and slot 2 is left empty, to show that an unset
                     ' description reads as "".
                     ship.Description(1) = "Courier" : ship.Description(10) = "Pickup"
                     Assert.Equal(0S, b.btInsert(0))
                     general.ClearRecord()
                     general.CurrentPeriod = 16
                     ' Only period 16's start and end and period 41's end are set;
                     ' PeriodEndDate(0) stays unset and reads back as Date.MinValue.
                     general.PeriodStartDate(16) = #2/1/2024# : general.PeriodEndDate(16) = #2/29/2024# : general.PeriodEndDate(41) = #12/31/2025#
                     Assert.Equal(0S, b.btInsert(0))
                     b.btClose()

                     ' GetCurrentDates, GetShipMethods and NextInvoiceNumber each seek their kind on key 0.
                     b = Open("GENERAL.DAT")
                     general.Initialize(b.ThreadIndex) : ship.Initialize(b.ThreadIndex) : customer.Initialize(b.ThreadIndex)
                     ' Kind 4, an Int16 at offset 0 of key 0, is the general record.
                     ' PeriodStartDate(general.CurrentPeriod) resolves to PeriodStartDate(16),
                     ' which is 2/1/2024.
                     b.SetKeyInt16(4, 0)
                     Assert.Equal(0S, b.btGetEqual(0, 0))
                     Assert.Equal(New Object() {16S, #2/1/2024#, #2/29/2024#, #12/31/2025#, Date.MinValue},
                                  New Object() {general.CurrentPeriod, general.PeriodStartDate(general.CurrentPeriod), general.PeriodEndDate(16), general.PeriodEndDate(41), general.PeriodEndDate(0)})
                     ' Kind 7 on key 0 finds the ship method record.
                     b.SetKeyInt16(7, 0)
                     Assert.Equal(0S, b.btGetEqual(0, 0))
                     Assert.Equal(New Object() {"Courier", "", "Pickup"}, New Object() {ship.Description(1), ship.Description(2), ship.Description(10)})
                     ' Kind 1 on key 0 finds the default customer record that holds the next
                     ' invoice number.
                     b.SetKeyInt16(1, 0)
                     Assert.Equal(0S, b.btGetEqual(0, 0))
                     Assert.Equal("INV-100", customer.NextInvoiceNumber)
                     customer.NextInvoiceNumber = "INV-101"
                     ' Writes "INV-101" back over the kind 1 record that was last read.
                     Assert.Equal(0S, b.btUpdate(0, 0))
                     b.SetKeyInt16(4, 0)
                     ' Reading kind 4 first replaces what was just read, so the second kind 1 read
                     ' shows the value taken from the file.
                     Assert.Equal(0S, b.btGetEqual(0, 0))
                     b.SetKeyInt16(1, 0)
                     Assert.Equal(0S, b.btGetEqual(0, 0))
                     Assert.Equal("INV-101", customer.NextInvoiceNumber)
                     b.btClose()
                 End Sub)
    End Sub

    <Fact>
    Public Sub ItemsAccountsAndTaxAuthoritiesAreFoundAsJournalRowsAndTaxCodesNameThem()
        Licensed(Sub()
                     ' GetTransactionLines finds a row's item on key 2.
                     Dim b = Open("LINEITEM.DAT")
                     Dim item As New LineItems
                     item.Initialize(b.ThreadIndex)
                     ' Indexes 9 and 8 go in with the same class, tax type and inactive flag; only
                     ' ID and description differ.
                     For Each x In {(9, "WIDGET"), (8, "BOLT")}
                         item.ClearRecord()
                         item.Index = x.Item1 : item.ItemID = x.Item2 : item.ItemDescription = x.Item2 & "S"
                         item.ItemClass = 2 : item.ItemTaxType = 1 : item.Inactive = True
                         Assert.Equal(0S, b.btInsert(0))
                     Next
                     b.SetKeyInt32(9, 0)
                     ' Key 2 takes the item Index as Int32 at offset 0, so 9 finds WIDGET rather
                     ' than BOLT.
                     Assert.Equal(0S, b.btGetEqual(2, 0))
                     ' ItemClassDescription is never set; the class supplies "Master stock item"
                     ' for ItemClass 2.
                     Assert.Equal(New Object() {"WIDGET", "WIDGETS", 2S, 1S, True, "Master stock item"},
                                  New Object() {item.ItemID, item.ItemDescription, item.ItemClass, item.ItemTaxType, item.Inactive, item.ItemClassDescription})
                     b.btClose()

                     ' UpdateSage50Tax moves an account's period columns on key 3.
                     b = Open("CHART.DAT")
                     Dim chart As New Chart
                     chart.Initialize(b.ThreadIndex)
                     For Each x In {(40, "2310"), (12, "1100")}
                         chart.ClearRecord()
                         chart.Index = x.Item1 : chart.AccountID = x.Item2 : chart.AccountDescription = "Account " & x.Item2 : chart.AccountType = 8
                         Assert.Equal(0S, b.btInsert(0))
                     Next
                     b.SetKeyInt32(40, 0)
                     ' Key 3 takes the account Index as Int32, so 40 finds account "2310".
                     Assert.Equal(0S, b.btGetEqual(3, 0))
                     ' The cleared columns start at 0, so Credit(15) becomes -2.25, Debit(15) 1.0
                     ' and Activity(15) -2.25, while Activity(16) stays 0.0.
                     chart.Credit(15) = chart.Credit(15) - 2.25 : chart.Debit(15) = 1.0 : chart.Activity(15) = chart.Activity(15) - 2.25
                     Assert.Equal(0S, b.btUpdate(3, 0))
                     b.SetKeyInt32(12, 0)
                     ' Reading account 12 between the update and the recheck replaces the current
                     ' record, so the values checked for 40 come back from the file.
                     Assert.Equal(0S, b.btGetEqual(3, 0))
                     b.SetKeyInt32(40, 0)
                     Assert.Equal(0S, b.btGetEqual(3, 0))
                     ' Inactive() is never set on either account and reads False.
                     Assert.Equal(New Object() {"2310", "Account 2310", 8S, False, -2.25, 1.0, -2.25, 0.0},
                                  New Object() {chart.AccountID, chart.AccountDescription, chart.AccountType, chart.Inactive(), chart.Credit(15), chart.Debit(15), chart.Activity(15), chart.Activity(16)})
                     b.btClose()

                     ' GetTaxAccountIndex finds an authority by the ID a tax code names, on key 0.
                     b = Open("TAXAUTH.DAT")
                     Dim authority As New TaxAuthority
                     authority.Initialize(b.ThreadIndex)
                     ' "ST" is a prefix of "STATE", so the seeks below show that each ID is
                     ' matched whole and returns its own account index.
                     For Each x In {("STATE", 40), ("ST", 41)}
                         authority.ClearRecord()
                         authority.ID = x.Item1 : authority.AccountIndex = x.Item2
                         Assert.Equal(0S, b.btInsert(0))
                     Next
                     For Each x In {("STATE", 40), ("ST", 41)}
                         ' The key length is the ID plus its zero byte: 6 for "STATE" and 3 for
                         ' "ST".
                         b.SetKeyString(x.Item1 & Chr(0), CShort(x.Item1.Length + 1), 0)
                         Assert.Equal(0S, b.btGetEqual(0, 0))
                         Assert.Equal(x.Item2, authority.AccountIndex)
                     Next
                     b.btClose()
                 End Sub)
    End Sub

    <Fact>
    Public Sub VendorsJobsAndCostCodesReadBackInIdOrder()
        Licensed(Sub()
                     Dim b = Open("VENDOR.DAT")
                     Dim vendor As New Vendors
                     vendor.Initialize(b.ThreadIndex)
                     For Each x In {(2, "V2"), (1, "V1")}
                         vendor.ClearRecord()
                         ' V2 goes in before V1. Inactive is the comparison x.Item1 = 2, so it is
                         ' True only for V2.
                         vendor.VendorIndex = x.Item1 : vendor.VendorID = x.Item2 : vendor.VendorName = "Vendor " & x.Item2 : vendor.Inactive = x.Item1 = 2
                         Assert.Equal(0S, b.btInsert(0))
                     Next
                     ' Key 0 returns V1 first even though it was inserted second, so vendors come
                     ' back in ID order.
                     Assert.Equal(0S, b.btGetFirst(0, 0))
                     Assert.Equal(New Object() {"V1", 1, "Vendor V1", False}, New Object() {vendor.VendorID, vendor.VendorIndex, vendor.VendorName, vendor.Inactive})
                     Assert.Equal(0S, b.btGetNext(0, 0))
                     Assert.Equal(New Object() {"V2", 2, True}, New Object() {vendor.VendorID, vendor.VendorIndex, vendor.Inactive})
                     b.btClose()

                     b = Open("JOBS.DAT")
                     Dim job As New JobData
                     job.Initialize(b.ThreadIndex)
                     job.ClearRecord()
                     job.JobID = "J1" : job.Index = 5 : job.JobDescription = "Roof" : job.CustomerIndex = 7 : job.UsePhases = True : job.Inactive = True
                     Assert.Equal(0S, b.btInsert(0))
                     b.btClose()
                     b = Open("JOBS.DAT")
                     job.Initialize(b.ThreadIndex)
                     ' With one job in the file, btStepFirst(0) after the reopen reads the record
                     ' just inserted.
                     Assert.Equal(0S, b.btStepFirst(0))
                     Assert.Equal(New Object() {"J1", 5, "Roof", 7, True, True}, New Object() {job.JobID, job.Index, job.JobDescription, job.CustomerIndex, job.UsePhases, job.Inactive})
                     b.btClose()

                     b = Open("COSTCODE.DAT")
                     Dim cost As New Cost
                     cost.Initialize(b.ThreadIndex)
                     cost.ClearRecord()
                     cost.CostID = "LABOR" : cost.Index = 3 : cost.Description = "Labor" : cost.Inactive = True
                     Assert.Equal(0S, b.btInsert(0))
                     b.btClose()
                     b = Open("COSTCODE.DAT")
                     cost.Initialize(b.ThreadIndex)
                     ' As with jobs, the single cost code is read back after a reopen, so all four
                     ' fields must have reached the file.
                     Assert.Equal(0S, b.btStepFirst(0))
                     Assert.Equal(New Object() {"LABOR", 3, "Labor", True}, New Object() {cost.CostID, cost.Index, cost.Description, cost.Inactive})
                     b.btClose()
                 End Sub)
    End Sub

End Class
