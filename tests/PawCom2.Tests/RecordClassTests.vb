Imports PawCom2

''' <summary>
''' The record classes that reach their record buffer through the helper families: each group writes
''' fields through its classes into a fresh data file, inserts, closes, opens the file again and
''' reads them back. Files are at data version 27.1 (VERSION.TXT 30.1) unless a test says otherwise.
''' </summary>
Public Class RecordClassTests

    ''' <summary>
    ''' A data file of one record layout in a new company folder: one key, a 4-byte integer at 0 with
    ''' duplicates.
    ''' </summary>
    Private Shared Function NewDataFile(ByVal RecordLength As Integer, ByVal VersionText As String) As String
        ' The version text goes into the new folder and decides the data version, and so the
        ' layout, the record classes use for this file; the RecurringTransaction test asserts this
        ' through FileStates.
        Dim name As String = Path.Combine(NewFolder(VersionText), "RECORDS.DAT")
        ' The record length is narrowed to Short, so it must stay at or below 32767; the largest
        ' used here is 14185.
        Assert.Equal(0S, CreateFile(name, CShort(RecordLength), New Short() {0, 0, 4, 3, 1}))
        Return name
    End Function

    ''' <summary>
    ''' A GUID as the braced text Btrieve.NewGUID gives.
    ''' </summary>
    Private Shared Function NewGuidText() As String
        ' Guid.ToString gives the hyphenated lowercase form, and the GUID properties must give
        ' this exact text back because the assertions compare strings.
        Return "{" & System.Guid.NewGuid.ToString & "}"
    End Function

    ''' <summary>
    ''' Write fills the cleared record of the open file's slot; the record is inserted, the file closed
    ''' and opened again, and Read sees the first record in the (possibly other) slot.
    ''' </summary>
    Private Shared Sub RoundTrip(ByVal RecordLength As Integer, ByVal Write As Action(Of Short), ByVal Read As Action(Of Short), Optional ByVal VersionText As String = "30.1")
        ' Every call makes a new folder and file, so the only record read back is the one just
        ' written.
        Dim name As String = NewDataFile(RecordLength, VersionText)
        Licensed(Sub()
                     Dim b As New Btrieve
                     Assert.Equal(0S, b.btOpen(name, 0))
                     ' Write gets the open file's slot index, which the record classes bind to in
                     ' Initialize.
                     Write(b.ThreadIndex)
                     Assert.Equal(0S, b.btInsert(0))
                     ' Closing, then reopening through a new Btrieve object, makes Read decode
                     ' what the file holds rather than the buffer Write left in memory.
                     Assert.Equal(0S, b.btClose())
                     b = New Btrieve
                     Assert.Equal(0S, b.btOpen(name, 0))
                     ' btGetFirst fills the new slot's buffer with the one record. Read must not
                     ' call ClearRecord, which would wipe that record before its fields are read.
                     Assert.Equal(0S, b.btGetFirst(0))
                     Read(b.ThreadIndex)
                     b.btClose()
                 End Sub)
    End Sub

    <Fact>
    Public Sub PayrollRecordsKeepTheirFields()
        Dim guid As String = NewGuidText()
        RoundTrip(2400,
                  Sub(n)
                      Dim e As New Employees : e.Initialize(n) : e.ClearRecord()
                      ' Address1 holds 38 characters, and the read-back checks that all of them
                      ' survive.
                      e.EmployeeID = "E-001" : e.EmployeeFirstName = "Jane" : e.EmployeeLastName = "Doe" : e.Address1 = "12 Long Industrial Parkway, Building 4"
                      e.GUID = guid : e.BirthDate = #3/4/1980# : e.Inactive = True : e.SalesRep = True : e.PayFrequency = 2
                      ' Each indexed field reaches its own slot: index 2 of CustomField and index
                      ' 1 of the direct-deposit groups.
                      e.CustomField(2) = "Blue" : e.DirDepAmountPercentDist(1) = 50.25 : e.DirDepRoutingNumber(1) = "021000021"
                      e.ExtraSpecial3 = 12.5 : e.FedDependentAmt = 2000 : e.SpecialAllowance3 = 3S
                  End Sub,
                  Sub(n)
                      Dim e As New Employees : e.Initialize(n)
                      ' Expected values carry each property's exact type, such as CByte(2), 2000.0
                      ' for a Double and 3S for a Short. A boxed Integer does not equal a boxed
                      ' Byte or Double under Object.Equals.
                      Assert.Equal(New Object() {"E-001", "Jane", "Doe", "12 Long Industrial Parkway, Building 4", guid, #3/4/1980#, True, True, CByte(2), "Blue", 50.25, "021000021", 12.5, 2000.0, 3S},
                                   New Object() {e.EmployeeID, e.EmployeeFirstName, e.EmployeeLastName, e.Address1, e.GUID, e.BirthDate, e.Inactive, e.SalesRep, e.PayFrequency, e.CustomField(2), e.DirDepAmountPercentDist(1), e.DirDepRoutingNumber(1), e.ExtraSpecial3, e.FedDependentAmt, e.SpecialAllowance3})
                  End Sub)
        RoundTrip(3300,
                  Sub(n)
                      Dim d As New DefaultEmployeeData3 : d.Initialize(n) : d.ClearRecord()
                      d.GUID_PR = guid : d.CustomFieldLabel(2) = "Shirt size" : d.CustomFieldEnabled(2) = True : d.DisplayLastNameFirst = True
                      d.PRDeductAddOrder(40) = 7S : d.HoursDescription(20) = "Overtime" : d.EmployeeStatus(10) = "On leave" : d.NextCheck = "1001"
                  End Sub,
                  Sub(n)
                      Dim d As New DefaultEmployeeData3 : d.Initialize(n)
                      ' CustomFieldEnabled(1) reads False though index 2 was set, so each flag in
                      ' the group is separate. The high indexes 40, 20 and 10 also land in their
                      ' own slots.
                      Assert.Equal(New Object() {guid, "Shirt size", True, False, True, 7S, "Overtime", "On leave", "1001"},
                                   New Object() {d.GUID_PR, d.CustomFieldLabel(2), d.CustomFieldEnabled(2), d.CustomFieldEnabled(1), d.DisplayLastNameFirst, d.PRDeductAddOrder(40), d.HoursDescription(20), d.EmployeeStatus(10), d.NextCheck})
                  End Sub)
        RoundTrip(44,
                  Sub(n)
                      Dim s As New EarningSummary : s.Initialize(n) : s.ClearRecord()
                      s.RecordNumber = 5 : s.EarningSummaryGUID = guid : s.EmployeeRecordNumber = 9 : s.Quarter = 3 : s.WeeksWorked = 12
                  End Sub,
                  Sub(n)
                      Dim s As New EarningSummary : s.Initialize(n)
                      Assert.Equal(New Object() {5, guid, 9, 3, 12}, New Object() {s.RecordNumber, s.EarningSummaryGUID, s.EmployeeRecordNumber, s.Quarter, s.WeeksWorked})
                  End Sub)
        RoundTrip(44,
                  Sub(n)
                      Dim f As New EarningSummaryPRFields : f.Initialize(n) : f.ClearRecord()
                      f.LastUpdateCounter = 4 : f.EarningSummaryGUID = guid : f.FieldNumber = 17 : f.Amount = 1234.56
                  End Sub,
                  Sub(n)
                      Dim f As New EarningSummaryPRFields : f.Initialize(n)
                      ' 1234.56 is compared exactly, so the stored form must give back the
                      ' identical Double.
                      Assert.Equal(New Object() {4, guid, 17, 1234.56}, New Object() {f.LastUpdateCounter, f.EarningSummaryGUID, f.FieldNumber, f.Amount})
                  End Sub)
        RoundTrip(36,
                  Sub(n)
                      Dim p As New PayTypes : p.Initialize(n) : p.ClearRecord()
                      p.RecordNumber = 2 : p.Name = "Overtime Holiday" : p.AccountRecordNumber = 410 : p.WageType = 1 : p.RateNumber = 3 : p.RateOrderNumber = 4
                  End Sub,
                  Sub(n)
                      Dim p As New PayTypes : p.Initialize(n)
                      ' Name keeps all 16 characters of Overtime Holiday.
                      Assert.Equal(New Object() {2, "Overtime Holiday", 410, 1, 3, 4}, New Object() {p.RecordNumber, p.Name, p.AccountRecordNumber, p.WageType, p.RateNumber, p.RateOrderNumber})
                  End Sub)
        RoundTrip(366,
                  Sub(n)
                      Dim r As New RaiseHistory : r.Initialize(n) : r.ClearRecord()
                      ' BaseAmount is set from the Integer 20 and read back as the Double 20.0,
                      ' since the assignment widens it to the property's type.
                      r.EmployeeIndex = 8 : r.DateLastRaise = #6/1/2023# : r.Rate = 2S : r.GUID = guid : r.BaseAmount = 20 : r.RaiseAmount = 1.5
                      r.RaisePercent = 7.5 : r.NewAmount = 21.5 : r.RaiseNote = "Annual review" : r.LastUpdateCounter = 3
                  End Sub,
                  Sub(n)
                      Dim r As New RaiseHistory : r.Initialize(n)
                      Assert.Equal(New Object() {8, #6/1/2023#, 2S, guid, 20.0, 1.5, 7.5, 21.5, "Annual review", 3},
                                   New Object() {r.EmployeeIndex, r.DateLastRaise, r.Rate, r.GUID, r.BaseAmount, r.RaiseAmount, r.RaisePercent, r.NewAmount, r.RaiseNote, r.LastUpdateCounter})
                  End Sub)
    End Sub

    <Fact>
    Public Sub VendorDefaultsAndAddressesKeepTheirFields()
        Dim guid As String = NewGuidText()
        RoundTrip(8116,
                  Sub(n)
                      Dim v As New DefaultVendorData : v.Initialize(n) : v.ClearRecord()
                      v.Index = 1S : v.GUID = guid : v.APAccountIndex = 200 : v.AgingDays(3) = 90S : v.AgingHeading(3) = "61 - 90"
                      v.CreditLimit = 5000 : v.DiscountPercent = 2.5 : v.COD = True : v.LastPONumber = "PO-1001" : v.RecentMethod = 6
                      ' Tail(2) is written before Tail(1), and reading 5 and 7 back at indexes 1
                      ' and 2 shows each index holds its own byte whatever the write order.
                      v.Tail(2) = 7 : v.Tail(1) = 5
                  End Sub,
                  Sub(n)
                      Dim v As New DefaultVendorData : v.Initialize(n)
                      ' Prepaid reads False next to COD True, so setting one flag leaves the other
                      ' alone.
                      Assert.Equal(New Object() {1S, guid, 200, 90S, "61 - 90", 5000.0, 2.5, True, False, "PO-1001", 6, CByte(5), CByte(7)},
                                   New Object() {v.Index, v.GUID, v.APAccountIndex, v.AgingDays(3), v.AgingHeading(3), v.CreditLimit, v.DiscountPercent, v.COD, v.Prepaid, v.LastPONumber, v.RecentMethod, v.Tail(1), v.Tail(2)})
                  End Sub)
        RoundTrip(261,
                  Sub(n)
                      Dim a As New Addresses : a.Initialize(n) : a.ClearRecord()
                      ' The first address line is 46 characters long and comes back whole.
                      a.AddressRecordNumber = 1 : a.CustomerRecordNumber = 42 : a.AddressTypeDesc = "Ship to" : a.Name = "Acme Receiving"
                      a.AddressLine1 = "4500 Industrial Boulevard, Dock Door Number 12" : a.City = "Springfield" : a.State = "IL"
                      a.ZIP = "62701" : a.Country = "USA" : a.GUID = guid : a.TaxCode = "IL" : a.LastUpdateCounter = 2
                  End Sub,
                  Sub(n)
                      Dim a As New Addresses : a.Initialize(n)
                      Assert.Equal(New Object() {1, 42, "Ship to", "Acme Receiving", "4500 Industrial Boulevard, Dock Door Number 12", "Springfield", "IL", "62701", "USA", guid, "IL", 2},
                                   New Object() {a.AddressRecordNumber, a.CustomerRecordNumber, a.AddressTypeDesc, a.Name, a.AddressLine1, a.City, a.State, a.ZIP, a.Country, a.GUID, a.TaxCode, a.LastUpdateCounter})
                  End Sub)
        ' PaymentMethods writes only its description and counter; the rest is read-only.
        RoundTrip(53,
                  Sub(n)
                      Dim m As New PaymentMethods : m.Initialize(n) : m.ClearRecord()
                      m.PaymentMethodDesc = "Wire transfer" : m.LastUpdateCounter = 9
                  End Sub,
                  Sub(n)
                      Dim m As New PaymentMethods : m.Initialize(n)
                      ' PaymentMethodKey and RecordNumber are never written, so they read back as
                      ' String.Empty and 0, which is what the cleared record leaves.
                      Assert.Equal(New Object() {"Wire transfer", 9, String.Empty, 0}, New Object() {m.PaymentMethodDesc, m.LastUpdateCounter, m.PaymentMethodKey, m.RecordNumber})
                  End Sub)
    End Sub

    <Fact>
    Public Sub LedgerArchiveAndBankRecordsKeepTheirFields()
        Dim guid As String = NewGuidText()
        ' A second GUID makes the two GUID fields hold different text, so swapped or shared
        ' offsets would change the read-back.
        Dim account As String = NewGuidText()
        RoundTrip(56,
                  Sub(n)
                      Dim s As New ArchivedBudgetSummary : s.Initialize(n) : s.ClearRecord()
                      ' A negative amount must come back with its sign.
                      s.BudgetGUID = guid : s.AccountGUID = account : s.ArchivedPeriod = 14 : s.Amount = -2500.75
                  End Sub,
                  Sub(n)
                      Dim s As New ArchivedBudgetSummary : s.Initialize(n)
                      Assert.Equal(New Object() {guid, account, 14, -2500.75}, New Object() {s.BudgetGUID, s.AccountGUID, s.ArchivedPeriod, s.Amount})
                  End Sub)
        RoundTrip(142,
                  Sub(n)
                      Dim c As New ArchivedChartSummary : c.Initialize(n) : c.ClearRecord()
                      c.AccountGUID = account : c.ArchivedPeriod = 3 : c.IsBegBal = True : c.BalanceDr = 100.5 : c.BalanceCr = 40.25
                      ' BalanceNet is written directly; that it equals 100.5 minus 40.25 plays no
                      ' part in the check.
                      c.BalanceNet = 60.25 : c.HasPurgedTrx = True : c.PurgedBalanceNet = 1.5
                  End Sub,
                  Sub(n)
                      Dim c As New ArchivedChartSummary : c.Initialize(n)
                      Assert.Equal(New Object() {account, 3, True, 100.5, 40.25, 60.25, True, 1.5},
                                   New Object() {c.AccountGUID, c.ArchivedPeriod, c.IsBegBal, c.BalanceDr, c.BalanceCr, c.BalanceNet, c.HasPurgedTrx, c.PurgedBalanceNet})
                  End Sub)
        RoundTrip(13,
                  Sub(n)
                      Dim p As New ArchivedPeriodData : p.Initialize(n) : p.ClearRecord()
                      p.ArchivedPeriod = 12 : p.StartDate = #1/1/2023# : p.EndDate = #12/31/2023# : p.HasPurgedTrx = True
                  End Sub,
                  Sub(n)
                      Dim p As New ArchivedPeriodData : p.Initialize(n)
                      Assert.Equal(New Object() {12, #1/1/2023#, #12/31/2023#, True}, New Object() {p.ArchivedPeriod, p.StartDate, p.EndDate, p.HasPurgedTrx})
                  End Sub)
        RoundTrip(1032,
                  Sub(n)
                      Dim r As New BankReconciliation : r.Initialize(n) : r.ClearRecord()
                      ' Indexes 0 and 41 are the two ends of the 0-based group of 42.
                      r.BankAccountIndex = 7 : r.GUID = guid : r.BankStatementDate(0) = #1/31/2024# : r.BankStatementDate(41) = #6/30/2027#
                      r.EndingBalance(0) = 1500.5 : r.EndingBalance(41) = -20.25 : r.LastUpdateCounter = 5
                  End Sub,
                  Sub(n)
                      Dim r As New BankReconciliation : r.Initialize(n)
                      ' Index 1 is never written, so it reads back as Date.MinValue and 0.0, which
                      ' is what the cleared record decodes to.
                      Assert.Equal(New Object() {7, guid, #1/31/2024#, #6/30/2027#, Date.MinValue, 1500.5, -20.25, 0.0, 5},
                                   New Object() {r.BankAccountIndex, r.GUID, r.BankStatementDate(0), r.BankStatementDate(41), r.BankStatementDate(1), r.EndingBalance(0), r.EndingBalance(41), r.EndingBalance(1), r.LastUpdateCounter})
                  End Sub)
    End Sub

    <Fact>
    Public Sub JobAndPricingRecordsKeepTheirFields()
        Dim guid As String = NewGuidText()
        RoundTrip(99,
                  Sub(n)
                      Dim p As New Phase : p.Initialize(n) : p.ClearRecord()
                      p.PhaseID = "FRAMING" : p.Index = 4 : p.Description = "Framing and roof" : p.CostType = "Labor" : p.UseCostCodes = True : p.GUID = guid : p.LastUpdateCounter = 1
                  End Sub,
                  Sub(n)
                      Dim p As New Phase : p.Initialize(n)
                      ' Inactive is not set and must read False beside UseCostCodes True.
                      Assert.Equal(New Object() {"FRAMING", 4, "Framing and roof", "Labor", True, False, guid, 1},
                                   New Object() {p.PhaseID, p.Index, p.Description, p.CostType, p.UseCostCodes, p.Inactive, p.GUID, p.LastUpdateCounter})
                  End Sub)
        ' At 14185 bytes this is the largest record here, still within the Short length limit.
        RoundTrip(14185,
                  Sub(n)
                      Dim w As New WorkTicket : w.Initialize(n) : w.ClearRecord()
                      w.ItemIndex = 3 : w.Number = "WT-0007" : w.TrxDate = #2/14/2024# : w.QtyToBuild = 25 : w.Closed = True : w.Note = "Rush order"
                      ' ComponentFinished(300) lands in its own slot, so ComponentFinished(1)
                      ' stays False.
                      w.GUID = guid : w.ComponentIndex(1) = 11 : w.ComponentQuantityRequired(1) = 2.5 : w.ComponentFinished(300) = True : w.LastUpdateCounter = 6
                  End Sub,
                  Sub(n)
                      Dim w As New WorkTicket : w.Initialize(n)
                      Assert.Equal(New Object() {3, "WT-0007", #2/14/2024#, 25.0, True, "Rush order", guid, 11, 2.5, True, False, 6},
                                   New Object() {w.ItemIndex, w.Number, w.TrxDate, w.QtyToBuild, w.Closed, w.Note, w.GUID, w.ComponentIndex(1), w.ComponentQuantityRequired(1), w.ComponentFinished(300), w.ComponentFinished(1), w.LastUpdateCounter})
                  End Sub)
        RoundTrip(312,
                  Sub(n)
                      Dim q As New QuantityDiscount : q.Initialize(n) : q.ClearRecord()
                      ' RoundingCents of 0.05 is compared exactly against the Double read back.
                      q.GUID = guid : q.RecordNumber = "QD-1" : q.Description = "Volume pricing" : q.Inactive = True : q.RoundingCents = 0.05
                      q.QuantitySpecified(1) = True : q.MinQuantity(1) = 10 : q.MinQuantity(5) = 500 : q.Discount(5) = 12.5
                      ' PriceLevelSelected(2), left alone between the two indexes that are set,
                      ' must read False.
                      q.PriceLevelSelected(1) = True : q.PriceLevelSelected(10) = True
                  End Sub,
                  Sub(n)
                      Dim q As New QuantityDiscount : q.Initialize(n)
                      Assert.Equal(New Object() {guid, "QD-1", "Volume pricing", True, 0.05, True, 10.0, 500.0, 12.5, True, False, True},
                                   New Object() {q.GUID, q.RecordNumber, q.Description, q.Inactive, q.RoundingCents, q.QuantitySpecified(1), q.MinQuantity(1), q.MinQuantity(5), q.Discount(5), q.PriceLevelSelected(1), q.PriceLevelSelected(2), q.PriceLevelSelected(10)})
                  End Sub)
        RoundTrip(35,
                  Sub(n)
                      Dim a As New Aflocat : a.Initialize(n) : a.ClearRecord()
                      a.LocationType = 2 : a.Description = "Warehouse B"
                  End Sub,
                  Sub(n)
                      Dim a As New Aflocat : a.Initialize(n)
                      Assert.Equal(New Object() {2, "Warehouse B"}, New Object() {a.LocationType, a.Description})
                  End Sub)
    End Sub

    <Fact>
    Public Sub SalesTaxCodesKeepTheirFields()
        Dim guid As String = NewGuidText()
        RoundTrip(107,
                  Sub(n)
                      Dim t As New TaxCodeRecord : t.Initialize(n) : t.ClearRecord()
                      t.SalesTaxCode = "IL-COOK" : t.Description = "Cook County, Illinois" : t.Authority(1) = "IL" : t.Authority(5) = "CHICAGO"
                      t.TaxFreight = True : t.GUID = guid : t.LastUpdateCounter = 8
                  End Sub,
                  Sub(n)
                      Dim t As New TaxCodeRecord : t.Initialize(n)
                      ' Authority(2) is not written, so it reads String.Empty between the set
                      ' indexes 1 and 5.
                      Assert.Equal(New Object() {"IL-COOK", "Cook County, Illinois", "IL", String.Empty, "CHICAGO", True, guid, 8},
                                   New Object() {t.SalesTaxCode, t.Description, t.Authority(1), t.Authority(2), t.Authority(5), t.TaxFreight, t.GUID, t.LastUpdateCounter})
                  End Sub)
    End Sub

    <Fact>
    Public Sub DocumentRecordsKeepTheirFields()
        Dim guid As String = NewGuidText()
        RoundTrip(70,
                  Sub(n)
                      Dim r As New RecurringTransaction : r.Initialize(n) : r.ClearRecord()
                      r.GUID = guid : r.RecurNum = 12 : r.Recur = 3S : r.NextDate = #7/1/2024# : r.Occurrences = 24S : r.Reference = "INV-2024-000123"
                      ' PrepayTerms is left unset between CODTerms and DueMonthEnd and must read
                      ' False.
                      r.JournalType = 3 : r.CODTerms = True : r.DueMonthEnd = True : r.DiscDays = 10S : r.DueDays = 30S : r.LastUpdateCounter = 2
                  End Sub,
                  Sub(n)
                      Dim r As New RecurringTransaction : r.Initialize(n)
                      Assert.Equal(New Object() {guid, 12, 3S, #7/1/2024#, 24S, "INV-2024-000123", 3, True, False, True, 10S, 30S, 2},
                                   New Object() {r.GUID, r.RecurNum, r.Recur, r.NextDate, r.Occurrences, r.Reference, r.JournalType, r.CODTerms, r.PrepayTerms, r.DueMonthEnd, r.DiscDays, r.DueDays, r.LastUpdateCounter})
                  End Sub)
        RoundTrip(78,
                  Sub(n)
                      Dim t As New ReceiptTag : t.Initialize(n) : t.ClearRecord()
                      t.SP_TrxNumber = 100234 : t.SP_Period = 4S : t.RP_JournalID = 2S : t.RP_Subindex2 = 9 : t.NRecordSale = 55 : t.GUID = guid
                      t.PercentSale = 33.5 : t.DateRecpt = #3/15/2024# : t.PostedSale = True : t.NumDistSale = 2S : t.LastUpdateCounter = 4
                  End Sub,
                  Sub(n)
                      Dim t As New ReceiptTag : t.Initialize(n)
                      ' RP_Subindex2 comes back as a Byte, and PostedRecpt, which is never set,
                      ' comes back as False.
                      Assert.Equal(New Object() {100234, 4S, 2S, CByte(9), 55, guid, 33.5, #3/15/2024#, True, False, 2S, 4},
                                   New Object() {t.SP_TrxNumber, t.SP_Period, t.RP_JournalID, t.RP_Subindex2, t.NRecordSale, t.GUID, t.PercentSale, t.DateRecpt, t.PostedSale, t.PostedRecpt, t.NumDistSale, t.LastUpdateCounter})
                  End Sub)
        RoundTrip(304,
                  Sub(n)
                      Dim a As New Attachment : a.Initialize(n) : a.ClearRecord()
                      a.GUID = guid : a.Filename = "C:\Scans\invoice 123.pdf" : a.OriginalSize = 48213 : a.LastModified = "2024-03-15 13:45:30" : a.LastUpdateCounter = 1
                  End Sub,
                  Sub(n)
                      Dim a As New Attachment : a.Initialize(n)
                      ' BundleGUID is never written and reads String.Empty; LastModified is kept
                      ' as text rather than parsed.
                      Assert.Equal(New Object() {guid, String.Empty, "C:\Scans\invoice 123.pdf", 48213, "2024-03-15 13:45:30", 1},
                                   New Object() {a.GUID, a.BundleGUID, a.Filename, a.OriginalSize, a.LastModified, a.LastUpdateCounter})
                  End Sub)
    End Sub

    <Fact>
    Public Sub AlertAndStatusRecordsKeepTheirFields()
        Dim guid As String = NewGuidText()
        RoundTrip(48,
                  Sub(n)
                      Dim a As New Alarm : a.Initialize(n) : a.ClearRecord()
                      ' IDIndex 70000 and NRecord 123456 are beyond the Short maximum of 32767, so
                      ' reading them back shows these fields are wider than 16 bits.
                      a.IDIndex = 70000 : a.ApplyTo = 2S : a.NRecord = 123456 : a.AlertIndex = 17 : a.FromDate = #1/1/2024# : a.ToDate = #12/31/2024#
                      a.GUID = guid : a.AlarmIndex = 5 : a.EmailDate = #2/2/2024# : a.LastUpdateCounter = 3
                  End Sub,
                  Sub(n)
                      Dim a As New Alarm : a.Initialize(n)
                      Assert.Equal(New Object() {70000, 2S, 123456, 17, #1/1/2024#, #12/31/2024#, guid, 5, #2/2/2024#, 3},
                                   New Object() {a.IDIndex, a.ApplyTo, a.NRecord, a.AlertIndex, a.FromDate, a.ToDate, a.GUID, a.AlarmIndex, a.EmailDate, a.LastUpdateCounter})
                  End Sub)
        ' 1988 characters plus a 12-character suffix make a 2000-character EmailTo that must come
        ' back whole.
        Dim longText As String = New String("x"c, 1988) & "@example.com"
        RoundTrip(8614,
                  Sub(n)
                      Dim a As New Alert : a.Initialize(n) : a.ClearRecord()
                      a.Index = 1S : a.FromID = "1000" : a.ToID = "1999" : a.TypeIndex = 3S : a.GUID = guid : a.Condition = 1S : a.Amount = 250000
                      a.Email = True : a.Subject = "Budget exceeded" : a.EmailTo = longText : a.Note = "Check the budget" : a.BudgetGUID = guid
                  End Sub,
                  Sub(n)
                      Dim a As New Alert : a.Initialize(n)
                      ' Amount was set from the Integer 250000 and reads back as a Double, while
                      ' StandardMessage, which is unset, reads False.
                      Assert.Equal(New Object() {1S, "1000", "1999", 3S, guid, 1S, 250000.0, True, False, "Budget exceeded", longText, "Check the budget", guid},
                                   New Object() {a.Index, a.FromID, a.ToID, a.TypeIndex, a.GUID, a.Condition, a.Amount, a.Email, a.StandardMessage, a.Subject, a.EmailTo, a.Note, a.BudgetGUID})
                  End Sub)
        RoundTrip(652,
                  Sub(n)
                      Dim s As New StatusCode : s.Initialize(n) : s.ClearRecord()
                      s.RecordNumber = 1 : s.StatusKey = guid : s.StatusName = "Awaiting approval" : s.StatusType = 2 : s.Sequence = 3
                      ' ARGBColor is written and compared with the same literal, so any lost or
                      ' changed bit would show.
                      s.DefaultSelection = True : s.ARGBColor = &HFF336699 : s.Instructions = "Ask the manager" : s.DefaultAssignee = "jdoe" : s.LastUpdateCounter = 6
                  End Sub,
                  Sub(n)
                      Dim s As New StatusCode : s.Initialize(n)
                      Assert.Equal(New Object() {1, guid, "Awaiting approval", 2, 3, True, &HFF336699, "Ask the manager", "jdoe", 6},
                                   New Object() {s.RecordNumber, s.StatusKey, s.StatusName, s.StatusType, s.Sequence, s.DefaultSelection, s.ARGBColor, s.Instructions, s.DefaultAssignee, s.LastUpdateCounter})
                  End Sub)
        RoundTrip(2123,
                  Sub(n)
                      Dim h As New StatusHistory : h.Initialize(n) : h.ClearRecord()
                      ' CreationDate is held as text, so its digits come back exactly as written.
                      h.RecordNumber = 2 : h.StatusHistoryKey = guid : h.StatusID = 1 : h.Assignee = "jdoe" : h.CreationDate = "20240315"
                      h.CreatedBy = "admin" : h.Notes = "Approved after review"
                  End Sub,
                  Sub(n)
                      Dim h As New StatusHistory : h.Initialize(n)
                      Assert.Equal(New Object() {2, guid, 1, "jdoe", "20240315", "admin", "Approved after review"},
                                   New Object() {h.RecordNumber, h.StatusHistoryKey, h.StatusID, h.Assignee, h.CreationDate, h.CreatedBy, h.Notes})
                  End Sub)
    End Sub

    <Fact>
    Public Sub RolesKeepTheirAccessLevels()
        Dim guid As String = NewGuidText()
        RoundTrip(518,
                  Sub(n)
                      Dim r As New Roles : r.Initialize(n) : r.ClearRecord()
                      r.RoleID = "CLERK" : r.Description = "Accounts payable clerk" : r.GUID = guid : r.LastUpdateCounter = 2
                      ' Four access levels on different areas are set as Shorts; the
                      ' reconciliation level is then checked through both of its properties.
                      r.Sales_Maint_Customers = 4S : r.CreditCardAccess = 1S : r.Purchases_Tasks_Payments = 3S : r.System_Reports_AccountReconcil = 2S
                      r.AccessToMaintainUsers = True
                  End Sub,
                  Sub(n)
                      Dim r As New Roles : r.Initialize(n)
                      ' The two AccountReconcil properties share one permission word.
                      Assert.Equal(New Object() {"CLERK", "Accounts payable clerk", guid, 2, 4S, 1S, 3S, 2S, 2S, True, 0S},
                                   New Object() {r.RoleID, r.Description, r.GUID, r.LastUpdateCounter, r.Sales_Maint_Customers, r.CreditCardAccess, r.Purchases_Tasks_Payments,
                                                 r.System_Reports_AccountReconcil, r.GeneralLedger_Reports_AccountReconcil, r.AccessToMaintainUsers, r.CrystalAccess})
                  End Sub)
        ' Each level from 0 to 4 set at position 78 reads back unchanged through WhichBitsAreOn.
        For level As Short = 0 To 4
            Assert.Equal(level, AccessEncoder.WhichBitsAreOn(78, AccessEncoder.SetBits(78, level)))
        Next
        ' Level 5 is refused with an ArgumentException, so 0 to 4 is the whole accepted range.
        Assert.Throws(Of ArgumentException)(Sub() AccessEncoder.SetBits(78, 5))
    End Sub

    <Fact>
    Public Sub UpsRecordsKeepTheirFields()
        Dim guid As String = NewGuidText()
        RoundTrip(986,
                  Sub(n)
                      Dim u As New UPSInfo : u.Initialize(n) : u.ClearRecord()
                      u.CompanyName = "Acme Tools" : u.CompanyCity = "Springfield" : u.CompanyState = "IL" : u.CompanyZIP = "62701-1234"
                      u.CompanyCountry = "USA" : u.CompanyEmail = "shipping@acme.example" : u.CompanyPhoneNumber = "217-555-0100"
                      u.CompanyFaxNumber = "217-555-0101" : u.FEIN = "12-3456789" : u.GUID = guid : u.AccountNumber = "A1B2C3"
                      ' ReadyHour and CloseAMPM are Shorts, and EmployeeRecNum and
                      ' LastUpdateCounter are Integers, as the types of the expected values show.
                      u.UseBillingAddress = True : u.ReadyHour = 9S : u.CloseAMPM = 1S : u.EmployeeRecNum = 14 : u.LastUpdateCounter = 5
                  End Sub,
                  Sub(n)
                      Dim u As New UPSInfo : u.Initialize(n)
                      Assert.Equal(New Object() {"Acme Tools", "Springfield", "IL", "62701-1234", "USA", "shipping@acme.example", "217-555-0100", "217-555-0101", "12-3456789", guid, "A1B2C3", True, 9S, 1S, 14, 5},
                                   New Object() {u.CompanyName, u.CompanyCity, u.CompanyState, u.CompanyZIP, u.CompanyCountry, u.CompanyEmail, u.CompanyPhoneNumber, u.CompanyFaxNumber, u.FEIN, u.GUID, u.AccountNumber, u.UseBillingAddress, u.ReadyHour, u.CloseAMPM, u.EmployeeRecNum, u.LastUpdateCounter})
                  End Sub)
        ' Data version 17 still keeps the card number, encoded through Base64Codec.
        RoundTrip(1000, Sub(n)
                            Dim u As New UPSInfo : u.Initialize(n) : u.ClearRecord()
                            ' The card number is set and read as plain text, and the read-back
                            ' checks that what the property stores decodes to the same digits
                            ' under the older version text.
                            u.CCNumber = "378282246310005"
                        End Sub,
                  Sub(n)
                      Dim u As New UPSInfo : u.Initialize(n)
                      Assert.Equal("378282246310005", u.CCNumber)
                  End Sub, "20.0")
        RoundTrip(9000,
                  Sub(n)
                      Dim s As New UPSShipment : s.Initialize(n) : s.ClearRecord()
                      s.ShipToName = "Acme Receiving" : s.ShipToState = "CA" : s.ShipToZIP = "94105-1234" : s.ShipToCountry = "USA" : s.ShipToPhoneNumber = "415-555-0199"
                      s.ShipmentDate = #4/2/2024# : s.GUID = guid : s.ResidentialDelivery = True : s.IsCOD = True : s.CODAmount = 125.5
                      s.CashiersCheckOnly = True : s.ShipmentDescription = "Fragile parts" : s.ReadyHour = 10S
                      s.ContactName = "Dana Whitfield-Morgan, Receiving" : s.HasInvoiceLineTotal = True
                      ' PackageWeight index 50 reads back as 70.0, a Double, though it was written
                      ' as an Integer.
                      s.PackageWeight(1) = 2.5 : s.PackageWeight(50) = 70 : s.PackageTrackNum(1) = "1Z999AA10123456784" : s.PackageHasHandling(1) = True
                  End Sub,
                  Sub(n)
                      Dim s As New UPSShipment : s.Initialize(n)
                      ' SaturdayDelivery is unset between ResidentialDelivery and IsCOD, and must
                      ' read False.
                      Assert.Equal(New Object() {"Acme Receiving", "CA", "94105-1234", "USA", "415-555-0199", #4/2/2024#, guid, True, False, True, 125.5, True, "Fragile parts", 10S, "Dana Whitfield-Morgan, Receiving", True, 2.5, 70.0, "1Z999AA10123456784", True},
                                   New Object() {s.ShipToName, s.ShipToState, s.ShipToZIP, s.ShipToCountry, s.ShipToPhoneNumber, s.ShipmentDate, s.GUID, s.ResidentialDelivery, s.SaturdayDelivery, s.IsCOD, s.CODAmount,
                                                 s.CashiersCheckOnly, s.ShipmentDescription, s.ReadyHour, s.ContactName, s.HasInvoiceLineTotal, s.PackageWeight(1), s.PackageWeight(50), s.PackageTrackNum(1), s.PackageHasHandling(1)})
                  End Sub)
    End Sub

    <Fact>
    Public Sub MappingRecordsKeepTheirFields()
        RoundTrip(37,
                  Sub(n)
                      Dim m As New cls_BankActIDMap : m.Initialize(n) : m.ClearRecord()
                      ' Fields are written in a different order from the one asserted, so the
                      ' check does not depend on write order.
                      m.S50AcctID = "10200" : m.BKAcctID = "CHK-0001-MAIN-01" : m.RecordNumber = 3
                  End Sub,
                  Sub(n)
                      Dim m As New cls_BankActIDMap : m.Initialize(n)
                      Assert.Equal(New Object() {3, "CHK-0001-MAIN-01", "10200"}, New Object() {m.RecordNumber, m.BKAcctID, m.S50AcctID})
                  End Sub)
        RoundTrip(37,
                  Sub(n)
                      Dim m As New cls_S1ActMap : m.Initialize(n) : m.ClearRecord()
                      m.AccountID = "40000" : m.SageOneAcntID = "S1-SALES" : m.RecordNumber = 4
                  End Sub,
                  Sub(n)
                      Dim m As New cls_S1ActMap : m.Initialize(n)
                      Assert.Equal(New Object() {4, "S1-SALES", "40000"}, New Object() {m.RecordNumber, m.SageOneAcntID, m.AccountID})
                  End Sub)
        RoundTrip(37,
                  Sub(n)
                      Dim m As New cls_S1TaxMap : m.Initialize(n) : m.ClearRecord()
                      ' The IsTaxCode flag shares the 37-byte record with two ID strings and a
                      ' record number, and all four must come back.
                      m.IsTaxCode = True : m.SalesTaxID = "IL-COOK" : m.SageOneTaxID = "S1-TAX-9" : m.RecordNumber = 5
                  End Sub,
                  Sub(n)
                      Dim m As New cls_S1TaxMap : m.Initialize(n)
                      Assert.Equal(New Object() {5, "S1-TAX-9", "IL-COOK", True}, New Object() {m.RecordNumber, m.SageOneTaxID, m.SalesTaxID, m.IsTaxCode})
                  End Sub)
    End Sub

    ''' <summary>
    ''' RecurringTransaction's Reference is 21 bytes before data version 15 and 22 from it, and every
    ''' later field moves by one: at 14 (VERSION.TXT 17) the 22-character reference loses its last
    ''' character and the fields after it keep their values.
    ''' </summary>
    <Fact>
    Public Sub RecurringTransactionFollowsTheLayoutOfItsDataVersion()
        ' The reference is 22 characters, so the older 21-byte field drops the last character.
        Dim reference As String = "REF-0123456789-ABCDEFG"
        ' VERSION.TXT 17 maps to data version 14.0 and keeps the first 21 characters, while 30.1
        ' maps to 27.1 and keeps all 22.
        For Each c In {(VersionText:="17", Version:=14.0, Kept:=reference.Substring(0, 21)), (VersionText:="30.1", Version:=27.1, Kept:=reference)}
            RoundTrip(70,
                      Sub(n)
                          ' This is checked before any field is written: the file state for slot n
                          ' must carry the data version this folder's text maps to.
                          Assert.Equal(c.Version, PawCom2.Globals.FileStates(n).PeachtreeVersion)
                          Dim r As New RecurringTransaction : r.Initialize(n) : r.ClearRecord()
                          ' JournalType 258 is 256 + 2, more than one byte holds. It and the other
                          ' fields set here must read back unchanged under both layouts.
                          r.JournalType = 258 : r.JournalTypeEx = 7 : r.CODTerms = True : r.Reference = reference : r.DueDays = 30S : r.LastUpdateCounter = 9
                      End Sub,
                      Sub(n)
                          Dim r As New RecurringTransaction : r.Initialize(n)
                          Assert.Equal(New Object() {c.Kept, 258, 7, True, 30S, 9}, New Object() {r.Reference, r.JournalType, r.JournalTypeEx, r.CODTerms, r.DueDays, r.LastUpdateCounter})
                      End Sub, c.VersionText)
        Next
    End Sub

    ''' <summary>
    ''' TaxCodeRecord.Authority takes 1 to 5: both ends reach their own 9-byte slot, and an index
    ''' outside raises subscript out of range instead of reaching the freight flag or the description.
    ''' </summary>
    <Fact>
    Public Sub AnIndexedFieldKeepsToItsBounds()
        RoundTrip(107,
                  Sub(n)
                      Dim t As New TaxCodeRecord : t.Initialize(n) : t.ClearRecord()
                      ' Description and TaxFreight are set first, so a stray out-of-range write
                      ' reaching them would show in the read-back.
                      t.Description = "Lake County" : t.TaxFreight = False
                      t.Authority(1) = "FIRST" : t.Authority(5) = "FIFTH"
                      ' Index 0 and index 6 fail on write, and index 6 also fails on read; the
                      ' read-back shows the neighbouring fields were left untouched.
                      Assert.Throws(Of IndexOutOfRangeException)(Sub() t.Authority(0) = "ZERO")
                      Assert.Throws(Of IndexOutOfRangeException)(Sub() t.Authority(6) = "SIXTH")
                      Assert.Throws(Of IndexOutOfRangeException)(Function() t.Authority(6))
                  End Sub,
                  Sub(n)
                      Dim t As New TaxCodeRecord : t.Initialize(n)
                      Assert.Equal(New Object() {"FIRST", "FIFTH", "Lake County", False}, New Object() {t.Authority(1), t.Authority(5), t.Description, t.TaxFreight})
                      ' The bank groups are the 0-based kind: 0 to 41.
                      Dim r As New BankReconciliation : r.Initialize(n)
                      Assert.Throws(Of IndexOutOfRangeException)(Function() r.EndingBalance(42))
                      Assert.Throws(Of IndexOutOfRangeException)(Sub() r.BankStatementDate(-1) = Date.Today)
                  End Sub)
    End Sub

End Class
