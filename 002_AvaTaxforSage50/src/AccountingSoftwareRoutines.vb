' Reads and updates the accounting company's Btrieve data files through PawCom2 record classes. It
' turns journal, customer, item, vendor, address and company records into model objects for AvaTax
' requests, and it writes recalculated tax back into the files. Methods open their own handle on a
' file under gblSage50CompanyPath, initialize a record object with that handle's ThreadIndex, read
' the object's properties after each positioning call, and close the handle when done. State is
' shared through globals: BuildTaxCodeItems and GetShipMethods fill gblItemTaxCodes and
' gblShipOptions, which GetTransactionLines searches. GetAmountAndTax sets gblTotalTax, which
' UpdateSage50Tax compares with gblTotalOriginalTax to post only the change.
Imports Avalara.AvaTax.RestClient
Imports PawCom2

Friend Class AccountingSoftwareRoutines
    ''' <summary>
    ''' Supplies the file names that are appended to gblSage50CompanyPath and a backslash whenever a
    ''' file is opened.
    ''' </summary>
    Private ptf As PawCom2.PublicDefinitions.ptf = New PawCom2.PublicDefinitions.ptf()
    ''' <summary>
    ''' Supplies the OK status that most Btrieve results are compared against. A few methods compare
    ''' against 0 instead.
    ''' </summary>
    Private bts As PawCom2.PublicDefinitions.bts = New PawCom2.PublicDefinitions.bts()
    ''' <summary>
    ''' In this class it is only touched after UpdateSage50Tax commits, where it is cleared.
    ''' </summary>
    Private _data As DataTable = New DataTable("Lines")

    ''' <summary>
    ''' Fills gblCustomers with one entry per customer record in key 0 order, each with an empty
    ''' EntityUseCode and CodeDescription, and sets gblNumberOfCustomerRecords to the number read.
    ''' If the open fails, the array is left as it was and the count becomes 0, because Index never
    ''' moves.
    ''' </summary>
    Friend Sub BuildCustomerEntityUseCodes()
        Dim Status As Integer
        Dim Index As Integer = 0

        Dim MyBtrieve As Btrieve = New Btrieve()
        Dim MyCustomer As PawCom2.Customers = New PawCom2.Customers()

        Status = MyBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.Customer, -2S)
        If Status = bts.OK Then
            MyCustomer.Initialize(MyBtrieve.ThreadIndex)
            ' The array is sized from the record count reported at open, so 250 customers give
            ' slots 0 to 249. The walk below fills them in order.
            ReDim gblCustomers(MyBtrieve.NumberOfRecords - 1)
            ' The walk reads key 0 from first to last and stops on the first status other than OK,
            ' normally end of file. Index therefore equals the number of records actually read.
            Status = MyBtrieve.btGetFirst(0S, 0S)
            While Status = bts.OK
                gblCustomers(Index).CustomerID = MyCustomer.CustomerID
                gblCustomers(Index).EntityUseCode = ""
                gblCustomers(Index).CodeDescription = ""

                Index += 1
                Status = MyBtrieve.btGetNext(0S, 0S)
            End While
            Status = MyBtrieve.btClose()
            MyCustomer = Nothing
        End If
        MyBtrieve = Nothing

        gblNumberOfCustomerRecords = Index
    End Sub

    ''' <summary>
    ''' Lists the IDs of items that are active and whose ItemClass is not 2 in gblItemTaxCodes, each
    ''' with an empty TaxCode, and stores how many were listed in gblNumberOfItemTaxCodeRecords.
    ''' GetTransactionLines searches only that many entries, so the unused tail of the array has no
    ''' effect.
    ''' </summary>
    Friend Sub BuildTaxCodeItems()
        Dim Status As Integer
        Dim Index As Integer = 0

        Dim MyBtrieve As Btrieve = New Btrieve()
        Dim MyLineItem As LineItems = New LineItems()

        Status = MyBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.LineItem, -2S)
        If Status = bts.OK Then
            MyLineItem.Initialize(MyBtrieve.ThreadIndex)
            ' The array is sized for all item records, although filtered records leave the tail
            ' unfilled.
            ReDim gblItemTaxCodes(MyBtrieve.NumberOfRecords - 1)
            Status = MyBtrieve.btGetFirst(0S, 0S)
            Do While (Status = bts.OK)
                ' A skipped record does not advance Index, so the kept entries stay packed at the
                ' front. For example, 10 records with 3 filtered out fill slots 0 to 6 and set the
                ' count to 7.
                If MyLineItem.ItemClass <> 2S And Not MyLineItem.Inactive Then
                    gblItemTaxCodes(Index).ItemID = MyLineItem.ItemID
                    gblItemTaxCodes(Index).TaxCode = ""
                    Index += 1
                End If
                Status = MyBtrieve.btGetNext(0S, 0S)
            Loop
            Status = MyBtrieve.btClose()
            MyLineItem = Nothing
        End If
        MyBtrieve = Nothing
        gblNumberOfItemTaxCodeRecords = Index
    End Sub

    ''' <summary>
    ''' Loads the selected transaction's header Amount into gblTotalAmount and the negated Amount of
    ''' its first TrxType 5 row into gblTotalTax. Both totals are zeroed first, so a failed open, a
    ''' missing header or the absence of such a row leaves 0 in the affected total. The row file is
    ''' opened only when the header file opened, and the header handle is closed on either path.
    ''' </summary>
    Friend Sub GetAmountAndTax()
        Dim MyHdrBtrieve As Btrieve = New Btrieve()
        Dim MyRowBtrieve As Btrieve = New Btrieve()
        Dim MyHdr As JrnlHdr = New JrnlHdr()
        Dim MyRow As JrnlRow = New JrnlRow()
        Dim Status As Integer
        Dim StopNow As Boolean

        gblTotalAmount = 0
        gblTotalTax = 0

        Status = MyHdrBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.JrnlHdr, -2S)
        If Status = bts.OK Then
            Status = MyRowBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.JrnlRow, -2S)
            If Status = bts.OK Then

                MyHdr.Initialize(MyHdrBtrieve.ThreadIndex)
                MyRow.Initialize(MyRowBtrieve.ThreadIndex)

                ' The header is fetched on key 1 using the NRecord of gblSelectedTransaction.
                MyHdrBtrieve.SetKeyInt32(gblSelectedTransaction.NRecord, 0S)
                Status = MyHdrBtrieve.btGetEqual(1S, 0S)
                If Status = bts.OK Then
                    gblTotalAmount = MyHdr.Amount
                End If

                MyRowBtrieve.SetKeyInt32(gblSelectedTransaction.NRecord, 0S)
                ' The search positions at the first row whose key 0 is at or after this NRecord.
                ' Rows are then read forward until NRecord changes, which keeps the scan to this
                ' one transaction.
                Status = MyRowBtrieve.btGetGreaterThanOrEqual(0S, 0S)
                StopNow = False
                Do Until StopNow
                    ' The loop stops on end of file, on a read error, or on the first row that
                    ' belongs to another transaction.
                    If Status <> bts.OK Or MyRow.NRecord <> gblSelectedTransaction.NRecord Then
                        StopNow = True
                    ElseIf MyRow.TrxType = 5S Then
                        ' The row amount is negated, so a row Amount of -12.50 gives gblTotalTax
                        ' 12.50. The scan ends at the first TrxType 5 row, so any later ones are
                        ' ignored.
                        gblTotalTax = -MyRow.Amount
                        StopNow = True
                    Else
                        Status = MyRowBtrieve.btGetNext(0S, 0S)
                    End If
                Loop
                MyHdrBtrieve.btClose()
                MyRowBtrieve.btClose()
                MyHdrBtrieve = Nothing
                MyRowBtrieve = Nothing
            Else
                MyHdrBtrieve.btClose()
                MyHdrBtrieve = Nothing
                MyRowBtrieve = Nothing
            End If
        Else
            MyHdrBtrieve = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Returns the bill-to name of the customer whose record index matches on key 4. An empty
    ''' string is returned when the lookup status is nonzero.
    ''' </summary>
    Friend Function GetCustomerName(ByVal CustomerIndex As Integer) As String
        Dim MyBtrieve As Btrieve = New Btrieve()
        Dim MyCustomer As PawCom2.Customers = New PawCom2.Customers()

        MyBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.Customer, -2S)
        MyCustomer.Initialize(MyBtrieve.ThreadIndex)

        ' The Int32 key goes at offset 0 of the key buffer, and the lookup that follows uses key
        ' 4.
        MyBtrieve.SetKeyInt32(CustomerIndex, 0S)
        If MyBtrieve.btGetEqual(4S, 0S) <> 0 Then
            GetCustomerName = ""
        Else
            GetCustomerName = MyCustomer.CustomerBillToName
        End If

        MyBtrieve.btClose()
        MyBtrieve = Nothing
        MyCustomer = Nothing
    End Function
    ''' <summary>
    ''' Returns through the ByRef arguments the start and end dates of the current period. These
    ''' come from the general record found with the 16-bit value 4 on key 0. Both outputs are reset
    ''' to the default Date first, so callers get that value when the path is empty or a read fails.
    ''' A failed open or read also shows a warning.
    ''' </summary>
    Friend Sub GetCurrentDates(ByRef StartDate As Date, ByRef EndDate As Date)
        Dim myBtrieve As Btrieve = New Btrieve()
        Dim myGeneral As GeneralData = New GeneralData()
        Dim status As Integer
        Dim CurrentPeriod As Short

        StartDate = CDate(Nothing)
        EndDate = CDate(Nothing)

        If gblSage50CompanyPath = "" Then
            Exit Sub
        End If

        status = myBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.General, 0S)
        If status = bts.OK Then
            myGeneral.Initialize(myBtrieve.ThreadIndex)
            myBtrieve.SetKeyInt16(4S, 0S)
            status = myBtrieve.btGetEqual(0S, 0S)
            If status = bts.OK Then
                ' CurrentPeriod indexes the period date arrays of the same general record.
                CurrentPeriod = myGeneral.CurrentPeriod
                StartDate = myGeneral.PeriodStartDate(CurrentPeriod)
                EndDate = myGeneral.PeriodEndDate(CurrentPeriod)
            Else
                WarningMsgBox("Could not read general.dat file.  Status = " + CStr(status))
            End If
        Else
            WarningMsgBox("Could not open Sage50 general.dat file. Status = " + CStr(status))
        End If
        myBtrieve.btClose()
        myBtrieve = Nothing
        myGeneral = Nothing
    End Sub

    ''' <summary>
    ''' Maps a date to a period number by scanning periods 15 to 41 of the general record. The
    ''' result is 0 when the path is empty, the general record cannot be read, or the date falls in
    ''' no period and is not past the latest end date.
    ''' </summary>
    Friend Function GetPeriod(ByVal myDate As Date) As Short
        Dim myBtrieve As Btrieve = New Btrieve()
        Dim myGeneral As GeneralData = New GeneralData()
        Dim Period As Short = 0

        If gblSage50CompanyPath = "" Then
            Return 0
        End If
        If myBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.General, 0S) = CInt(bts.OK) Then
            myGeneral.Initialize(myBtrieve.ThreadIndex)
            myBtrieve.SetKeyInt16(4S, 0S)
            If myBtrieve.btGetEqual(0S, 0S) = CInt(bts.OK) Then

                ' Get latest period start and end date
                Dim MaxEndDate As Date = myGeneral.PeriodEndDate(0)
                ' LastPeriod stays 0 unless some period from 15 to 41 ends after period 0's end
                ' date.
                Dim LastPeriod As Integer = 0

                For i As Short = 15 To 41
                    ' When ranges overlap, the highest matching index wins, because each later
                    ' match overwrites Period.
                    If (myGeneral.PeriodStartDate(i) <= myDate) And (myGeneral.PeriodEndDate(i) >= myDate) Then
                        Period = i
                    End If
                    If myGeneral.PeriodEndDate(i) > MaxEndDate Then

                        MaxEndDate = myGeneral.PeriodEndDate(i)
                        LastPeriod = i
                    End If
                Next
                ' Dates beyond every stored range map to the period with the greatest end date.
                ' For example, if period 40 ends last and myDate is a day after it, the result is
                ' 40 instead of 0.
                If myDate > MaxEndDate Then
                    Period = LastPeriod
                End If
            End If
        Else
            WarningMsgBox("Could not open Sage50 general.dat file.")
        End If
        myBtrieve.btClose()
        myBtrieve = Nothing
        myGeneral = Nothing
        Return Period
    End Function


    ''' <summary>
    ''' Returns the EmployeeID of the employee whose record index matches on key 4. An empty string
    ''' is returned for index 0, a failed open or no match.
    ''' </summary>
    Friend Function GetSalesRep(EmployeeIndex As Integer) As String
        Dim MyBtrieve As Btrieve
        Dim MyEmployee As Employees
        Dim RepCode As String = ""

        ' Index 0 returns before any file is opened, so a header with no sales rep costs no file
        ' access.
        If EmployeeIndex = 0 Then
            Return ""
        End If

        MyBtrieve = New Btrieve()
        MyEmployee = New Employees()
        If MyBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.Employee, -2S) = bts.OK Then
            MyEmployee.Initialize(MyBtrieve.ThreadIndex)

            MyBtrieve.SetKeyInt32(EmployeeIndex, 0S)
            If MyBtrieve.btGetEqual(4S, 0S) = bts.OK Then
                RepCode = MyEmployee.EmployeeID
            End If
            MyEmployee = Nothing
            MyBtrieve.btClose()
        End If
        MyBtrieve = Nothing
        Return RepCode
    End Function
    ''' <summary>
    ''' Builds the ship-from address from the first physical record of the company information file,
    ''' which btStepFirst reads without using any key. Every field starts as an empty string, so on
    ''' failure the caller gets a blank address rather than Nothing.
    ''' </summary>
    Friend Function GetShipFromAddress() As AddressLocationInfo
        Dim myBtrieve As Btrieve = New Btrieve()
        Dim myCompany As CompanyInformation = New CompanyInformation()
        Dim ShipFrom As New AddressLocationInfo

        ShipFrom.line1 = ""
        ShipFrom.line2 = ""
        ShipFrom.line3 = ""
        ShipFrom.city = ""
        ShipFrom.region = ""
        ShipFrom.postalCode = ""
        ShipFrom.country = ""

        If myBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.CompanyInformation, -2S) = bts.OK Then
            myCompany.Initialize(myBtrieve.ThreadIndex)
            If myBtrieve.btStepFirst(0S) = bts.OK Then
                ' line1 carries the company name, which pushes the two street lines into line2 and
                ' line3.
                ShipFrom.line1 = myCompany.CompanyName
                ShipFrom.line2 = myCompany.Address1
                ShipFrom.line3 = myCompany.Address2
                ShipFrom.city = myCompany.City
                ShipFrom.region = myCompany.State
                ShipFrom.postalCode = myCompany.Zipcode
                ShipFrom.country = myCompany.Country
            End If
            myCompany = Nothing
            myBtrieve.btClose()
        End If
        myBtrieve = Nothing
        Return ShipFrom
    End Function

    ''' <summary>
    ''' Copies ship method descriptions 1 to 10 into gblShipOptions(0) to
    ''' gblShipOptions(9).ShipMethod. They come from the general record found with the 16-bit value
    ''' 7 on key 0. gblShipOptions must already have at least ten elements, and their TaxCode fields
    ''' are not touched here.
    ''' </summary>
    Friend Sub GetShipMethods()

        Dim myBtrieve As Btrieve = New Btrieve()
        Dim myDefaultShipMethod As DefaultShipMethod = New DefaultShipMethod()
        Dim status As Integer
        Dim i As Short
        Dim ShipMethod As String

        If gblSage50CompanyPath = "" Then Exit Sub

        status = myBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.General, -2S)
        If status <> bts.OK Then Exit Sub
        myDefaultShipMethod.Initialize(myBtrieve.ThreadIndex)
        ' This is the same file as the one GetCurrentDates reads, but the key value 7 selects a
        ' different record, which is why a DefaultShipMethod object reads the buffer.
        myBtrieve.SetKeyInt16(7S, 0S)
        status = myBtrieve.btGetEqual(0S, 0S)
        If status = bts.OK Then
            ShipMethod = ""
            For i = 1 To 10
                ShipMethod = myDefaultShipMethod.Description(i)
                ' Descriptions are indexed from 1 and the array from 0, hence i - 1.
                ' GetTransactionLines later matches header ShipVia values against these strings.
                gblShipOptions(i - 1).ShipMethod = ShipMethod
            Next
        End If
        myBtrieve.btClose()
        myBtrieve = Nothing
        myDefaultShipMethod = Nothing
    End Sub

    ''' <summary>
    ''' Returns the address of the header with this NRecord on key 1. After showing a warning,
    ''' Nothing is returned when the file cannot be opened or no header matches.
    ''' </summary>
    Friend Function GetShipToAddress(ByVal NRecord As Integer) As AddressLocationInfo
        Dim MyBtrieve As Btrieve = New Btrieve()
        Dim MyHdr As JrnlHdr = New JrnlHdr()
        Dim Status As Integer
        Dim address As AddressLocationInfo

        Status = MyBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.JrnlHdr, -2S)
        If Status <> bts.OK Then
            WarningMsgBox("Could not open JrnlHdr.dat file.  Status = " + CStr(Status))
            Return Nothing
        End If

        MyHdr.Initialize(MyBtrieve.ThreadIndex)

        MyBtrieve.SetKeyInt32(NRecord, 0S)
        Status = MyBtrieve.btGetEqual(1S, 0S)
        If Status <> bts.OK Then
            WarningMsgBox("Could not find Sage50 record for a transaction")
            GetShipToAddress = Nothing
        Else

            address = New AddressLocationInfo

            ' Headers with JournalID 1 use the header's main name and address fields, while every
            ' other journal uses the ShipTo fields. JournalID 1 is the journal scanned in the
            ' fourth pass of GetTransactions.
            If MyHdr.JournalID = 1S Then
                address.line1 = MyHdr.Name
                address.line2 = MyHdr.Address1
                address.line3 = MyHdr.Address2
                address.city = MyHdr.City
                address.region = MyHdr.State
                address.postalCode = MyHdr.Zipcode
                address.country = MyHdr.Country
            Else
                address.line1 = MyHdr.ShipToName
                address.line2 = MyHdr.ShipToAddress1
                address.line3 = MyHdr.ShipToAddress2
                address.city = MyHdr.ShipToCity
                address.region = MyHdr.ShipToState
                address.postalCode = MyHdr.ShipToZipcode
                address.country = MyHdr.ShipToCountry
            End If

            GetShipToAddress = address
        End If
        MyBtrieve.btClose()
    End Function

    ''' <summary>
    ''' Finds which of periods 15 to 41 contain StartDate and EndDate. When the path is empty, the
    ''' general record cannot be read, or a date falls in no period, the outputs keep the defaults
    ''' 15 and 40. It has no fallback for dates past the last period, unlike GetPeriod.
    ''' </summary>
    Private Sub GetStartAndEndPeriod(ByVal StartDate As Date, ByVal EndDate As Date, ByRef StartPeriod As Integer, ByRef EndPeriod As Integer)
        Dim MyBtrieve As Btrieve = New Btrieve()
        Dim MyGeneral As GeneralData = New GeneralData()
        Dim status As Integer

        StartPeriod = 15
        EndPeriod = 40
        If gblSage50CompanyPath = "" Then Exit Sub
        status = MyBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.General, 0S)
        If status = bts.OK Then
            MyGeneral.Initialize(MyBtrieve.ThreadIndex)
            MyBtrieve.SetKeyInt16(4S, 0S)
            If MyBtrieve.btGetEqual(0S, 0S) <> bts.OK Then
                MyBtrieve.btClose()
                MyBtrieve = Nothing
                MyGeneral = Nothing
                Exit Sub
            End If
        Else
            WarningMsgBox("Could not open Sage50 general.dat file.")
            MyBtrieve = Nothing
            MyGeneral = Nothing
            Exit Sub
        End If

        ' Each date is tested separately against every range, so a later matching period
        ' overwrites an earlier one for that output.
        For i As Short = 15 To 41
            If (MyGeneral.PeriodStartDate(i) <= StartDate) And (MyGeneral.PeriodEndDate(i) >= StartDate) Then
                StartPeriod = i
            End If
            If (MyGeneral.PeriodStartDate(i) <= EndDate) And (MyGeneral.PeriodEndDate(i) >= EndDate) Then
                EndPeriod = i
            End If
        Next

        MyBtrieve.btClose()
        MyBtrieve = Nothing
        MyGeneral = Nothing
    End Sub
    ''' <summary>
    ''' Resolves a sales tax code to the AccountIndex of its tax authority in two lookups: the sales
    ''' tax code file first, then the tax authority file. A negative result is a code rather than an
    ''' index: -4 means the code file did not open, -5 the code was not found, -3 a second authority
    ''' is set, -2 no first authority or authority not found, and -1 the authority file did not
    ''' open.
    ''' </summary>
    Friend Function GetTaxAccountIndex(SalesTaxCode As String) As Integer
        Dim MyBtrieve As Btrieve
        Dim MyTaxAuthority As TaxAuthority
        Dim tmpBtrieve As Btrieve
        Dim MyTaxCode As PawCom2.SalesTaxCode
        Dim TaxAuthorityID As String
        Dim Status As Integer

        MyBtrieve = New Btrieve()
        MyTaxAuthority = New TaxAuthority()
        TaxAuthorityID = String.Empty

        tmpBtrieve = New Btrieve()
        MyTaxCode = New PawCom2.SalesTaxCode()

        Status = 0
        If tmpBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.SalesTaxCode, -2S) = bts.OK Then
            MyTaxCode.Initialize(tmpBtrieve.ThreadIndex)
            ' String keys are sent null-terminated, so the code AVATAX goes in as 7 bytes: its 6
            ' characters plus Chr(0).
            tmpBtrieve.SetKeyString(SalesTaxCode + Chr(0), CType(SalesTaxCode.Length + 1, Short), 0S)
            If tmpBtrieve.btGetEqual(0S, 0S) = bts.OK Then
                ' Only codes with a single authority, in slot 1, resolve. A filled slot 2 gives -3
                ' even when slot 1 is also filled.
                If MyTaxCode.Authority(2S) <> "" Then
                    Status = -3
                ElseIf MyTaxCode.Authority(1S) = "" Then
                    Status = -2
                Else
                    TaxAuthorityID = MyTaxCode.Authority(1S)
                End If
            Else
                Status = -5
            End If
        Else
            Status = -4
        End If
        tmpBtrieve.btClose()
        tmpBtrieve = Nothing
        MyTaxCode = Nothing
        ' The code file is closed before this early return, so an error code never leaves a handle
        ' open.
        If Status < 0 Then
            Return Status
        End If

        If MyBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.TaxAuthority, -2S) = bts.OK Then
            MyTaxAuthority.Initialize(MyBtrieve.ThreadIndex)
            ' The authority ID from slot 1 is sent with a terminating Chr(0), just as the tax code
            ' was.
            MyBtrieve.SetKeyString(TaxAuthorityID + Chr(0), CType(TaxAuthorityID.Length + 1, Short), 0S)
            If MyBtrieve.btGetEqual(0S, 0S) = bts.OK Then
                Status = MyTaxAuthority.AccountIndex
            Else
                Status = -2
            End If
            MyBtrieve.btClose()
            MyBtrieve = Nothing
            MyTaxAuthority = Nothing
            Return Status
        End If
        MyBtrieve = Nothing
        Return -1
    End Function

    ''' <summary>
    ''' Converts the rows of one transaction into numbered LineItemModel objects carrying item code,
    ''' quantity, amount, revenue account and tax code. It needs BuildTaxCodeItems and
    ''' GetShipMethods to have filled the global tables it searches. If any of the four files cannot
    ''' be opened, it warns and returns Nothing, closing the handles already opened in reverse
    ''' order.
    ''' </summary>
    Friend Function GetTransactionLines(NRecord As Integer) As List(Of LineItemModel)

        Dim HdrBtrieve As Btrieve
        Dim HdrJrnl As JrnlHdr
        Dim RowBtrieve As Btrieve
        Dim RowJrnl As JrnlRow
        Dim ItemsBtrieve As Btrieve
        Dim LineItems As LineItems
        Dim ChartBtrieve As Btrieve
        Dim Chart As Chart
        Dim Status As Integer

        HdrBtrieve = New Btrieve()
        HdrJrnl = New JrnlHdr()
        RowBtrieve = New Btrieve()
        RowJrnl = New JrnlRow()
        ItemsBtrieve = New Btrieve()
        LineItems = New LineItems()
        ChartBtrieve = New Btrieve()
        Chart = New Chart()

        Status = HdrBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.JrnlHdr, 0S)
        If Status <> bts.OK Then
            WarningMsgBox("Could not access Sage50 company JrnlHdr file.  Computation aborted." + vbCrLf +
                           "Status = " + CStr(Status))
            HdrBtrieve = Nothing
            Return Nothing
        End If
        Status = RowBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.JrnlRow, -2S)
        If Status <> bts.OK Then
            WarningMsgBox("Could not access Sage50 company JrnlRow file.  Computation aborted." + vbCrLf +
                           "Status = " + CStr(Status))
            RowBtrieve = Nothing
            HdrBtrieve.btClose()
            HdrBtrieve = Nothing
            Return Nothing
        End If
        Status = ItemsBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.LineItem, -2S)
        If Status <> bts.OK Then
            WarningMsgBox("Could not access Sage50 company LineItem file.  Computation aborted." + vbCrLf +
                           "Status = " + CStr(Status))
            ItemsBtrieve = Nothing
            RowBtrieve.btClose()
            RowBtrieve = Nothing
            HdrBtrieve.btClose()
            HdrBtrieve = Nothing
            Return Nothing
        End If
        Status = ChartBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.Chart, -2S)
        If Status <> bts.OK Then
            WarningMsgBox("Could not access Sage50 company Chart file.  Computation aborted." + vbCrLf +
                           "Status = " + CStr(Status))
            ChartBtrieve = Nothing
            ItemsBtrieve.btClose()
            ItemsBtrieve = Nothing
            RowBtrieve.btClose()
            RowBtrieve = Nothing
            HdrBtrieve.btClose()
            HdrBtrieve = Nothing
            Return Nothing
        End If

        HdrJrnl.Initialize(HdrBtrieve.ThreadIndex)
        RowJrnl.Initialize(RowBtrieve.ThreadIndex)
        LineItems.Initialize(ItemsBtrieve.ThreadIndex)
        Chart.Initialize(ChartBtrieve.ThreadIndex)

        HdrBtrieve.SetKeyInt32(NRecord, 0S)
        ' The header is loaded so that HdrJrnl.ShipVia is available when TrxType 6 rows look up
        ' their tax code.
        Status = HdrBtrieve.btGetEqual(1S, 0S)

        RowBtrieve.SetKeyInt32(NRecord, 0S)
        RowBtrieve.SetKeyInt16(1S, 4S)
        ' Key 1 here is compound: NRecord at offset 0 and the 16-bit value 1 at offset 4. The
        ' search starts at the first key 1 entry at or after that pair for this transaction.
        Status = RowBtrieve.btGetGreaterThanOrEqual(1S, 0S)

        Dim TmpLines As List(Of LineItemModel) = New List(Of LineItemModel)
        Dim LineNumber As Short = 0
        Dim StopNow As Boolean = False
        Do Until StopNow
            ' The loop ends on end of file, on a read error, or at the first row of another
            ' transaction.
            If Status <> bts.OK Or RowJrnl.NRecord <> NRecord Then
                StopNow = True
            Else
                ' Only rows with a nonzero LineNo and TrxType 0 or 6 become lines. LineNumber
                ' counts only these rows, so lines are numbered 1, 2, 3 without gaps even when
                ' rows in between are skipped.
                If RowJrnl.LineNo <> 0 And (RowJrnl.TrxType = 0S Or RowJrnl.TrxType = 6S) Then
                    Dim Line As LineItemModel = New LineItemModel()
                    LineNumber += 1
                    Line.number = LineNumber.ToString


                    ' ItemIndex 0 means the row has no item. Otherwise the item is fetched on key
                    ' 2. Status is reused for this lookup, but the loop test only ever sees the
                    ' value set by btGetNext at the end of the iteration.
                    Select Case RowJrnl.ItemIndex
                        Case 0
                            Line.itemCode = ""
                        Case Else
                            ItemsBtrieve.SetKeyInt32(RowJrnl.ItemIndex, 0)
                            Status = ItemsBtrieve.btGetEqual(2S, 0S)
                            If Status = bts.OK Then
                                Line.itemCode = LineItems.ItemID
                            Else
                                Line.itemCode = ""
                            End If
                    End Select

                    ' JournalID 11 rows take their quantity from QuantityOrdered, and before
                    ' version 19 their amount from Extension. Other journals use Quantity and
                    ' Amount. TrxType 6 rows get quantity 1 in both branches.
                    If RowJrnl.JournalID = 11S Then
                        If RowJrnl.TrxType = 6S Then
                            Line.quantity = 1
                        Else
                            Line.quantity = CDec(RowJrnl.QuantityOrdered)
                        End If
                        If PTVersion >= 19.0 Then
                            ' Row values are negated, so a row Amount of -100.00 becomes a line
                            ' amount of 100.00.
                            Line.amount = -CDec(RowJrnl.Amount)
                        Else
                            Line.amount = -CDec(RowJrnl.Extension)
                        End If
                    Else
                        If RowJrnl.TrxType = 6S Then
                            Line.quantity = 1
                        Else
                            Line.quantity = CDec(RowJrnl.Quantity)
                        End If
                        Line.amount = -CDec(RowJrnl.Amount)
                    End If
                    ' Quantity is forced positive, so -3 becomes 3, but the amount keeps whatever
                    ' sign the negation gave it. A credit line therefore keeps its sign only in
                    ' the amount.
                    If Line.quantity < 0D Then
                        Line.quantity = -Line.quantity
                    End If

                    ' The revenue account is the AccountID of the chart record found on key 3. It
                    ' is empty when the row has no account or the lookup fails.
                    If RowJrnl.AccountIndex = 0 Then
                        Line.revenueAccount = ""
                    Else
                        ChartBtrieve.SetKeyInt32(RowJrnl.AccountIndex, 0)
                        Status = ChartBtrieve.btGetEqual(3S, 0S)
                        If Status = bts.OK Then
                            Line.revenueAccount = Chart.AccountID
                        Else
                            Line.revenueAccount = ""
                        End If
                    End If

                    ' A TaxType from 1 to 24 forces NT. Otherwise TrxType 6 rows take their code
                    ' from the ship options and all other rows from the item table.
                    If RowJrnl.TaxType > 0S And RowJrnl.TaxType < 25S Then
                        Line.taxCode = "NT"
                    Else
                        If RowJrnl.TrxType = 6S Then
                            ' FR stays when ShipVia matches none of the ten ship options. A match
                            ' copies that option's TaxCode, which can itself be empty.
                            Line.taxCode = "FR"
                            For i As Integer = 0 To 9
                                If gblShipOptions(i).ShipMethod = HdrJrnl.ShipVia Then
                                    Line.taxCode = gblShipOptions(i).TaxCode
                                    Exit For
                                End If
                            Next
                        Else
                            ' O0000000 is kept only when the item ID is not found among the first
                            ' gblNumberOfItemTaxCodeRecords entries. A match copies the table's
                            ' TaxCode, which BuildTaxCodeItems sets to an empty string.
                            Line.taxCode = "O0000000"
                            For i As Integer = 0 To gblNumberOfItemTaxCodeRecords - 1
                                If gblItemTaxCodes(i).ItemID = Line.itemCode Then
                                    Line.taxCode = gblItemTaxCodes(i).TaxCode
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    ' ref1 is set only for rows linked to another record; otherwise it keeps the
                    ' model's default.
                    If RowJrnl.OtherNRecord <> 0 Then
                        Line.ref1 = RowJrnl.OtherNRecord.ToString
                    End If
                    Line.description = RowJrnl.Description
                    TmpLines.Add(Line)
                End If
                ' The advance uses key 1, the same key used to position, so rows arrive in that
                ' key's order.
                Status = RowBtrieve.btGetNext(1S, 0S)
            End If
        Loop
        ChartBtrieve.btClose()
        ItemsBtrieve.btClose()
        RowBtrieve.btClose()
        HdrBtrieve.btClose()
        Return TmpLines
    End Function

    ''' <summary>
    ''' Collects the headers dated from StartDate to EndDate whose sales tax code starts with
    ''' AVATAX, and builds a TransactionModel for each. It scans four journals in turn along key 7
    ''' from the start period to the end period. Filter is either All or one document label; other
    ''' labels are skipped. Returns Nothing only when the header file fails to open.
    ''' </summary>
    Friend Function GetTransactions(ByVal StartDate As Date, ByVal EndDate As Date, Filter As String) As List(Of TransactionModel)
        Dim TaxAuthIndex As Integer
        Dim TotalTax As Double = 0.0
        Dim PONo As String = ""
        Dim CustNo As String
        Dim tr As TransactionModel
        Dim trs As List(Of TransactionModel) = New List(Of TransactionModel)
        Dim HdrBtrieve As Btrieve
        Dim HdrJrnl As JrnlHdr
        Dim RowBtrieve As Btrieve
        Dim RowJrnl As JrnlRow
        Dim CustomerBtrieve As Btrieve
        Dim Customers As PawCom2.Customers
        Dim PullDate As String
        Dim Status As Integer
        Dim StartPeriod As Short, EndPeriod As Short
        Dim JrnlID As Int16, JrnlEx As Int16, JrnlTypeEx As Integer

        ' The periods only bound the key scan. The exact date test inside the loop then drops
        ' headers that fall in a boundary period but outside the requested dates.
        StartPeriod = GetPeriod(StartDate)
        EndPeriod = GetPeriod(EndDate)

        HdrBtrieve = New Btrieve()
        HdrJrnl = New JrnlHdr()
        Status = HdrBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.JrnlHdr, 0S)
        If Status <> bts.OK Then
            MsgBox("Could not open JrnlHdr.dat file.  Status = " + CStr(Status))
            Return Nothing
        End If

        HdrJrnl.Initialize(HdrBtrieve.ThreadIndex)
        RowBtrieve = New Btrieve()
        RowJrnl = New JrnlRow()
        Status = RowBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.JrnlRow, -2S)
        RowJrnl.Initialize(RowBtrieve.ThreadIndex)

        CustomerBtrieve = New Btrieve()
        Customers = New PawCom2.Customers()
        Status = CustomerBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.Customer, -2S)
        Customers.Initialize(CustomerBtrieve.ThreadIndex)

        ' Each pass selects one JournalID: pass 1 uses 3, pass 2 uses 11, pass 3 uses 12 and pass
        ' 4 uses 1.
        For TrxType As Short = 1S To 4S

            If TrxType = 1S Then
                JrnlID = 3S
            ElseIf TrxType = 2S Then
                JrnlID = 11S
            ElseIf TrxType = 3S Then
                JrnlID = 12S
            ElseIf TrxType = 4S Then
                JrnlID = 1S
            End If

            HdrBtrieve.SetKeyInt16(JrnlID, 0)
            HdrBtrieve.SetKeyInt16(StartPeriod, 2S)
            HdrBtrieve.SetKeyString(Chr(0), 1S, 4S)
            ' Key 7 is compound: JournalID at offset 0, period at offset 2, and a one-byte Chr(0)
            ' string at offset 4. The search therefore lands on the first header of this journal
            ' in StartPeriod or later.
            Status = HdrBtrieve.btGetGreaterThanOrEqual(7S, 0S)

            CustomerBtrieve.SetKeyInt32(HdrJrnl.IDNumber, 0S)

            ' The scan ends on a read failure, once headers move past EndPeriod, or when the next
            ' header belongs to another journal.
            Do Until Status <> bts.OK Or HdrJrnl.Period > EndPeriod Or HdrJrnl.JournalID <> JrnlID

                JrnlID = HdrJrnl.JournalID
                JrnlEx = HdrJrnl.JournalEx
                JrnlTypeEx = HdrJrnl.JrnlTypeEx
                ' Before version 18 JournalEx is derived from JournalID and JrnlTypeEx; later
                ' versions use the header's own JournalEx. For example, JournalID 11 with
                ' JrnlTypeEx 0 gives 19 (Sales Order), and any other JrnlTypeEx gives 20
                ' (Proposal).
                If PTVersion < 18.0 Then
                    If JrnlID = 3 Then
                        If JrnlTypeEx = 2 Then
                            JrnlEx = 9
                        ElseIf JrnlTypeEx = 7S Then
                            JrnlEx = 10
                        Else
                            JrnlEx = 8
                        End If
                    ElseIf JrnlID = 11 Then
                        If JrnlTypeEx = 0 Then
                            JrnlEx = 19
                        Else
                            JrnlEx = 20
                        End If
                    ElseIf JrnlID = 12 Then
                        JrnlEx = 21
                    ElseIf JrnlID = 1 Then
                        JrnlEx = 3

                    Else
                        JrnlEx = 0
                    End If
                End If

                Dim Skip As Boolean = False
                Dim DocType As String = Nothing
                Dim RightType As String = Nothing
                ' A header is eligible only when its tax code starts with AVATAX, compared
                ' case-insensitively, and its date lies within the requested range. Ineligible
                ' headers are skipped but still advance the cursor at the loop's end.
                If HdrJrnl.SalesTaxCode.ToUpper.StartsWith("AVATAX") And HdrJrnl.TrxDate >= StartDate And HdrJrnl.TrxDate <= EndDate Then

                    ' JournalEx picks the label and numeric document type. Values 8 (Sales
                    ' Invoice) and 10 (Sales from Proposal) give 1, 9 (Sales Credit Memo) gives 5,
                    ' and 19, 20 and 21 (Sales Order, Proposal, Quote) give 0. Value 3 (Receipt)
                    ' gives 1.
                    If JrnlEx = 8 Then
                        If Filter = "All" Or Filter = "Sales Invoice" Then
                            RightType = "Sales Invoice"
                            DocType = CStr(1)
                        Else
                            Skip = True
                        End If
                    ElseIf JrnlEx = 9 Then
                        If Filter = "All" Or Filter = "Sales Credit Memo" Then
                            RightType = "Sales Credit Memo"
                            DocType = CStr(5)
                        Else
                            Skip = True
                        End If
                    ElseIf JrnlEx = 10 Then
                        If Filter = "All" Or Filter = "Sales from Proposal" Then
                            RightType = "Sales from Proposal"
                            DocType = CStr(1)
                        Else
                            Skip = True
                        End If
                    ElseIf JrnlEx = 19 Then
                        If Filter = "All" Or Filter = "Sales Order" Then
                            RightType = "Sales Order"
                            DocType = CStr(0)
                        Else
                            Skip = True
                        End If
                    ElseIf JrnlEx = 20 Then
                        If Filter = "All" Or Filter = "Proposal" Then
                            RightType = "Proposal"
                            DocType = CStr(0)
                        Else
                            Skip = True
                        End If
                    ElseIf JrnlEx = 21 Then
                        If Filter = "All" Or Filter = "Quote" Then
                            RightType = "Quote"
                            DocType = CStr(0)
                        Else
                            Skip = True
                        End If
                    ElseIf JrnlEx = 3 Then
                        If Filter = "All" Or Filter = "Receipt" Then
                            RightType = "Receipt"
                            DocType = CStr(1)
                            ' A receipt is kept only when nothing is paid against it and its
                            ' amount is nonzero. For example, Amount 50 with AmountPaid 0 is kept,
                            ' while AmountPaid 50 skips it.
                            If (HdrJrnl.AmountPaid <> 0.0) Or (HdrJrnl.Amount = 0.0) Then
                                Skip = True
                            End If
                        Else
                            Skip = True
                        End If
                    ElseIf JrnlEx < 0 Or JrnlEx > 21 Then
                        Skip = True
                        MsgBox("")
                    Else
                        Skip = True
                    End If
                Else
                    Skip = True
                End If

                CustomerBtrieve.SetKeyInt32(HdrJrnl.IDNumber, 0S)
                ' The customer is fetched on key 4 using the header's IDNumber. Its ID and
                ' ResaleNumber feed the model's code and exemptNo.
                Status = CustomerBtrieve.btGetEqual(4S, 0S)
                CustNo = Customers.CustomerID + ":" + HdrJrnl.Reference
                PullDate = Customers.ResaleNumber
                If Not Skip Then
                    TotalTax = 0.0

                    RowBtrieve.SetKeyInt32(HdrJrnl.NRecord, 0S)
                    Status = RowBtrieve.btGetGreaterThanOrEqual(0S, 0S)
                    ' The row scan finds this header's first TrxType 5 row whose TaxCode starts
                    ' with AVATAX, then exits; the amounts are not summed.
                    Do Until Status <> bts.OK Or RowJrnl.NRecord <> HdrJrnl.NRecord
                        If RowJrnl.TrxType = 5S And
                           RowJrnl.TaxCode.ToUpper.StartsWith("AVATAX") Then
                            If PTVersion >= 19.0 Then
                                TotalTax = -RowJrnl.Amount
                            Else
                                ' Before version 19 the tax is -Amount - Extension. For example,
                                ' Amount -5 and Extension -2.5 give 7.5.
                                TotalTax = -RowJrnl.Amount - RowJrnl.Extension
                            End If
                            Exit Do
                        End If
                        Status = RowBtrieve.btGetNext(0S, 0S)
                    Loop

                    ' Sales Order, Quote and Proposal take the PO number from CustomerInvoiceNo;
                    ' every other type uses PurchaseOrderNumber.
                    If RightType = "Sales Order" Or RightType = "Quote" Or RightType = "Proposal" Then
                        PONo = HdrJrnl.CustomerInvoiceNo
                    Else
                        PONo = HdrJrnl.PurchaseOrderNumber
                    End If
                    TaxAuthIndex = GetTaxAccountIndex(HdrJrnl.SalesTaxCode)


                    Dim InvStr As String = HdrJrnl.Reference
                    ' An empty reference is filled from NextInvoiceNumber and written back on key
                    ' 1 before the model is built, because the model's code uses it. If either
                    ' step fails, the cursor is advanced here, since Continue Do bypasses the
                    ' btGetNext at the loop's end.
                    If InvStr = "" Then
                        InvStr = NextInvoiceNumber()
                        If InvStr = "" Then
                            WarningMsgBox("Could not generate next reference number.")
                            Status = HdrBtrieve.btGetNext(7S, 0S)
                            Continue Do
                        End If
                        HdrJrnl.Reference = InvStr
                        Status = HdrBtrieve.btUpdate(1S, 0S)
                        If Status <> bts.OK Then
                            WarningMsgBox("Could not update transaction reference number. Status = " + CStr(Status))
                            Status = HdrBtrieve.btGetNext(7S, 0S)
                            Continue Do
                        End If
                    End If

                    Dim addresses As List(Of TransactionAddressModel) = New List(Of TransactionAddressModel)
                    ' Only a ship-from address is added, and it is reread from the company file
                    ' for each kept header.
                    Dim shipFrom As AddressLocationInfo = GetShipFromAddress()
                    Dim taShipFrom As New TransactionAddressModel
                    taShipFrom.city = shipFrom.city
                    taShipFrom.country = shipFrom.country
                    taShipFrom.line1 = shipFrom.line1
                    taShipFrom.line2 = shipFrom.line2
                    taShipFrom.line3 = shipFrom.line3
                    taShipFrom.postalCode = shipFrom.postalCode
                    taShipFrom.region = shipFrom.region
                    addresses.Add(taShipFrom)

                    tr = New TransactionModel()
                    With tr
                        ' The code joins the customer ID and the reference with a colon, for
                        ' example C100:INV5. referenceCode joins NRecord, IDNumber and the label
                        ' the same way.
                        .code = Customers.CustomerID + ":" + InvStr
                        .date = HdrJrnl.TrxDate
                        .type = CInt(DocType)
                        .customerCode = Customers.CustomerID
                        .purchaseOrderNo = PONo
                        .totalAmount = CDec(HdrJrnl.Amount)
                        ' Format rounds to two places before the conversion, so 3.456 becomes
                        ' 3.46.
                        .totalTax = CDec(Format(TotalTax, "0.00"))
                        .referenceCode = CStr(HdrJrnl.NRecord) + ":" + CStr(HdrJrnl.IDNumber) + ":" + RightType
                        .exemptNo = PullDate
                        .customerCode = Customers.CustomerID
                        .salespersonCode = GetSalesRep(HdrJrnl.SalesRepIndex)
                        .addresses = addresses
                        ' Posted headers map to DocumentStatus.Posted; unposted ones map to
                        ' Temporary.
                        If HdrJrnl.Posted Then
                            .status = DocumentStatus.Posted
                        Else
                            .status = DocumentStatus.Temporary
                        End If
                        .id = 0
                    End With
                    trs.Add(tr)
                End If

                Status = HdrBtrieve.btGetNext(7S, 0S)
            Loop
        Next

        CustomerBtrieve.btClose()
        CustomerBtrieve = Nothing
        Customers = Nothing
        RowBtrieve.btClose()
        HdrBtrieve.btClose()
        HdrBtrieve = Nothing

        HdrJrnl = Nothing
        Return trs
    End Function

    ''' <summary>
    ''' Returns the date of the header with this NRecord on key 1. It returns 1/1/1900 when the file
    ''' cannot be opened or no header matches.
    ''' </summary>
    Friend Function GetTrxDate(ByVal NRecord As Integer) As Date
        Dim myBtrieve As Btrieve = New Btrieve()
        Dim myHdrJrnl As JrnlHdr = New JrnlHdr()
        Dim MyDate As Date = #1/1/1900#
        If myBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.JrnlHdr, -2S) = bts.OK Then
            myHdrJrnl.Initialize(myBtrieve.ThreadIndex)
            myBtrieve.SetKeyInt32(NRecord, 0S)
            If myBtrieve.btGetEqual(1S, 0S) = bts.OK Then
                MyDate = myHdrJrnl.TrxDate
            End If
            myBtrieve.btClose()
            myHdrJrnl = Nothing
        End If
        myBtrieve = Nothing
        Return MyDate
    End Function

    ''' <summary>
    ''' Copies the first physical company information record into a Sage50CompanyDataModel, leaving
    ''' the address TaxCode blank. Failures are collected in Errormsg and thrown as a
    ''' SystemException only after the handle is released.
    ''' </summary>
    Friend Function GetSage50CompanyData() As Sage50CompanyDataModel
        Dim myBtrieve As Btrieve = New Btrieve()
        Dim myCompany As CompanyInformation = New CompanyInformation()
        Dim Status As Short = 0
        Dim CompanyData As Sage50CompanyDataModel = New Sage50CompanyDataModel()
        Dim Errormsg As String = ""

        Status = myBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.CompanyInformation, -2S)
        If Status = bts.OK Then
            myCompany.Initialize(myBtrieve.ThreadIndex)
            Status = myBtrieve.btStepFirst(0S)
            If Status = bts.OK Then
                With CompanyData
                    With .Address
                        .Name = myCompany.CompanyName
                        .Address1 = myCompany.Address1
                        .Address2 = myCompany.Address2
                        .City = myCompany.City
                        .State = myCompany.State
                        .Zipcode = myCompany.Zipcode
                        .Country = myCompany.Country
                        .TaxCode = ""
                    End With
                    .CompanyTypeIndex = myCompany.CompanyType
                    .Email = myCompany.Email
                    .FEIN = myCompany.FEIN
                    .IsCashBasis = myCompany.IsCashBasis
                    .Name = myCompany.Name
                    .PostingType = myCompany.PostingType
                    .SEIN = myCompany.SEIN
                    .WebSite = myCompany.WebSite
                End With
            Else
                Errormsg = "Could not read company data. Status = " + CStr(Status)
            End If
            myCompany = Nothing
            myBtrieve.btClose()
        Else
            Errormsg = "Could not open " + ptf.CompanyInformation + ".  Status = " + CStr(Status)
        End If
        myBtrieve = Nothing
        If Errormsg <> "" Then Throw New SystemException(Errormsg)
        Return CompanyData
    End Function

    ''' <summary>
    ''' Lists the address records of one customer. Key 2 is positioned at the pair of CustomerIndex
    ''' and 0, and records are read forward until CustomerRecordNumber changes. An open failure
    ''' throws, and a customer with no addresses yields an empty list.
    ''' </summary>
    Friend Function GetSage50CustomerAddresses(CustomerIndex As Integer) As List(Of Sage50AddressModel)
        Dim myBtrieve As Btrieve = New Btrieve()
        Dim myAddress As Addresses = New Addresses()
        Dim Status As Short = 0
        Dim CustomerAddresses As New List(Of Sage50AddressModel)

        Status = myBtrieve.btOpen(gblSage50CompanyPath + "\Address.dat", -2S)
        If Status = bts.OK Then
            myAddress.Initialize(myBtrieve.ThreadIndex)
            myBtrieve.SetKeyInt32(CustomerIndex, 0S)
            ' The second Int32 at offset 4 starts the search at the lowest value of the key's
            ' second part, so the customer's first address is found first.
            myBtrieve.SetKeyInt32(0, 4S)
            Status = myBtrieve.btGetGreaterThanOrEqual(2S, 0S)
            Do While Status = bts.OK
                If myAddress.CustomerRecordNumber <> CustomerIndex Then Exit Do
                Dim CustomerData As New Sage50AddressModel
                With CustomerData
                    .Name = myAddress.Name
                    .Address1 = myAddress.AddressLine1
                    .Address2 = myAddress.AddressLine2
                    .City = myAddress.City
                    .State = myAddress.State
                    .Zipcode = myAddress.ZIP
                    .Country = myAddress.Country
                    .TaxCode = myAddress.TaxCode
                End With
                CustomerAddresses.Add(CustomerData)
                Status = myBtrieve.btGetNext(2S, 0S)
            Loop
            myAddress = Nothing
        Else
            Throw New SystemException("Could not open Sage50 Address file.  Status = " + CStr(Status))
        End If
        myBtrieve.btClose()
        myBtrieve = Nothing

        Return CustomerAddresses
    End Function

    ''' <summary>
    ''' Returns each customer record in key 0 order with bill-to name, ID, inactive flag and index.
    ''' It throws a SystemException if the file cannot be opened; a later read failure just ends the
    ''' list.
    ''' </summary>
    Friend Function GetSage50Customers() As List(Of Sage50CustomerModel)
        Dim MyBtrieve As Btrieve = New Btrieve()
        Dim MyCustomer As PawCom2.Customers = New PawCom2.Customers()
        Dim Status As Integer
        Dim Customers As List(Of Sage50CustomerModel) = New List(Of Sage50CustomerModel)
        Dim Errormsg As String = ""

        Status = MyBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.Customer, 0S)
        If Status = bts.OK Then
            MyCustomer.Initialize(MyBtrieve.ThreadIndex)
            Status = MyBtrieve.btGetFirst(0S, 0S)
            Do While Status = bts.OK
                Dim SageCustomer As New Sage50CustomerModel
                SageCustomer.CustomerBillToName = MyCustomer.CustomerBillToName
                SageCustomer.CustomerID = MyCustomer.CustomerID
                SageCustomer.Inactive = MyCustomer.Inactive
                SageCustomer.Index = MyCustomer.Index
                Customers.Add(SageCustomer)
                Status = MyBtrieve.btGetNext(0S, 0S)
            Loop
            MyCustomer = Nothing
            MyBtrieve.btClose()
        Else
            Errormsg = "Could not open " + ptf.Customer + ". Status = " + CStr(Status)
        End If
        MyBtrieve = Nothing
        If Errormsg <> "" Then
            Throw New SystemException(Errormsg)
        End If
        Return Customers
    End Function


    ''' <summary>
    ''' Returns each item record in key 0 order with ID, description, tax type, inactive flag and
    ''' index. It throws a SystemException if the file cannot be opened.
    ''' </summary>
    Friend Function GetSage50LineItems() As List(Of Sage50LineItemModel)
        Dim MyBtrieve As Btrieve = New Btrieve()
        Dim MyLineItem As LineItems = New LineItems()
        Dim Status As Integer
        Dim LineItems As List(Of Sage50LineItemModel) = New List(Of Sage50LineItemModel)
        Dim Errormsg As String = ""

        Status = MyBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.LineItem, 0S)
        If Status = bts.OK Then
            MyLineItem.Initialize(MyBtrieve.ThreadIndex)
            Status = MyBtrieve.btGetFirst(0S, 0S)
            Do While Status = bts.OK
                Dim Line As New Sage50LineItemModel
                Line.Inactive = MyLineItem.Inactive
                Line.Index = MyLineItem.Index
                Line.ItemDescription = MyLineItem.ItemDescription
                Line.ItemID = MyLineItem.ItemID
                Line.ItemTaxType = MyLineItem.ItemTaxType
                LineItems.Add(Line)
                Status = MyBtrieve.btGetNext(0S, 0S)
            Loop
            MyLineItem = Nothing
            MyBtrieve.btClose()
        Else
            Errormsg = "Could not open " + ptf.LineItem + " status=" + CStr(Status)
        End If
        MyBtrieve = Nothing
        If Errormsg <> "" Then Throw New SystemException(Errormsg)
        Return LineItems

    End Function

    ''' <summary>
    ''' Returns each sales tax code with its description and TaxFreight flag. Both a failed open and
    ''' an empty file throw, because a non-OK first read is treated as an error.
    ''' </summary>
    Friend Function GetTaxCodes() As List(Of Sage50SalesTaxCodeModel)
        Dim MyBtrieve As Btrieve = New Btrieve()
        Dim MyTaxCode As SalesTaxCode = New SalesTaxCode()
        Dim Status As Short
        Dim TaxCodeList As List(Of Sage50SalesTaxCodeModel) = New List(Of Sage50SalesTaxCodeModel)

        Status = MyBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.SalesTaxCode, -2S)
        If Status = bts.OK Then
            MyTaxCode.Initialize(MyBtrieve.ThreadIndex)
            Status = MyBtrieve.btGetFirst(0S, 0S)
            If Status <> bts.OK Then
                MyBtrieve.btClose()
                Throw New Exception("Could Not read Sage50 TaxCode file.  Status=" + CStr(Status))
            Else
                Do While (Status = bts.OK)
                    Dim TaxCodeData As Sage50SalesTaxCodeModel = New Sage50SalesTaxCodeModel()
                    TaxCodeData.SalesTaxCode = MyTaxCode.SalesTaxCode
                    TaxCodeData.Description = MyTaxCode.Description
                    TaxCodeData.TaxFreight = MyTaxCode.TaxFreight
                    TaxCodeList.Add(TaxCodeData)
                    Status = MyBtrieve.btGetNext(0S, 0S)
                Loop
            End If
            MyBtrieve.btClose()
            MyTaxCode = Nothing
        Else
            Throw New Exception("Could not open Sage50 TaxCode file.  Status=" + CStr(Status))
        End If

        MyBtrieve = Nothing
        Return TaxCodeList
    End Function

    ''' <summary>
    ''' Lists the address records of one vendor, like the customer version, but on key 1 with
    ''' VendorRecordNumber as the stop test.
    ''' </summary>
    Friend Function GetSage50VendorAddresses(VendorIndex As Integer) As List(Of Sage50AddressModel)
        Dim myBtrieve As Btrieve = New Btrieve()
        Dim myAddress As Addresses = New Addresses()
        Dim Status As Short = 0
        Dim VendorAddresses As New List(Of Sage50AddressModel)

        Status = myBtrieve.btOpen(gblSage50CompanyPath + "\Address.dat", -2S)
        If Status = bts.OK Then
            myAddress.Initialize(myBtrieve.ThreadIndex)
            myBtrieve.SetKeyInt32(VendorIndex, 0S)
            myBtrieve.SetKeyInt32(0, 4S)
            Status = myBtrieve.btGetGreaterThanOrEqual(1S, 0S)
            Do While Status = bts.OK
                If myAddress.VendorRecordNumber <> VendorIndex Then Exit Do
                Dim SageVendor As New Sage50AddressModel
                With SageVendor
                    .Name = myAddress.Name
                    .Address1 = myAddress.AddressLine1
                    .Address2 = myAddress.AddressLine2
                    .City = myAddress.City
                    .State = myAddress.State
                    .Zipcode = myAddress.ZIP
                    .Country = myAddress.Country
                    .TaxCode = myAddress.TaxCode
                End With
                VendorAddresses.Add(SageVendor)
                Status = myBtrieve.btGetNext(1S, 0S)
            Loop
            myAddress = Nothing
        Else
            Throw New SystemException("Could not open Sage50 Address file.  Status = " + CStr(Status))
        End If
        myBtrieve.btClose()
        myBtrieve = Nothing
        Return VendorAddresses
    End Function

    ''' <summary>
    ''' Returns each vendor record in key 0 order with name, ID, inactive flag and VendorIndex. It
    ''' throws a SystemException if the file cannot be opened.
    ''' </summary>
    Friend Function GetSage50Vendors() As List(Of Sage50VendorModel)
        Dim MyBtrieve As Btrieve = New Btrieve()
        Dim MyVendor As Vendors = New Vendors()
        Dim Status As Integer
        Dim Vendors As List(Of Sage50VendorModel) = New List(Of Sage50VendorModel)
        Dim Errormsg As String = ""

        Status = MyBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.Vendor, 0S)
        If Status = bts.OK Then
            MyVendor.Initialize(MyBtrieve.ThreadIndex)
            Status = MyBtrieve.btGetFirst(0S, 0S)
            Do While Status = bts.OK
                Dim SageVendor As New Sage50VendorModel
                SageVendor.VendorName = MyVendor.VendorName
                SageVendor.VendorID = MyVendor.VendorID
                SageVendor.Inactive = MyVendor.Inactive
                SageVendor.Index = MyVendor.VendorIndex
                Vendors.Add(SageVendor)
                Status = MyBtrieve.btGetNext(0S, 0S)
            Loop
            MyVendor = Nothing
            MyBtrieve.btClose()
        Else
            Errormsg = "Could not open " + ptf.Vendor + ". Status = " + CStr(Status)
        End If
        MyBtrieve = Nothing
        If Errormsg <> "" Then Throw New SystemException(Errormsg)
        Return Vendors
    End Function
    ''' <summary>
    ''' Produces an invoice number that no header already uses. It starts from the next number
    ''' stored in the general record found with the 16-bit value 1 on key 0, tries candidates until
    ''' no header has that reference on key 4, then saves the chosen number back. Returns an empty
    ''' string when either file fails to open or the save fails.
    ''' </summary>
    Friend Function NextInvoiceNumber() As String
        Dim myBtrieve As Btrieve = New Btrieve(), myHdrBtrieve As Btrieve = New Btrieve()
        Dim myDefaultCustomerData As DefaultCustomerData = New DefaultCustomerData()
        Dim myHdrJrnl As JrnlHdr = New JrnlHdr()
        Dim Status As Integer
        Dim InvoiceNumber As String = ""

        Status = myHdrBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.JrnlHdr, -2S)
        If Status <> bts.OK Then
            myHdrBtrieve = Nothing
            Return InvoiceNumber
        End If

        Status = myBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.General, 0S)
        If Status <> bts.OK Then
            myHdrBtrieve.btClose()
            myHdrBtrieve = Nothing
            myBtrieve = Nothing
            Return InvoiceNumber
        End If

        myHdrJrnl.Initialize(myHdrBtrieve.ThreadIndex)
        myDefaultCustomerData.Initialize(myBtrieve.ThreadIndex)
        myBtrieve.SetKeyInt16(1S, 0S)
        Status = myBtrieve.btGetEqual(0S, 0S)
        InvoiceNumber = myDefaultCustomerData.NextInvoiceNumber
        ' Status first holds the general-record read and then the header lookup, so the loop
        ' repeats while the candidate already exists. The stored number is always stepped at least
        ' once through IncrementNumber.
        Do While Status = bts.OK
            InvoiceNumber = IncrementNumber(InvoiceNumber)
            myHdrBtrieve.SetKeyString(InvoiceNumber + Chr(0), CType(InvoiceNumber.Length + 1, Short), 0S)
            Status = myHdrBtrieve.btGetEqual(4S, 0S)
        Loop
        ' The stored next number becomes the one being returned, not the one after it.
        myDefaultCustomerData.NextInvoiceNumber = InvoiceNumber
        Status = myBtrieve.btUpdate(0S, 0S)
        If Status <> bts.OK Then InvoiceNumber = ""
        myBtrieve.btClose()
        myBtrieve = Nothing
        myDefaultCustomerData = Nothing
        myHdrBtrieve.btClose()
        myHdrBtrieve = Nothing
        myHdrJrnl = Nothing
        Return InvoiceNumber

    End Function

    ''' <summary>
    ''' Sets TaxCode on each listed customer address, found on key 2 by the pair of CustomerIndex
    ''' and AddressIndex, and updates it. An address that is not found is skipped, but a failed
    ''' update stops the loop. The final check tests only the last Status, so a not-found last item
    ''' throws while an earlier not-found item does not. An empty list does not throw.
    ''' </summary>
    Friend Sub UpdateCustomerTaxCodes(ByVal CustomerAddressesToUpdate As List(Of Sage50SalesTaxCodeUpdateModel))
        Dim MyBtrieve As Btrieve = New Btrieve()
        Dim MyAddress As Addresses = New Addresses()
        Dim Status As Short
        Status = MyBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.Address, 0S)
        If Status <> bts.OK Then
            MyBtrieve = Nothing
            Throw New Exception("Could not update customer tax code.  Status=" + CStr(Status))
        End If
        MyAddress.Initialize(MyBtrieve.ThreadIndex)
        For Each Item In CustomerAddressesToUpdate
            MyBtrieve.SetKeyInt32(Item.CustomerIndex, 0S)
            MyBtrieve.SetKeyInt32(Item.AddressIndex, 4S)
            Status = MyBtrieve.btGetEqual(2S, 0S)
            If Status = bts.OK Then
                MyAddress.TaxCode = Item.SalesTaxCode
                Status = MyBtrieve.btUpdate(2S, 0S)
                If Status <> bts.OK Then Exit For
            End If
        Next

        MyBtrieve.btClose()
        MyBtrieve = Nothing
        MyAddress = Nothing
        If Status <> bts.OK Then Throw New Exception("Could not update customer tax code.  Status = " + CStr(Status))
    End Sub

    ''' <summary>
    ''' Writes only the model's address fields onto the first company record and updates it. The
    ''' other fields GetSage50CompanyData reads, such as Email or FEIN, are not written back. Errors
    ''' are thrown after the handle is closed.
    ''' </summary>
    Friend Sub UpdateSage50CompanyData(CompanyData As Sage50CompanyDataModel)
        Dim myBtrieve As Btrieve = New Btrieve()
        Dim myCompany As CompanyInformation = New CompanyInformation()
        Dim Status As Integer
        Dim Errormsg As String = ""

        Status = myBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.CompanyInformation, 0S)
        If Status = bts.OK Then
            myCompany.Initialize(myBtrieve.ThreadIndex)
            Status = myBtrieve.btStepFirst(0S)
            If Status <> bts.OK Then
                Errormsg = "Could not read company data. Status = " + CStr(Status)
            Else
                With CompanyData.Address
                    myCompany.CompanyName = .Name
                    myCompany.Address1 = .Address1
                    myCompany.Address2 = .Address2
                    myCompany.City = .City
                    myCompany.State = .State
                    myCompany.Zipcode = .Zipcode
                    myCompany.Country = .Country
                End With
                Status = myBtrieve.btUpdate(0S, 0S)
                If Status <> 0 Then
                    Errormsg = "Update of Sage50 data failed. Status = " + CStr(Status)
                End If
            End If
            myBtrieve.btClose()
            myCompany = Nothing
        Else
            Errormsg = "Could not open " + ptf.CompanyInformation + ".  Status = " + CStr(Status)
        End If
        myBtrieve = Nothing
        If Errormsg <> "" Then
            Throw New SystemException(Errormsg)
        End If
    End Sub

    ''' <summary>
    ''' Overwrites the address found on key 2 by the pair of CustomerIndex and AddressTypeIndex with
    ''' the list item at position AddressTypeIndex. The list position must therefore equal the
    ''' address type index. Shows a message on success and throws on open, find or update failure.
    ''' </summary>
    Friend Sub UpdateSage50CustomerAddress(CustomerIndex As Integer, AddressTypeIndex As Integer, CustomerAddresses As List(Of Sage50AddressModel))
        Dim myBtrieve As Btrieve = New Btrieve()
        Dim myAddress As Addresses = New Addresses()
        Dim Status As Short = 0
        Status = myBtrieve.btOpen(gblSage50CompanyPath + "\Address.dat", 0S)
        If Status = bts.OK Then
            myAddress.Initialize(myBtrieve.ThreadIndex)
            myBtrieve.SetKeyInt32(CustomerIndex, 0S)
            myBtrieve.SetKeyInt32(AddressTypeIndex, 4S)
            Status = myBtrieve.btGetEqual(2S, 0S)
            If Status = bts.OK Then
                With CustomerAddresses.Item(AddressTypeIndex)
                    myAddress.Name = .Name
                    myAddress.AddressLine1 = .Address1
                    myAddress.AddressLine2 = .Address2
                    myAddress.City = .City
                    myAddress.State = .State
                    myAddress.ZIP = .Zipcode
                    myAddress.Country = .Country
                    myAddress.TaxCode = .TaxCode
                End With
                Status = myBtrieve.btUpdate(2S, 0S)
                If Status = bts.OK Then
                    MsgBox("Sage50 Address updated successfully.")
                Else
                    myBtrieve.btClose()
                    Throw New Exception("Could Not update address in Sage50 Address.dat file.  Status=" + CStr(Status))
                End If
            Else
                myBtrieve.btClose()
                Throw New Exception("Could not find original address in Sage50 Address.dat file.  Status=" + CStr(Status))
            End If
            myBtrieve.btClose()
            myAddress = Nothing
        Else
            Throw New Exception("Could not open Sage50 Address.dat file. Status=" + CStr(Status))
        End If
        myBtrieve = Nothing
        Return
    End Sub

    ''' <summary>
    ''' Writes the recalculated tax of gblSelectedTransaction into the files. It adjusts the header
    ''' amount, rewrites or inserts the tax row, and adjusts the summary row. For posted invoices,
    ''' credit memos and receipts it also adjusts the two chart accounts and the customer history.
    ''' Only the difference from the original tax moves balances. Any failure aborts everything, and
    ''' success commits and clears _data.
    ''' </summary>
    Friend Sub UpdateSage50Tax()

        Dim Posted As Boolean = False
        Dim JrnlBtrieve As Btrieve = New Btrieve()
        Dim MyHdr As JrnlHdr = New JrnlHdr()
        Dim JrnlRowBtrieve As Btrieve = New Btrieve()
        Dim MyRow As JrnlRow = New JrnlRow()
        Dim chartBtrieve As Btrieve = New Btrieve()
        Dim chart As Chart = New Chart()
        Dim CustomerBtrieve As Btrieve = New Btrieve()
        Dim MyCustomer As PawCom2.Customers = New PawCom2.Customers()
        Dim GLAcct As Integer
        Dim AvaTaxAcct As Integer
        Dim stopNow As Boolean = False
        Dim Status As Integer
        Dim SalesTaxCode As String
        Dim Period As Short
        Dim LineNo As Short

        Dim TransactionFailed As Boolean = False
        Dim TransactionSuccessful As Boolean = False

        Dim TaxPayment As Integer = 0

        SalesTaxCode = String.Empty

        Status = JrnlBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.JrnlHdr, 0S)
        If Status <> bts.OK Then
            WarningMsgBox("Could not open " + ptf.JrnlHdr + "  Status=" + CStr(Status))
            JrnlBtrieve = Nothing
            Exit Sub
        End If

        Status = JrnlRowBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.JrnlRow, 0S)
        If Status <> bts.OK Then
            WarningMsgBox("Could not open " + ptf.JrnlRow + "  Status=" + CStr(Status))
            JrnlBtrieve.btClose()
            JrnlBtrieve = Nothing
            JrnlRowBtrieve = Nothing
            Exit Sub
        End If

        Status = chartBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.Chart, 0S)
        If Status <> bts.OK Then
            WarningMsgBox("Could not open " + ptf.Chart + "  Status=" + CStr(Status))
            JrnlBtrieve.btClose()
            JrnlBtrieve = Nothing
            JrnlRowBtrieve.btClose()
            JrnlRowBtrieve = Nothing
            chartBtrieve = Nothing
            Exit Sub
        End If

        Status = CustomerBtrieve.btOpen(gblSage50CompanyPath + "\" + ptf.Customer, 0S)
        If Status <> bts.OK Then
            WarningMsgBox("Could not open " + ptf.Customer + "  Status = " + CStr(Status))
            chartBtrieve.btClose()
            chartBtrieve = Nothing
            JrnlBtrieve.btClose()
            JrnlBtrieve = Nothing
            JrnlRowBtrieve.btClose()
            JrnlRowBtrieve = Nothing
            CustomerBtrieve = Nothing
            Exit Sub
        End If

        MyHdr.Initialize(JrnlBtrieve.ThreadIndex)
        MyRow.Initialize(JrnlRowBtrieve.ThreadIndex)
        chart.Initialize(chartBtrieve.ThreadIndex)
        MyCustomer.Initialize(CustomerBtrieve.ThreadIndex)

        ' All four files are opened before the transaction begins. Only JrnlBtrieve begins and
        ' ends it, and the updates through the row, chart and customer handles all fall between
        ' those calls.
        JrnlBtrieve.btBeginTransaction(True, 0S)
        TransactionFailed = False
        TransactionSuccessful = False
        TaxPayment = 0

        ' For example, an original tax of 8.00 and a new tax of 10.50 give NewTax 2.50, and every
        ' balance adjusted below moves by 2.50.
        Dim NewTax As Decimal = CDec(gblTotalTax) - CDec(gblTotalOriginalTax)

        JrnlBtrieve.SetKeyInt32(gblSelectedTransaction.NRecord, 0S)
        Status = JrnlBtrieve.btGetEqual(1S, 0S)
        If Status = bts.OK Then
            Period = MyHdr.Period
            Posted = MyHdr.Posted
            SalesTaxCode = MyHdr.SalesTaxCode

            ' JournalEx 9, labelled Sales Credit Memo in GetTransactions, adds NewTax, and also
            ' adds it to PaidOnInvoice when OrderNumber is set. Other headers add NewTax to a
            ' nonnegative amount and subtract it from a negative one, so the magnitude grows
            ' either way: -100 with NewTax 2.50 becomes -102.50.
            If MyHdr.JournalEx = 9S Then
                MyHdr.Amount = CDec(MyHdr.Amount) + NewTax
                If MyHdr.OrderNumber <> "" Then
                    MyHdr.PaidOnInvoice = CDec(MyHdr.PaidOnInvoice) + NewTax
                End If
            ElseIf MyHdr.Amount >= 0.0 Then
                MyHdr.Amount = CDec(MyHdr.Amount) + NewTax
            Else
                MyHdr.Amount = CDec(MyHdr.Amount) - NewTax
            End If

            gblTotalAmount = MyHdr.Amount
            Status = JrnlBtrieve.btUpdate(1S, 0S)
            If Status <> bts.OK Then
                TransactionFailed = True
            End If
        Else
            TransactionFailed = True
            WarningMsgBox("Update: Could not find JrnlHdr record. Status = " + CStr(Status))
        End If

        ' LineNo tracks the highest line number among the rows so that an inserted tax row can
        ' follow them.
        LineNo = 0
        If Not TransactionFailed Then
            JrnlRowBtrieve.SetKeyInt32(gblSelectedTransaction.NRecord, 0S)
            Status = JrnlRowBtrieve.btGetGreaterThanOrEqual(0S, 0S)
            stopNow = False
            Do Until stopNow
                If Status <> bts.OK Or MyRow.NRecord <> gblSelectedTransaction.NRecord Then
                    stopNow = True
                Else
                    If MyRow.LineNo > LineNo Then LineNo = MyRow.LineNo
                    ' A TrxType 5 row gets -gblTotalTax, the full new tax rather than the
                    ' difference. JournalID 11 before version 19 writes Extension instead. For
                    ' JournalEx 9 the row's OtherNRecord is kept as TaxPayment for the
                    ' linked-header step below.
                    If MyRow.TrxType = 5S Then
                        AvaTaxAcct = MyRow.AccountIndex
                        If MyRow.JournalID = 11S Then
                            If PTVersion >= 19.0 Then
                                MyRow.Amount = -gblTotalTax
                            Else
                                MyRow.Extension = -gblTotalTax
                            End If
                        ElseIf MyHdr.JournalEx = 9S Then
                            MyRow.Amount = -gblTotalTax
                            TaxPayment = MyRow.OtherNRecord
                        Else
                            MyRow.Amount = -gblTotalTax
                        End If

                        Status = JrnlRowBtrieve.btUpdate(0S, 0S)
                        If Status <> bts.OK Then
                            TransactionFailed = True
                            WarningMsgBox("Update: could not update tax detail.Status = " + CStr(Status))
                        Else
                            ' One successful tax-row update is enough to suppress the insert of a
                            ' new tax row below.
                            TransactionSuccessful = True
                        End If

                    ElseIf MyRow.LineNo = 0S And MyRow.TrxType = 0S Then
                        ' The LineNo 0 row with TrxType 0 gets NewTax added and supplies GLAcct,
                        ' the first account adjusted for posted documents.
                        GLAcct = MyRow.AccountIndex
                        MyRow.Amount = CDec(MyRow.Amount) + NewTax
                        Status = JrnlRowBtrieve.btUpdate(0S, 0S)
                        If Status <> bts.OK Then
                            TransactionFailed = True
                            WarningMsgBox("Update: could not update summary detail.  Status = " + CStr(Status))
                        End If
                    End If
                    Status = JrnlRowBtrieve.btGetNext(0S, 0S)
                End If
            Loop
        End If

        ' This reads the linked record into the header buffer to update it, then reads the
        ' selected header back so later reads of MyHdr see the selected record's fields.
        If TaxPayment <> 0 Then
            JrnlBtrieve.SetKeyInt32(TaxPayment, 0S)
            Status = JrnlBtrieve.btGetEqual(1S, 0S)
            If Status = bts.OK Then
                MyHdr.PaidOnInvoice = CDec(MyHdr.PaidOnInvoice) - NewTax
                Status = JrnlBtrieve.btUpdate(1S, 0S)
            End If
            JrnlBtrieve.SetKeyInt32(gblSelectedTransaction.NRecord, 0S)
            Status = JrnlBtrieve.btGetEqual(1S, 0S)
            If Status <> bts.OK Then TransactionFailed = True
        End If

        ' When no tax row was updated, a new one is built. This also happens when the row scan was
        ' skipped after a header failure, though that transaction is aborted anyway. Its LineNo is
        ' one past the highest seen, so rows up to 4 give 5.
        If Not TransactionSuccessful Then
            With MyRow
                ' ClearRecord is needed because the buffer still holds the last row read by the
                ' scan.
                .ClearRecord()
                .AccountIndex = GetTaxAccountIndex(SalesTaxCode)
                ' AvaTaxAcct follows the new row's account, so the tax account adjusted below
                ' matches it.
                AvaTaxAcct = .AccountIndex
                .NRecord = MyHdr.NRecord
                .LineNo = CShort(LineNo + 1S)
                .JournalID = CInt(MyHdr.JournalID)
                .TrxDate = MyHdr.TrxDate
                .TrxType = 5S
                If PTVersion >= 19.0 Then
                    .Amount = -gblTotalTax
                Else
                    .Extension = -gblTotalTax
                End If
                .Description = SalesTaxCode
                .CustomerIndex = MyHdr.IDNumber
                .TaxCode = SalesTaxCode
                .InvoiceNumber = MyHdr.Reference
                .GUID = JrnlBtrieve.NewGUID
            End With

            Status = JrnlRowBtrieve.btInsert(0S)
            If Status <> bts.OK Then
                TransactionFailed = True
                WarningMsgBox("Insert of new tax line failed. Status = " + CStr(Status))
            End If

        End If

        ' Chart and customer balances change only for posted documents whose
        ' gblSelectedTransaction.MyType is one of these three labels.
        If Posted And (gblSelectedTransaction.MyType = "Sales Invoice" Or gblSelectedTransaction.MyType = "Sales Credit Memo" Or gblSelectedTransaction.MyType = "Receipt") Then
            If Not TransactionFailed Then
                ' On the GLAcct account, a JournalEx 9 document with no linked header raises
                ' Credit and Activity by NewTax, and one with a linked header lowers Debit and
                ' Activity. Any other document raises Debit and Activity.
                chartBtrieve.SetKeyInt32(GLAcct, 0S)
                Status = chartBtrieve.btGetEqual(3S, 0S)
                If Status = bts.OK Then
                    If MyHdr.JournalEx = 9S Then
                        If TaxPayment = 0 Then
                            chart.Credit(Period) = CDec(chart.Credit(Period)) + NewTax
                            chart.Activity(Period) = CDec(chart.Activity(Period)) + NewTax
                        Else
                            chart.Debit(Period) = CDec(chart.Debit(Period)) - NewTax
                            chart.Activity(Period) = CDec(chart.Activity(Period)) - NewTax
                        End If
                    Else
                        chart.Debit(Period) = CDec(chart.Debit(Period)) + NewTax
                        chart.Activity(Period) = CDec(chart.Activity(Period)) + NewTax
                    End If

                    Status = chartBtrieve.btUpdate(3S, 0S)
                    If Status <> bts.OK Then
                        TransactionFailed = True
                        WarningMsgBox("Update: Could not update AR Account.  Status = " + CStr(Status))
                    End If
                Else
                    TransactionFailed = True
                    WarningMsgBox("Update: Could Not find AR Account.  Status = " + CStr(Status))
                End If

                ' The customer is fetched on key 4 by the header's IDNumber. JournalID 1 adds
                ' NewTax to Sales and Receipts for the period, and other journals add it to Sales
                ' and CurrentBalance. LastInvoiceAmount takes the updated header Amount.
                CustomerBtrieve.SetKeyInt32(MyHdr.IDNumber, 0S)
                Status = CustomerBtrieve.btGetEqual(4S, 0S)
                If Status = bts.OK Then
                    If MyHdr.JournalID = 1S Then
                        MyCustomer.Sales(Period) = CDec(MyCustomer.Sales(Period)) + NewTax
                        MyCustomer.Receipts(Period) = CDec(MyCustomer.Receipts(Period)) + NewTax
                    Else
                        MyCustomer.Sales(Period) = CDec(MyCustomer.Sales(Period)) + NewTax
                        MyCustomer.CurrentBalance = CDec(MyCustomer.CurrentBalance) + NewTax
                    End If
                    MyCustomer.LastInvoiceAmount = MyHdr.Amount
                    Status = CustomerBtrieve.btUpdate(4S, 0S)
                    If Status <> bts.OK Then
                        TransactionFailed = True
                        WarningMsgBox("Update: Could not customer history.  Status = " + CStr(Status))
                    End If
                Else
                    TransactionFailed = True
                    WarningMsgBox("Update: Could Not find customer.  Status = " + CStr(Status))
                End If
            End If

            ' The tax account gets the opposite movement to GLAcct. For a document other than
            ' JournalEx 9, Credit and Activity fall by NewTax, for example by 2.50 when the tax
            ' rose by 2.50.
            If Not TransactionFailed Then
                chartBtrieve.SetKeyInt32(AvaTaxAcct, 0S)
                Status = chartBtrieve.btGetEqual(3S, 0S)
                If Status = bts.OK Then
                    If MyHdr.JournalEx = 9S Then
                        If TaxPayment = 0 Then
                            chart.Debit(Period) = CDec(chart.Debit(Period)) - NewTax
                            chart.Activity(Period) = CDec(chart.Activity(Period)) - NewTax
                        Else
                            chart.Credit(Period) = CDec(chart.Credit(Period)) + NewTax
                            chart.Activity(Period) = CDec(chart.Activity(Period)) + NewTax
                        End If
                    Else
                        chart.Credit(Period) = CDec(chart.Credit(Period)) - NewTax
                        chart.Activity(Period) = CDec(chart.Activity(Period)) - NewTax
                    End If

                    Status = chartBtrieve.btUpdate(3S, 0S)
                    If Status <> bts.OK Then
                        TransactionFailed = True
                        WarningMsgBox("Update: Could not update AvaTax Account.  Status = " + CStr(Status))
                    End If
                Else
                    TransactionFailed = True
                    WarningMsgBox("Update: Could Not find AvaTax Account.  Status = " + CStr(Status))
                End If
            End If
        End If

        ' A single failure anywhere rolls back every header, row, chart and customer change made
        ' since the begin call.
        If TransactionFailed Then
            JrnlBtrieve.btAbortTransaction()
        Else
            JrnlBtrieve.btEndTransaction()
            _data.Clear()
        End If

        JrnlBtrieve.btClose()
        JrnlRowBtrieve.btClose()
        chartBtrieve.btClose()
        CustomerBtrieve.btClose()

        JrnlBtrieve = Nothing
        JrnlRowBtrieve = Nothing
        chartBtrieve = Nothing
        CustomerBtrieve = Nothing

        MyHdr = Nothing
        MyRow = Nothing
        chart = Nothing

    End Sub

    ''' <summary>
    ''' Works the same way as UpdateSage50CustomerAddress, but uses key 1 and the vendor index. The
    ''' list position must equal AddressTypeIndex.
    ''' </summary>
    Public Sub UpdateSage50VendorAddress(VendorIndex As Integer, AddressTypeIndex As Integer, VendorAddresses As List(Of Sage50AddressModel))
        Dim myBtrieve As Btrieve = New Btrieve()
        Dim myAddress As Addresses = New Addresses()
        Dim Status As Short = 0
        Status = myBtrieve.btOpen(gblSage50CompanyPath + "\Address.dat", 0S)
        If Status = bts.OK Then
            myAddress.Initialize(myBtrieve.ThreadIndex)
            myBtrieve.SetKeyInt32(VendorIndex, 0S)
            myBtrieve.SetKeyInt32(AddressTypeIndex, 4S)
            Status = myBtrieve.btGetEqual(1S, 0S)
            If Status = bts.OK Then
                With VendorAddresses.Item(AddressTypeIndex)
                    myAddress.Name = .Name
                    myAddress.AddressLine1 = .Address1
                    myAddress.AddressLine2 = .Address2
                    myAddress.City = .City
                    myAddress.State = .State
                    myAddress.ZIP = .Zipcode
                    myAddress.Country = .Country
                    myAddress.TaxCode = .TaxCode
                End With
                Status = myBtrieve.btUpdate(1S, 0S)
                If Status = bts.OK Then
                    MsgBox("Sage50 Address updated successfully.")
                Else
                    myBtrieve.btClose()
                    Throw New Exception("Could Not update address in Sage50 Address.dat file.  Status=" + CStr(Status))
                End If
            Else
                myBtrieve.btClose()
                Throw New Exception("Could not find original address in Sage50 Address.dat file.  Status=" + CStr(Status))
            End If
            myBtrieve.btClose()
            myAddress = Nothing
        Else
            Throw New Exception("Could not open Sage50 Address.dat file. Status=" + CStr(Status))
        End If
        myBtrieve = Nothing
        Return
    End Sub

End Class
