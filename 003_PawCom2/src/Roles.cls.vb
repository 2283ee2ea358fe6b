''' <summary>
''' COM-visible wrapper over one role record in the record buffer of an open data file. Initialize
''' must succeed before any property is read or written, because every accessor uses the file number
''' and offsets it sets.
''' </summary>
<ComClass(Roles.ClassId, Roles.InterfaceId, Roles.EventsId)> _
Public Class Roles

	''' <summary>
	''' These three GUIDs are the COM identity of the class, its interface and its events.
	''' Registered COM clients bind to them, so they must stay the same once the class has been
	''' registered.
	''' </summary>
	Public Const ClassId As String = "df054533-f62a-4eed-93dd-c0c111c6f657"
	''' <summary>
	''' The ComClass attribute on the class refers to these constants. They are Const, so every
	''' instance and every file number shares one COM identity.
	''' </summary>
	Public Const InterfaceId As String = "2b2d3e09-dada-447e-8b14-2bc2e22dfd0e"
	Public Const EventsId As String = "6814ceb9-eac6-4809-b286-5c5cc02ce86c"

	''' <summary>
	''' File number passed to Initialize. It is stored even when it is negative and Initialize
	''' returns False.
	''' </summary>
	Private fbNumber As Short
	''' <summary>
	''' Read once in Initialize. Only the GUID and update-counter offsets depend on it.
	''' </summary>
	Private fdFileVersion As Double
	''' <summary>
	''' Byte offsets into the record buffer, all filled in by SetOffsets. Until then they hold the
	''' Short default of 0.
	''' </summary>
	Private bsUsers_UserOptions As Short
	Private bsUsers_CreditCardAccess As Short
	Private bsUsers_CrystalAccess As Short
	''' <summary>
	''' Set to 17 in SetOffsets. It is read only by the Description property, which always passes a
	''' length of 161 with it.
	''' </summary>
	Private bsRoles_Description As Short
	Private bsUsers_GeneralLedgerTransaction As Short
	Private bsUsers_GeneralLedgerMaintenance As Short
	Private bsUsers_GeneralLedgerMaintBB As Short
	''' <summary>
	''' Set to 272, the same value as bsUsers_SystemAccountReconcilReports. Only
	''' GeneralLedger_Reports_AccountReconcil uses this field, and that property decodes with code
	''' 48, just as the System one does.
	''' </summary>
	Private bsUsers_GeneralLedgerReports As Short
	Private bsUsers_GeneralLedgerFinancialStatementReports As Short
	Private bsUsers_GeneralLedgerMasterListing As Short
	Private bsUsers_GeneralLedgerTransactionList As Short
	Private bsUsers_GeneralLedgerTask As Short
	''' <summary>
	''' This offset and asRoles_LastUpdateCounter are the only ones that change with the file
	''' version. Either can be -1.
	''' </summary>
	Private asRoles_UniqueGUIDIDX As Short
	Private bsUsers_InventoryMaintenance As Short
	Private bsUsers_InventoryMaintBB As Short
	Private bsUsers_InventoryPriceMaintenance As Short
	Private bsUsers_InventoryRevisionMaintenance As Short
	Private bsUsers_InventoryUnitMeasureMaintenance As Short
	Private bsUsers_InventoryFormAccess As Short
	Private bsUsers_InventoryMasterListing As Short
	Private bsUsers_InventoryOtherReports As Short
	Private bsUsers_InventoryListings As Short
	Private bsUsers_InventoryTask As Short
	Private bsUsers_InventoryWorkTickets As Short
	''' <summary>
	''' Holds 514 for versions 15 to 27, 554 for version 28 and later, and -1 below 15. Only
	''' LastUpdateCounter reads it, and it does so without checking for -1.
	''' </summary>
	Private asRoles_LastUpdateCounter As Short
	Private bsUsers_PayrollMaintenance As Short
	Private bsUsers_PayrollMaintBB As Short
	Private bsUsers_PayrollTaxTables As Short
	Private bsUsers_PayrollFormAccess As Short
	Private bsUsers_PayrollMasterListing As Short
	Private bsUsers_PayrollMailMerge As Short
	Private bsUsers_PayrollOtherReports As Short
	Private bsUsers_PayrollListings As Short
	Private bsUsers_PayrollTask As Short
	Private bsUsers_VoidPRChecks As Short
	Private bsUsers_PayablesMaintenance As Short
	Private bsUsers_PayablesMaintBB As Short
	Private bsUsers_PayablesFormAccess As Short
	Private bsUsers_PayablesMasterListing As Short
	Private bsUsers_PurchasesMailMerge As Short
	Private bsUsers_PayablesOtherReports As Short
	Private bsUsers_PayablesListings As Short
	Private bsUsers_PayablesMakePayments As Short
	Private bsUsers_PayablesEnterPayments As Short
	Private bsUsers_PayablesEnterOrders As Short
	Private bsUsers_InventoryDropShipping As Short
	Private bsUsers_PayablesVoidChecks As Short
	''' <summary>
	''' Set to 0, so RoleID is the first field in the record. Any change here must keep Description
	''' starting right after the 17 RoleID bytes.
	''' </summary>
	Private bsRoles_RoleID As Short
	Private bsUsers_SalesReceiptDefaults As Short
	Private bsUsers_SalesMaintenance As Short
	Private bsUsers_SalesMaintBB As Short
	Private bsUsers_SalesFormAccess As Short
	Private bsUsers_SalesMailMerge As Short
	Private bsUsers_SalesMasterLists As Short
	Private bsUsers_SalesOtherReports As Short
	Private bsUsers_SalesListings As Short
	Private bsUsers_SalesCreditMemos As Short
	Private bsUsers_SalesQuotes As Short
	Private bsUsers_SalesReceipts As Short
	Private bsUsers_SalesInvoicing As Short
	Private bsUsers_SalesOrderEntry As Short
	Private bsUsers_SalesShipOrders As Short
	Private bsUsers_SalesShipUpdate As Short
	Private bsUsers_CashRegisterInquiry As Short
	Private bsUsers_CashRegisterUpdate As Short
	Private bsUsers_FinancialPlanningInquiry As Short
	Private bsUsers_BankCheckFileInquiry As Short
	Private bsUsers_FileArchive As Short
	Private bsUsers_FileBackup As Short
	Private bsUsers_FileImportExport As Short
	Private bsUsers_FileIntegrityCheck As Short
	Private bsUsers_FileNewCompany As Short
	Private bsUsers_FileOnLineBackup As Short
	Private bsUsers_FileReconsolidateCompany As Short
	Private bsUsers_FileRestore As Short
	''' <summary>
	''' Holds 216, the same value as bsUsers_InventoryModemOptions. Because two fields carry one
	''' offset, editing either assignment in SetOffsets breaks the sharing that
	''' System_File_SyncWithOutlook and System_Modem rely on.
	''' </summary>
	Private bsUsers_ModemOptions As Short
	Private bsUsers_FileCompanyInformation As Short
	Private bsUsers_PayablesElectronicPayments As Short
	Private bsUsers_FileJobMaintenance As Short
	''' <summary>
	''' Holds 216 along with bsUsers_ModemOptions. System_Modem reads it with code 20, the same code
	''' System_File_SyncWithOutlook uses on the other field.
	''' </summary>
	Private bsUsers_InventoryModemOptions As Short
	Private bsUsers_SystemEventLog As Short
	Private bsUsers_SystemDates As Short
	''' <summary>
	''' Holds 272, the same value as bsUsers_GeneralLedgerReports. System_Reports_AccountReconcil is
	''' the only property that reads it.
	''' </summary>
	Private bsUsers_SystemAccountReconcilReports As Short
	Private bsUsers_FileAudit As Short
	Private bsUsers_SalesElectronicBillPayment As Short
	Private bsUsers_SystemFindTransactions As Short
	Private bsUsers_SystemInternalAccountingReview As Short
	Private bsUsers_FileJobReports As Short
	Private bsUsers_FileReportsGroup As Short
	Private bsUsers_FileTimeAndExpenseReports As Short
	Private bsUsers_SystemAccountReconciliation As Short
	Private bsUsers_SystemActionItems As Short
	Private bsUsers_SystemChangeAccountingPeriod As Short
	Private bsUsers_SystemCloseFiscalYear As Short
	Private bsUsers_SystemClosePayrollYear As Short
	Private bsUsers_SystemElectronicBillPayment As Short
	Private bsUsers_SystemFindPurgeTransactions As Short
	Private bsUsers_SystemLinkToOtherApps As Short
	Private bsUsers_SystemPostTransactions As Short
	Private bsUsers_SystemPurgeArchiveTransactions As Short
	Private bsUsers_SystemTimeAndExpenseTickets As Short
	Private bsUsers_SystemTransactionsInClosedPeriods As Short
	Private bsUsers_SystemUnpostTransactions As Short
	''' <summary>
	''' Holds 364. Only Unknown1 uses it, with code 94, which fits the 176 + 2 × code rule that the
	''' other permission slots follow.
	''' </summary>
	Private bsUsers_InventoryFAOptions As Short

	''' <summary>
	''' COM creation needs a public constructor with no parameters. All real setup happens in
	''' Initialize.
	''' </summary>
	Public Sub New()
		' Nothing else runs here, so until Initialize is called every field keeps its default.
		' fbNumber, each offset and fdFileVersion are all 0, and any property access before
		' Initialize works on file number 0 at byte 0.
		MyBase.New()
	End Sub

	''' <summary>
	''' Returns False for a negative file number and leaves the offsets untouched. A caller that
	''' ignores the False result still reaches the properties with every offset at 0.
	''' </summary>
	Public Function Initialize(ByVal pbNumber As Short) As Boolean
		' The assignment comes before the sign check. A second Initialize with -1 therefore
		' replaces the file number, while the offsets and version from an earlier successful call
		' stay in place.
		fbNumber = pbNumber
		' Zero passes, and only values below 0 are refused. This code checks no upper bound before
		' the number is used as an index into Globals.FileInfo.
		If fbNumber < 0 Then
			Return False
		End If
		' The version must be read before SetOffsets runs, because SetOffsets picks the GUID and
		' counter offsets from fdFileVersion.
		fdFileVersion = Globals.FileInfo(fbNumber).FileVersion
		' SetOffsets assigns every offset again on each call. Calling Initialize on a different
		' file number therefore recomputes the GUID and counter offsets for that file's version.
		SetOffsets()
		' True is returned only after both the version and the offsets have been set. Callers that
		' check the result can rely on every accessor being ready.
		Return True
	End Function

	''' <summary>
	''' Clears the shared buffer for this file number without touching the offsets. It always
	''' returns 0.
	''' </summary>
	Public Function ClearRecord() As Short
		' The buffer is chosen by fbNumber alone. Any other wrapper created with the same file
		' number sees the cleared buffer too, and before Initialize this clears file number 0.
		Globals.ClearBuffer(fbNumber)
		Return 0
	End Function

	''' <summary>
	''' Turns an access level from 0 to 4 into its display text from the string resources. Any other
	''' value, including a negative one, gives an empty string rather than an error.
	''' </summary>
	Public ReadOnly Property AccessCodeDescription(ByVal AccessCode As Short) As String
		Get
			' The Select works on the Short value as given. Example: 3 picks the fourth case,
			' while 5 or -1 falls through to Case Else and gets String.Empty.
			Select Case AccessCode
				' Each case only passes a fixed resource number to StringResolver.GetString. To
				' change a label, change the resource entry rather than this code; the number must
				' stay paired with its level.
				Case 0
					Return StringResolver.GetString(1733376690)
				Case 1
					Return StringResolver.GetString(1733376642)
				Case 2
					Return StringResolver.GetString(1733392847)
				Case 3
					Return StringResolver.GetString(1733376655)
				Case 4
					' Level 4 is the value that AccessToMaintainUsers writes for True, so this
					' case is its display text.
					Return StringResolver.GetString(1733376664)
				Case Else
					Return String.Empty
			End Select
		End Get
	End Property

#Region "Properties"
	''' <summary>
	''' Stored with AccessEncoder code 17 at offset 210 (bsUsers_UserOptions). Unlike the other
	''' permissions it is exposed as a Boolean.
	''' </summary>
	Public Property AccessToMaintainUsers() As Boolean
		Get
			' GetBits returns the raw stored value at offset 210. The next line then reuses asLoc
			' to hold the decoded level, so after that line it no longer holds the raw value.
			Dim asLoc As Short = Globals.GetBits(fbNumber, bsUsers_UserOptions)
			' Code 17 is the same code the setter passes to SetBits. Offset 210 = 176 + 2 × 17,
			' which fits the rule that the other permission slots follow.
			asLoc = AccessEncoder.WhichBitsAreOn(17, asLoc)
			' Any nonzero decoded level reads as True. Example: a stored level of 2 reads True,
			' and writing True back then stores 4, so the round trip does not keep the original
			' level.
			If asLoc = 0 Then
				Return False
			Else
				Return True
			End If
		End Get
		Set(ByVal Value As Boolean)
			Dim asLoc As Short
			' A Boolean cannot carry levels 1 to 3, so the setter has only two outcomes.
			If Value Then
				' True is always written as level 4, and False as 0.
				asLoc = 4
			Else
				asLoc = 0
			End If
			' SetBits turns level 4 or 0 into the raw value that is stored for code 17. The getter
			' reverses this with WhichBitsAreOn and the same code.
			asLoc = AccessEncoder.SetBits(17, asLoc)
			' This writes to the same offset, 210, that the getter reads, so a set followed by a
			' get returns True or False consistently.
			Globals.PutBits(fbNumber, bsUsers_UserOptions, asLoc)
		End Set
	End Property

	''' <summary>
	''' Every Short permission property below follows the same pattern. Get reads the 2-byte field
	''' at its offset and decodes it with AccessEncoder.WhichBitsAreOn. Set encodes the value with
	''' AccessEncoder.SetBits and writes it back. Get and Set pass the same code number, and that
	''' pairing must be kept if either side is edited.
	''' </summary>
	Public Property CreditCardAccess() As Short
		Get
			' Offset 332 = 176 + 2 × 78. Every permission property in this class follows this
			' rule, with offset = 176 + 2 × code, except that codes 20 and 48 each have two
			' properties on one slot. Use it to check a new property's offset against its code.
			Return AccessEncoder.WhichBitsAreOn(78, Globals.GetBits(fbNumber, bsUsers_CreditCardAccess))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_CreditCardAccess, AccessEncoder.SetBits(78, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 330 = 176 + 2 × 77. This slot sits directly before CreditCardAccess at 332.
	''' </summary>
	Public Property CrystalAccess() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(77, Globals.GetBits(fbNumber, bsUsers_CrystalAccess))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_CrystalAccess, AccessEncoder.SetBits(77, Value))
		End Set
	End Property

	''' <summary>
	''' The field is 161 bytes and starts at offset 17, right after the 17-byte RoleID. 17 + 161 =
	''' 178, where the first permission field begins.
	''' </summary>
	Public Property Description() As String
		Get
			' The length 161 must equal the gap from 17 to the first permission field at 178. A
			' larger length would make reads run into the Sales_Maint_Customers slot.
			Return Globals.GetString(fbNumber, bsRoles_Description, 161)
		End Get
		Set(ByVal Value As String)
			' The writer passes the same length, 161, as the reader. Changing one without the
			' other would make reads and writes cover different byte ranges.
			Globals.PutString(fbNumber, bsRoles_Description, Value, 161)
		End Set
	End Property

	''' <summary>
	''' Uses offset 344 (bsUsers_GeneralLedgerTransaction) with code 84. The field name and the
	''' property name differ, and the offset is what decides the storage.
	''' </summary>
	Public Property GeneralLedger_Maint_Budgets() As Short
		Get
			' Offset 344 = 176 + 2 × 84, so the code and offset agree even though the field name
			' does not match the property.
			Return AccessEncoder.WhichBitsAreOn(84, Globals.GetBits(fbNumber, bsUsers_GeneralLedgerTransaction))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_GeneralLedgerTransaction, AccessEncoder.SetBits(84, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 262 = 176 + 2 × 43.
	''' </summary>
	Public Property GeneralLedger_Maint_ChartOfAccounts() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(43, Globals.GetBits(fbNumber, bsUsers_GeneralLedgerMaintenance))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_GeneralLedgerMaintenance, AccessEncoder.SetBits(43, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 264 = 176 + 2 × 44, the slot right after GeneralLedger_Maint_ChartOfAccounts.
	''' </summary>
	Public Property GeneralLedger_Maint_ChartOfAccountsBB() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(44, Globals.GetBits(fbNumber, bsUsers_GeneralLedgerMaintBB))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_GeneralLedgerMaintBB, AccessEncoder.SetBits(44, Value))
		End Set
	End Property

	''' <summary>
	''' Shares offset 272 and code 48 with System_Reports_AccountReconcil, so setting either
	''' property changes what both return.
	''' </summary>
	Public Property GeneralLedger_Reports_AccountReconcil() As Short
		Get
			' Offset 272 = 176 + 2 × 48. The System twin reaches the same 2 bytes through another
			' field that holds the same number.
			Return AccessEncoder.WhichBitsAreOn(48, Globals.GetBits(fbNumber, bsUsers_GeneralLedgerReports))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_GeneralLedgerReports, AccessEncoder.SetBits(48, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 274 = 176 + 2 × 49.
	''' </summary>
	Public Property GeneralLedger_Reports_FinancialStatement() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(49, Globals.GetBits(fbNumber, bsUsers_GeneralLedgerFinancialStatementReports))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_GeneralLedgerFinancialStatementReports, AccessEncoder.SetBits(49, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 270 = 176 + 2 × 47.
	''' </summary>
	Public Property GeneralLedger_Reports_MasterLists() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(47, Globals.GetBits(fbNumber, bsUsers_GeneralLedgerMasterListing))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_GeneralLedgerMasterListing, AccessEncoder.SetBits(47, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 306 = 176 + 2 × 65.
	''' </summary>
	Public Property GeneralLedger_Reports_TransactionLists() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(65, Globals.GetBits(fbNumber, bsUsers_GeneralLedgerTransactionList))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_GeneralLedgerTransactionList, AccessEncoder.SetBits(65, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 268 = 176 + 2 × 46.
	''' </summary>
	Public Property GeneralLedger_Tasks_GeneralJournal() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(46, Globals.GetBits(fbNumber, bsUsers_GeneralLedgerTask))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_GeneralLedgerTask, AccessEncoder.SetBits(46, Value))
		End Set
	End Property

	''' <summary>
	''' The offset is -1 for file versions below 14 and is passed to Globals unchanged. This
	''' property makes no version check of its own.
	''' </summary>
	Public Property GUID() As String
		Get
			' The offset passed here is 374 for version 14, 498 for versions 15 to 27, 538 for
			' version 28 and later, and -1 below version 14.
			Return Globals.GetGUID(fbNumber, asRoles_UniqueGUIDIDX)
		End Get
		Set(ByVal Value As String)
			' The setter uses the same version-dependent offset as the getter. On a file whose
			' offset is -1, that -1 goes straight to Globals.PutGUID.
			Globals.PutGUID(fbNumber, asRoles_UniqueGUIDIDX, Value)
		End Set
	End Property

	''' <summary>
	''' Offset 286 = 176 + 2 × 55.
	''' </summary>
	Public Property Inventory_Maint_InventoryItems() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(55, Globals.GetBits(fbNumber, bsUsers_InventoryMaintenance))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_InventoryMaintenance, AccessEncoder.SetBits(55, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 288 = 176 + 2 × 56.
	''' </summary>
	Public Property Inventory_Maint_InventoryItemsBB() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(56, Globals.GetBits(fbNumber, bsUsers_InventoryMaintBB))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_InventoryMaintBB, AccessEncoder.SetBits(56, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 308 = 176 + 2 × 66.
	''' </summary>
	Public Property Inventory_Maint_MultipleItemPrices() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(66, Globals.GetBits(fbNumber, bsUsers_InventoryPriceMaintenance))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_InventoryPriceMaintenance, AccessEncoder.SetBits(66, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 350 = 176 + 2 × 87.
	''' </summary>
	Public Property Inventory_Maint_Revisions() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(87, Globals.GetBits(fbNumber, bsUsers_InventoryRevisionMaintenance))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_InventoryRevisionMaintenance, AccessEncoder.SetBits(87, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 348 = 176 + 2 × 86.
	''' </summary>
	Public Property Inventory_Maint_UnitMeasures() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(86, Globals.GetBits(fbNumber, bsUsers_InventoryUnitMeasureMaintenance))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_InventoryUnitMeasureMaintenance, AccessEncoder.SetBits(86, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 352 = 176 + 2 × 88.
	''' </summary>
	Public Property Inventory_Reports_Forms() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(88, Globals.GetBits(fbNumber, bsUsers_InventoryFormAccess))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_InventoryFormAccess, AccessEncoder.SetBits(88, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 292 = 176 + 2 × 58.
	''' </summary>
	Public Property Inventory_Reports_MasterLists() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(58, Globals.GetBits(fbNumber, bsUsers_InventoryMasterListing))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_InventoryMasterListing, AccessEncoder.SetBits(58, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 322 = 176 + 2 × 73.
	''' </summary>
	Public Property Inventory_Reports_OtherReports() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(73, Globals.GetBits(fbNumber, bsUsers_InventoryOtherReports))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_InventoryOtherReports, AccessEncoder.SetBits(73, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 320 = 176 + 2 × 72.
	''' </summary>
	Public Property Inventory_Reports_TransactionLists() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(72, Globals.GetBits(fbNumber, bsUsers_InventoryListings))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_InventoryListings, AccessEncoder.SetBits(72, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 290 = 176 + 2 × 57.
	''' </summary>
	Public Property Inventory_Tasks_Inventory() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(57, Globals.GetBits(fbNumber, bsUsers_InventoryTask))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_InventoryTask, AccessEncoder.SetBits(57, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 346 = 176 + 2 × 85.
	''' </summary>
	Public Property Inventory_Tasks_WorkTickets() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(85, Globals.GetBits(fbNumber, bsUsers_InventoryWorkTickets))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_InventoryWorkTickets, AccessEncoder.SetBits(85, Value))
		End Set
	End Property

	''' <summary>
	''' The offset is -1 for file versions below 15 and is passed to Globals unchanged. The property
	''' has no version check.
	''' </summary>
	Public Property LastUpdateCounter() As Integer
		Get
			' The counter is exposed as a 32-bit Integer. It sits at 514 for versions 15 to 27 and
			' at 554 for version 28 and later, in each case right after the 16 GUID bytes.
			Return Globals.GetLong(fbNumber, asRoles_LastUpdateCounter)
		End Get
		Set(ByVal Value As Integer)
			' The setter writes at the same offset the getter reads. For files below version 15
			' this offset is -1.
			Globals.PutLong(fbNumber, asRoles_LastUpdateCounter, Value)
		End Set
	End Property

	''' <summary>
	''' Offset 276 = 176 + 2 × 50.
	''' </summary>
	Public Property Payroll_Maint_EmployeesSalesReps() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(50, Globals.GetBits(fbNumber, bsUsers_PayrollMaintenance))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_PayrollMaintenance, AccessEncoder.SetBits(50, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 278 = 176 + 2 × 51.
	''' </summary>
	Public Property Payroll_Maint_EmployeesSalesRepsBB() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(51, Globals.GetBits(fbNumber, bsUsers_PayrollMaintBB))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_PayrollMaintBB, AccessEncoder.SetBits(51, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 280 = 176 + 2 × 52.
	''' </summary>
	Public Property Payroll_Maint_PayrollTaxTables() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(52, Globals.GetBits(fbNumber, bsUsers_PayrollTaxTables))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_PayrollTaxTables, AccessEncoder.SetBits(52, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 318 = 176 + 2 × 71.
	''' </summary>
	Public Property Payroll_Reports_Forms() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(71, Globals.GetBits(fbNumber, bsUsers_PayrollFormAccess))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_PayrollFormAccess, AccessEncoder.SetBits(71, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 284 = 176 + 2 × 54.
	''' </summary>
	Public Property Payroll_Reports_MasterLists() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(54, Globals.GetBits(fbNumber, bsUsers_PayrollMasterListing))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_PayrollMasterListing, AccessEncoder.SetBits(54, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 362 = 176 + 2 × 93.
	''' </summary>
	Public Property Payroll_Reports_MailMerge() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(93, Globals.GetBits(fbNumber, bsUsers_PayrollMailMerge))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_PayrollMailMerge, AccessEncoder.SetBits(93, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 316 = 176 + 2 × 70.
	''' </summary>
	Public Property Payroll_Reports_OtherReports() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(70, Globals.GetBits(fbNumber, bsUsers_PayrollOtherReports))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_PayrollOtherReports, AccessEncoder.SetBits(70, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 314 = 176 + 2 × 69.
	''' </summary>
	Public Property Payroll_Reports_TransactionLists() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(69, Globals.GetBits(fbNumber, bsUsers_PayrollListings))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_PayrollListings, AccessEncoder.SetBits(69, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 282 = 176 + 2 × 53.
	''' </summary>
	Public Property Payroll_Tasks_PayrollEntry() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(53, Globals.GetBits(fbNumber, bsUsers_PayrollTask))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_PayrollTask, AccessEncoder.SetBits(53, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 326 = 176 + 2 × 75.
	''' </summary>
	Public Property Payroll_Tasks_VoidPRChecks() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(75, Globals.GetBits(fbNumber, bsUsers_VoidPRChecks))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_VoidPRChecks, AccessEncoder.SetBits(75, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 246 = 176 + 2 × 35, the first slot that a Purchases property uses.
	''' </summary>
	Public Property Purchases_Maint_Vendors() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(35, Globals.GetBits(fbNumber, bsUsers_PayablesMaintenance))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_PayablesMaintenance, AccessEncoder.SetBits(35, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 248 = 176 + 2 × 36.
	''' </summary>
	Public Property Purchases_Maint_VendorsBB() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(36, Globals.GetBits(fbNumber, bsUsers_PayablesMaintBB))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_PayablesMaintBB, AccessEncoder.SetBits(36, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 312 = 176 + 2 × 68.
	''' </summary>
	Public Property Purchases_Reports_Forms() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(68, Globals.GetBits(fbNumber, bsUsers_PayablesFormAccess))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_PayablesFormAccess, AccessEncoder.SetBits(68, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 260 = 176 + 2 × 42.
	''' </summary>
	Public Property Purchases_Reports_MasterLists() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(42, Globals.GetBits(fbNumber, bsUsers_PayablesMasterListing))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_PayablesMasterListing, AccessEncoder.SetBits(42, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 360 = 176 + 2 × 92, between the Sales and Payroll mail merge slots at 358 and 362.
	''' </summary>
	Public Property Purchases_Reports_MailMerge() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(92, Globals.GetBits(fbNumber, bsUsers_PurchasesMailMerge))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_PurchasesMailMerge, AccessEncoder.SetBits(92, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 304 = 176 + 2 × 64.
	''' </summary>
	Public Property Purchases_Reports_OtherReports() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(64, Globals.GetBits(fbNumber, bsUsers_PayablesOtherReports))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_PayablesOtherReports, AccessEncoder.SetBits(64, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 302 = 176 + 2 × 63.
	''' </summary>
	Public Property Purchases_Reports_TransactionLists() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(63, Globals.GetBits(fbNumber, bsUsers_PayablesListings))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_PayablesListings, AccessEncoder.SetBits(63, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 252 = 176 + 2 × 38.
	''' </summary>
	Public Property Purchases_Tasks_Payments() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(38, Globals.GetBits(fbNumber, bsUsers_PayablesMakePayments))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_PayablesMakePayments, AccessEncoder.SetBits(38, Value))
		End Set
	End Property

	''' <summary>
	''' Stored at offset 254 (bsUsers_PayablesEnterPayments) with code 39, even though the property
	''' name refers to purchase orders.
	''' </summary>
	Public Property Purchases_Tasks_PurchaseOrders() As Short
		Get
			' Offset 254 = 176 + 2 × 39, so the code matches the slot despite the differing names.
			Return AccessEncoder.WhichBitsAreOn(39, Globals.GetBits(fbNumber, bsUsers_PayablesEnterPayments))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_PayablesEnterPayments, AccessEncoder.SetBits(39, Value))
		End Set
	End Property

	''' <summary>
	''' Stored at offset 256 (bsUsers_PayablesEnterOrders) with code 40.
	''' </summary>
	Public Property Purchases_Tasks_PurchasesInventory() As Short
		Get
			' Offset 256 = 176 + 2 × 40.
			Return AccessEncoder.WhichBitsAreOn(40, Globals.GetBits(fbNumber, bsUsers_PayablesEnterOrders))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_PayablesEnterOrders, AccessEncoder.SetBits(40, Value))
		End Set
	End Property

	''' <summary>
	''' Stored at offset 340 (bsUsers_InventoryDropShipping) with code 82.
	''' </summary>
	Public Property Purchases_Tasks_VendorCreditMemos() As Short
		Get
			' Offset 340 = 176 + 2 × 82.
			Return AccessEncoder.WhichBitsAreOn(82, Globals.GetBits(fbNumber, bsUsers_InventoryDropShipping))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_InventoryDropShipping, AccessEncoder.SetBits(82, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 258 = 176 + 2 × 41.
	''' </summary>
	Public Property Purchases_Tasks_VoidChecks() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(41, Globals.GetBits(fbNumber, bsUsers_PayablesVoidChecks))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_PayablesVoidChecks, AccessEncoder.SetBits(41, Value))
		End Set
	End Property

	''' <summary>
	''' The field is 17 bytes at offset 0, the start of the record.
	''' </summary>
	Public Property RoleID() As String
		Get
			' The length 17 must equal the Description offset minus the RoleID offset, 17 - 0, so
			' that reading this field never runs into Description.
			Return Globals.GetString(fbNumber, bsRoles_RoleID, 17)
		End Get
		Set(ByVal Value As String)
			' The writer passes the same length, 17, as the reader, so a set and a following get
			' cover the same bytes.
			Globals.PutString(fbNumber, bsRoles_RoleID, Value, 17)
		End Set
	End Property

	''' <summary>
	''' Stored at offset 334 (bsUsers_SalesReceiptDefaults) with code 79.
	''' </summary>
	Public Property Sales_Maint_CustomerPaymentDefaults() As Short
		Get
			' Offset 334 = 176 + 2 × 79.
			Return AccessEncoder.WhichBitsAreOn(79, Globals.GetBits(fbNumber, bsUsers_SalesReceiptDefaults))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SalesReceiptDefaults, AccessEncoder.SetBits(79, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 178 = 176 + 2 × 1. This is the first permission slot, right after Description ends at
	''' byte 177.
	''' </summary>
	Public Property Sales_Maint_Customers() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(1, Globals.GetBits(fbNumber, bsUsers_SalesMaintenance))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SalesMaintenance, AccessEncoder.SetBits(1, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 180 = 176 + 2 × 2.
	''' </summary>
	Public Property Sales_Maint_CustomersProspectsBB() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(2, Globals.GetBits(fbNumber, bsUsers_SalesMaintBB))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SalesMaintBB, AccessEncoder.SetBits(2, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 310 = 176 + 2 × 67.
	''' </summary>
	Public Property Sales_Reports_Forms() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(67, Globals.GetBits(fbNumber, bsUsers_SalesFormAccess))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SalesFormAccess, AccessEncoder.SetBits(67, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 358 = 176 + 2 × 91.
	''' </summary>
	Public Property Sales_Reports_MailMerge() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(91, Globals.GetBits(fbNumber, bsUsers_SalesMailMerge))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SalesMailMerge, AccessEncoder.SetBits(91, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 188 = 176 + 2 × 6.
	''' </summary>
	Public Property Sales_Reports_MasterLists() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(6, Globals.GetBits(fbNumber, bsUsers_SalesMasterLists))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SalesMasterLists, AccessEncoder.SetBits(6, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 300 = 176 + 2 × 62.
	''' </summary>
	Public Property Sales_Reports_OtherReports() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(62, Globals.GetBits(fbNumber, bsUsers_SalesOtherReports))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SalesOtherReports, AccessEncoder.SetBits(62, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 298 = 176 + 2 × 61.
	''' </summary>
	Public Property Sales_Reports_TransactionLists() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(61, Globals.GetBits(fbNumber, bsUsers_SalesListings))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SalesListings, AccessEncoder.SetBits(61, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 336 = 176 + 2 × 80.
	''' </summary>
	Public Property Sales_Tasks_CreditMemos() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(80, Globals.GetBits(fbNumber, bsUsers_SalesCreditMemos))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SalesCreditMemos, AccessEncoder.SetBits(80, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 182 = 176 + 2 × 3.
	''' </summary>
	Public Property Sales_Tasks_Quotes() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(3, Globals.GetBits(fbNumber, bsUsers_SalesQuotes))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SalesQuotes, AccessEncoder.SetBits(3, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 294 = 176 + 2 × 59.
	''' </summary>
	Public Property Sales_Tasks_Receipts() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(59, Globals.GetBits(fbNumber, bsUsers_SalesReceipts))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SalesReceipts, AccessEncoder.SetBits(59, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 186 = 176 + 2 × 5.
	''' </summary>
	Public Property Sales_Tasks_SalesInvoicing() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(5, Globals.GetBits(fbNumber, bsUsers_SalesInvoicing))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SalesInvoicing, AccessEncoder.SetBits(5, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 184 = 176 + 2 × 4.
	''' </summary>
	Public Property Sales_Tasks_SalesOrders() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(4, Globals.GetBits(fbNumber, bsUsers_SalesOrderEntry))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SalesOrderEntry, AccessEncoder.SetBits(4, Value))
		End Set
	End Property

	''' <summary>
	''' This property and Sales_Tasks_ShipmentRegistrationWizard are separate fields, at offsets 366
	''' and 368 with codes 95 and 96.
	''' </summary>
	Public Property Sales_Tasks_Shipment() As Short
		Get
			' Offset 366 = 176 + 2 × 95.
			Return AccessEncoder.WhichBitsAreOn(95, Globals.GetBits(fbNumber, bsUsers_SalesShipOrders))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SalesShipOrders, AccessEncoder.SetBits(95, Value))
		End Set
	End Property

	Public Property Sales_Tasks_ShipmentRegistrationWizard() As Short
		Get
			' Offset 368 = 176 + 2 × 96.
			Return AccessEncoder.WhichBitsAreOn(96, Globals.GetBits(fbNumber, bsUsers_SalesShipUpdate))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SalesShipUpdate, AccessEncoder.SetBits(96, Value))
		End Set
	End Property

	''' <summary>
	''' The three analysis properties from here on use offsets 190, 192 and 194
	''' (bsUsers_CashRegisterInquiry, bsUsers_CashRegisterUpdate, bsUsers_BankCheckFileInquiry) with
	''' codes 7, 8 and 9.
	''' </summary>
	Public Property System_Analysis_CashManager() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(7, Globals.GetBits(fbNumber, bsUsers_CashRegisterInquiry))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_CashRegisterInquiry, AccessEncoder.SetBits(7, Value))
		End Set
	End Property

	Public Property System_Analysis_CollectionManager() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(8, Globals.GetBits(fbNumber, bsUsers_CashRegisterUpdate))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_CashRegisterUpdate, AccessEncoder.SetBits(8, Value))
		End Set
	End Property

	''' <summary>
	''' Unlike the three analysis properties around it, this one is stored at offset 324 = 176 + 2 ×
	''' 74.
	''' </summary>
	Public Property System_Analysis_FinancialManager() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(74, Globals.GetBits(fbNumber, bsUsers_FinancialPlanningInquiry))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_FinancialPlanningInquiry, AccessEncoder.SetBits(74, Value))
		End Set
	End Property

	Public Property System_Analysis_PaymentManager() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(9, Globals.GetBits(fbNumber, bsUsers_BankCheckFileInquiry))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_BankCheckFileInquiry, AccessEncoder.SetBits(9, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 356 = 176 + 2 × 90.
	''' </summary>
	Public Property System_File_ArchiveCompany() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(90, Globals.GetBits(fbNumber, bsUsers_FileArchive))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_FileArchive, AccessEncoder.SetBits(90, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 196 = 176 + 2 × 10.
	''' </summary>
	Public Property System_File_Backup() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(10, Globals.GetBits(fbNumber, bsUsers_FileBackup))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_FileBackup, AccessEncoder.SetBits(10, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 198 = 176 + 2 × 11.
	''' </summary>
	Public Property System_File_ImportExport() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(11, Globals.GetBits(fbNumber, bsUsers_FileImportExport))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_FileImportExport, AccessEncoder.SetBits(11, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 200 = 176 + 2 × 12.
	''' </summary>
	Public Property System_File_IntegrityCheck() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(12, Globals.GetBits(fbNumber, bsUsers_FileIntegrityCheck))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_FileIntegrityCheck, AccessEncoder.SetBits(12, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 202 = 176 + 2 × 13.
	''' </summary>
	Public Property System_File_NewCompany() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(13, Globals.GetBits(fbNumber, bsUsers_FileNewCompany))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_FileNewCompany, AccessEncoder.SetBits(13, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 338 = 176 + 2 × 81.
	''' </summary>
	Public Property System_File_OnlineBackup() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(81, Globals.GetBits(fbNumber, bsUsers_FileOnLineBackup))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_FileOnLineBackup, AccessEncoder.SetBits(81, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 342 = 176 + 2 × 83.
	''' </summary>
	Public Property System_File_ReconsolidateCompany() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(83, Globals.GetBits(fbNumber, bsUsers_FileReconsolidateCompany))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_FileReconsolidateCompany, AccessEncoder.SetBits(83, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 204 = 176 + 2 × 14.
	''' </summary>
	Public Property System_File_Restore() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(14, Globals.GetBits(fbNumber, bsUsers_FileRestore))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_FileRestore, AccessEncoder.SetBits(14, Value))
		End Set
	End Property

	''' <summary>
	''' Shares offset 216 and code 20 with System_Modem, so a write through either property is seen
	''' by both.
	''' </summary>
	Public Property System_File_SyncWithOutlook() As Short
		Get
			' Offset 216 = 176 + 2 × 20. Because System_Modem uses the same code, both properties
			' decode the stored value identically.
			Return AccessEncoder.WhichBitsAreOn(20, Globals.GetBits(fbNumber, bsUsers_ModemOptions))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_ModemOptions, AccessEncoder.SetBits(20, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 206 = 176 + 2 × 15.
	''' </summary>
	Public Property System_Maint_CompanyInformation() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(15, Globals.GetBits(fbNumber, bsUsers_FileCompanyInformation))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_FileCompanyInformation, AccessEncoder.SetBits(15, Value))
		End Set
	End Property

	''' <summary>
	''' Stored at offset 250 (bsUsers_PayablesElectronicPayments) with code 37, even though it is
	''' grouped under System.
	''' </summary>
	Public Property System_Maint_ElectronicPayments() As Short
		Get
			' Offset 250 = 176 + 2 × 37.
			Return AccessEncoder.WhichBitsAreOn(37, Globals.GetBits(fbNumber, bsUsers_PayablesElectronicPayments))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_PayablesElectronicPayments, AccessEncoder.SetBits(37, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 208 = 176 + 2 × 16.
	''' </summary>
	Public Property System_Maint_Jobs() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(16, Globals.GetBits(fbNumber, bsUsers_FileJobMaintenance))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_FileJobMaintenance, AccessEncoder.SetBits(16, Value))
		End Set
	End Property

	''' <summary>
	''' Same offset 216 and code 20 as System_File_SyncWithOutlook. The two are one stored value
	''' under two names.
	''' </summary>
	Public Property System_Modem() As Short
		Get
			' Reads through bsUsers_InventoryModemOptions rather than bsUsers_ModemOptions. The
			' two are linked only because SetOffsets gives both fields 216.
			Return AccessEncoder.WhichBitsAreOn(20, Globals.GetBits(fbNumber, bsUsers_InventoryModemOptions))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_InventoryModemOptions, AccessEncoder.SetBits(20, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 212 = 176 + 2 × 18.
	''' </summary>
	Public Property System_Options_ActionItemsEventLog() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(18, Globals.GetBits(fbNumber, bsUsers_SystemEventLog))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SystemEventLog, AccessEncoder.SetBits(18, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 214 = 176 + 2 × 19.
	''' </summary>
	Public Property System_Options_ChangeSystemDate() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(19, Globals.GetBits(fbNumber, bsUsers_SystemDates))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SystemDates, AccessEncoder.SetBits(19, Value))
		End Set
	End Property

	''' <summary>
	''' Same offset 272 and code 48 as GeneralLedger_Reports_AccountReconcil, so the two always hold
	''' the same level.
	''' </summary>
	Public Property System_Reports_AccountReconcil() As Short
		Get
			' Reads through bsUsers_SystemAccountReconcilReports. It shares storage with the
			' General Ledger property only because SetOffsets gives both fields 272.
			Return AccessEncoder.WhichBitsAreOn(48, Globals.GetBits(fbNumber, bsUsers_SystemAccountReconcilReports))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SystemAccountReconcilReports, AccessEncoder.SetBits(48, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 238 = 176 + 2 × 31.
	''' </summary>
	Public Property System_Reports_AuditTrail() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(31, Globals.GetBits(fbNumber, bsUsers_FileAudit))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_FileAudit, AccessEncoder.SetBits(31, Value))
		End Set
	End Property

	''' <summary>
	''' Separate from System_Tasks_ElectronicBillPayment. This one is offset 296 with code 60, the
	''' other is offset 234 with code 29.
	''' </summary>
	Public Property System_Reports_ElectronicBillPayment() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(60, Globals.GetBits(fbNumber, bsUsers_SalesElectronicBillPayment))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SalesElectronicBillPayment, AccessEncoder.SetBits(60, Value))
		End Set
	End Property

	''' <summary>
	''' Separate from System_Tasks_FindTransactions. This one is offset 370 with code 97, the other
	''' is offset 328 with code 76.
	''' </summary>
	Public Property System_Reports_FindTransactions() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(97, Globals.GetBits(fbNumber, bsUsers_SystemFindTransactions))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SystemFindTransactions, AccessEncoder.SetBits(97, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 372 = 176 + 2 × 98, the last permission slot. Its bytes 372 and 373 end just before
	''' the version-14 GUID at 374.
	''' </summary>
	Public Property System_Reports_InternalAccountingReview() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(98, Globals.GetBits(fbNumber, bsUsers_SystemInternalAccountingReview))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SystemInternalAccountingReview, AccessEncoder.SetBits(98, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 240 = 176 + 2 × 32.
	''' </summary>
	Public Property System_Reports_Jobs() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(32, Globals.GetBits(fbNumber, bsUsers_FileJobReports))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_FileJobReports, AccessEncoder.SetBits(32, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 244 = 176 + 2 × 34.
	''' </summary>
	Public Property System_Reports_ReportGroups() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(34, Globals.GetBits(fbNumber, bsUsers_FileReportsGroup))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_FileReportsGroup, AccessEncoder.SetBits(34, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 242 = 176 + 2 × 33.
	''' </summary>
	Public Property System_Reports_TimeExpense() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(33, Globals.GetBits(fbNumber, bsUsers_FileTimeAndExpenseReports))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_FileTimeAndExpenseReports, AccessEncoder.SetBits(33, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 266 = 176 + 2 × 45.
	''' </summary>
	Public Property System_Tasks_AccountReconciliation() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(45, Globals.GetBits(fbNumber, bsUsers_SystemAccountReconciliation))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SystemAccountReconciliation, AccessEncoder.SetBits(45, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 218 = 176 + 2 × 21.
	''' </summary>
	Public Property System_Tasks_ActionItems() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(21, Globals.GetBits(fbNumber, bsUsers_SystemActionItems))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SystemActionItems, AccessEncoder.SetBits(21, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 220 = 176 + 2 × 22.
	''' </summary>
	Public Property System_Tasks_ChangeAccountingPeriod() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(22, Globals.GetBits(fbNumber, bsUsers_SystemChangeAccountingPeriod))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SystemChangeAccountingPeriod, AccessEncoder.SetBits(22, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 222 = 176 + 2 × 23.
	''' </summary>
	Public Property System_Tasks_CloseFiscalYear() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(23, Globals.GetBits(fbNumber, bsUsers_SystemCloseFiscalYear))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SystemCloseFiscalYear, AccessEncoder.SetBits(23, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 224 = 176 + 2 × 24.
	''' </summary>
	Public Property System_Tasks_ClosePayrollYear() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(24, Globals.GetBits(fbNumber, bsUsers_SystemClosePayrollYear))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SystemClosePayrollYear, AccessEncoder.SetBits(24, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 234 = 176 + 2 × 29.
	''' </summary>
	Public Property System_Tasks_ElectronicBillPayment() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(29, Globals.GetBits(fbNumber, bsUsers_SystemElectronicBillPayment))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SystemElectronicBillPayment, AccessEncoder.SetBits(29, Value))
		End Set
	End Property

	Public Property System_Tasks_FindTransactions() As Short
		Get
			' Offset 328 = 176 + 2 × 76.
			Return AccessEncoder.WhichBitsAreOn(76, Globals.GetBits(fbNumber, bsUsers_SystemFindPurgeTransactions))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SystemFindPurgeTransactions, AccessEncoder.SetBits(76, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 236 = 176 + 2 × 30.
	''' </summary>
	Public Property System_Tasks_LinkToOtherApps() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(30, Globals.GetBits(fbNumber, bsUsers_SystemLinkToOtherApps))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SystemLinkToOtherApps, AccessEncoder.SetBits(30, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 226 = 176 + 2 × 25.
	''' </summary>
	Public Property System_Tasks_Post() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(25, Globals.GetBits(fbNumber, bsUsers_SystemPostTransactions))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SystemPostTransactions, AccessEncoder.SetBits(25, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 230 = 176 + 2 × 27.
	''' </summary>
	Public Property System_Tasks_Purge() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(27, Globals.GetBits(fbNumber, bsUsers_SystemPurgeArchiveTransactions))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SystemPurgeArchiveTransactions, AccessEncoder.SetBits(27, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 232 = 176 + 2 × 28.
	''' </summary>
	Public Property System_Tasks_TimeAndExpenseTickets() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(28, Globals.GetBits(fbNumber, bsUsers_SystemTimeAndExpenseTickets))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SystemTimeAndExpenseTickets, AccessEncoder.SetBits(28, Value))
		End Set
	End Property

	''' <summary>
	''' Stored at offset 354 (bsUsers_SystemTransactionsInClosedPeriods) with code 89.
	''' </summary>
	Public Property System_Tasks_TransactionsInPriorPeriods() As Short
		Get
			' Offset 354 = 176 + 2 × 89.
			Return AccessEncoder.WhichBitsAreOn(89, Globals.GetBits(fbNumber, bsUsers_SystemTransactionsInClosedPeriods))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SystemTransactionsInClosedPeriods, AccessEncoder.SetBits(89, Value))
		End Set
	End Property

	''' <summary>
	''' Offset 228 = 176 + 2 × 26.
	''' </summary>
	Public Property System_Tasks_Unpost() As Short
		Get
			Return AccessEncoder.WhichBitsAreOn(26, Globals.GetBits(fbNumber, bsUsers_SystemUnpostTransactions))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_SystemUnpostTransactions, AccessEncoder.SetBits(26, Value))
		End Set
	End Property

	''' <summary>
	''' Stored at offset 364 (bsUsers_InventoryFAOptions) with code 94.
	''' </summary>
	Public Property Unknown1() As Short
		Get
			' Offset 364 = 176 + 2 × 94.
			Return AccessEncoder.WhichBitsAreOn(94, Globals.GetBits(fbNumber, bsUsers_InventoryFAOptions))
		End Get
		Set(ByVal Value As Short)
			Globals.PutBits(fbNumber, bsUsers_InventoryFAOptions, AccessEncoder.SetBits(94, Value))
		End Set
	End Property

#End Region

	''' <summary>
	''' Fills in every byte offset for the record layout. Only the GUID and update-counter offsets
	''' depend on fdFileVersion, so Initialize must set the version first.
	''' </summary>
	Private Sub SetOffsets()
		' RoleID takes bytes 0 to 16 and Description takes bytes 17 to 177. Their lengths, 17 and
		' 161, must match the lengths passed in the RoleID and Description properties.
		bsRoles_RoleID = 0
		bsRoles_Description = 17
		' Permission fields are 2 bytes each and run without gaps from 178 to 372. The last one
		' ends at byte 373, which is why the version-14 GUID starts at 374. Moving one offset here
		' means checking its neighbours for overlap.
		bsUsers_SalesMaintenance = 178
		' Each slot here holds 176 + 2 × the code its property passes to AccessEncoder. Example:
		' 180 pairs with code 2 in Sales_Maint_CustomersProspectsBB. From 178 to 372 that gives
		' (372 - 178) / 2 + 1 = 98 slots.
		bsUsers_SalesMaintBB = 180
		bsUsers_SalesQuotes = 182
		bsUsers_SalesOrderEntry = 184
		bsUsers_SalesInvoicing = 186
		bsUsers_SalesMasterLists = 188
		bsUsers_CashRegisterInquiry = 190
		bsUsers_CashRegisterUpdate = 192
		bsUsers_BankCheckFileInquiry = 194
		bsUsers_FileBackup = 196
		bsUsers_FileImportExport = 198
		bsUsers_FileIntegrityCheck = 200
		bsUsers_FileNewCompany = 202
		' Codes 1 to 16 fill 178 to 208 in order. Example: code 14 at 176 + 28 = 204 is
		' System_File_Restore.
		bsUsers_FileRestore = 204
		bsUsers_FileCompanyInformation = 206
		bsUsers_FileJobMaintenance = 208
		' Offset 210 = 176 + 2 × 17, the code that AccessToMaintainUsers uses.
		bsUsers_UserOptions = 210
		bsUsers_SystemEventLog = 212
		bsUsers_SystemDates = 214
		' Two fields are deliberately given the same offset here, so System_File_SyncWithOutlook
		' and System_Modem read and write the same 2 bytes.
		bsUsers_ModemOptions = 216
		bsUsers_InventoryModemOptions = 216
		bsUsers_SystemActionItems = 218
		bsUsers_SystemChangeAccountingPeriod = 220
		bsUsers_SystemCloseFiscalYear = 222
		bsUsers_SystemClosePayrollYear = 224
		bsUsers_SystemPostTransactions = 226
		bsUsers_SystemUnpostTransactions = 228
		bsUsers_SystemPurgeArchiveTransactions = 230
		bsUsers_SystemTimeAndExpenseTickets = 232
		bsUsers_SystemElectronicBillPayment = 234
		bsUsers_SystemLinkToOtherApps = 236
		bsUsers_FileAudit = 238
		bsUsers_FileJobReports = 240
		bsUsers_FileTimeAndExpenseReports = 242
		bsUsers_FileReportsGroup = 244
		bsUsers_PayablesMaintenance = 246
		bsUsers_PayablesMaintBB = 248
		bsUsers_PayablesElectronicPayments = 250
		bsUsers_PayablesMakePayments = 252
		bsUsers_PayablesEnterPayments = 254
		bsUsers_PayablesEnterOrders = 256
		bsUsers_PayablesVoidChecks = 258
		bsUsers_PayablesMasterListing = 260
		bsUsers_GeneralLedgerMaintenance = 262
		bsUsers_GeneralLedgerMaintBB = 264
		bsUsers_SystemAccountReconciliation = 266
		bsUsers_GeneralLedgerTask = 268
		bsUsers_GeneralLedgerMasterListing = 270
		' Both fields get offset 272, so the two AccountReconcil report properties share storage.
		bsUsers_SystemAccountReconcilReports = 272
		' Together with 216, this is one of two offsets assigned twice. So 98 slots carry 100
		' fields, and both pairs use one code per slot, 20 and 48.
		bsUsers_GeneralLedgerReports = 272
		bsUsers_GeneralLedgerFinancialStatementReports = 274
		bsUsers_PayrollMaintenance = 276
		bsUsers_PayrollMaintBB = 278
		bsUsers_PayrollTaxTables = 280
		bsUsers_PayrollTask = 282
		bsUsers_PayrollMasterListing = 284
		bsUsers_InventoryMaintenance = 286
		bsUsers_InventoryMaintBB = 288
		bsUsers_InventoryTask = 290
		bsUsers_InventoryMasterListing = 292
		bsUsers_SalesReceipts = 294
		bsUsers_SalesElectronicBillPayment = 296
		bsUsers_SalesListings = 298
		bsUsers_SalesOtherReports = 300
		bsUsers_PayablesListings = 302
		bsUsers_PayablesOtherReports = 304
		bsUsers_GeneralLedgerTransactionList = 306
		bsUsers_InventoryPriceMaintenance = 308
		bsUsers_SalesFormAccess = 310
		bsUsers_PayablesFormAccess = 312
		bsUsers_PayrollListings = 314
		bsUsers_PayrollOtherReports = 316
		bsUsers_PayrollFormAccess = 318
		bsUsers_InventoryListings = 320
		bsUsers_InventoryOtherReports = 322
		bsUsers_FinancialPlanningInquiry = 324
		bsUsers_VoidPRChecks = 326
		bsUsers_SystemFindPurgeTransactions = 328
		bsUsers_CrystalAccess = 330
		bsUsers_CreditCardAccess = 332
		bsUsers_SalesReceiptDefaults = 334
		bsUsers_SalesCreditMemos = 336
		bsUsers_FileOnLineBackup = 338
		bsUsers_InventoryDropShipping = 340
		bsUsers_FileReconsolidateCompany = 342
		' Offset 344 pairs with code 84, used by GeneralLedger_Maint_Budgets, even though the
		' field name suggests a transaction permission.
		bsUsers_GeneralLedgerTransaction = 344
		bsUsers_InventoryWorkTickets = 346
		bsUsers_InventoryUnitMeasureMaintenance = 348
		bsUsers_InventoryRevisionMaintenance = 350
		bsUsers_InventoryFormAccess = 352
		bsUsers_SystemTransactionsInClosedPeriods = 354
		bsUsers_FileArchive = 356
		bsUsers_SalesMailMerge = 358
		bsUsers_PurchasesMailMerge = 360
		bsUsers_PayrollMailMerge = 362
		bsUsers_InventoryFAOptions = 364
		bsUsers_SalesShipOrders = 366
		bsUsers_SalesShipUpdate = 368
		bsUsers_SystemFindTransactions = 370
		' This is the highest fixed offset. Any new permission slot after it would overlap the
		' version-14 GUID at 374 unless that offset is moved as well.
		bsUsers_SystemInternalAccountingReview = 372
		' Versions are compared as Doubles, so a fractional version falls into the branch below
		' the next whole number. Example: 14.5 is below 15 and gets GUID 374 with no counter.
		Dim adVersion As Double = fdFileVersion
		' Files older than version 14 have neither a GUID nor an update counter, so both offsets
		' are marked -1.
		If adVersion < 14 Then
			asRoles_UniqueGUIDIDX = -1
			' Both offsets are set to -1 together, so on these files GUID and LastUpdateCounter
			' both pass -1 to Globals.
			asRoles_LastUpdateCounter = -1
		ElseIf adVersion < 15 Then
			' Version 14 adds the GUID right after the permission block, but still has no counter.
			asRoles_UniqueGUIDIDX = 374
			' Only the counter is -1 here. Example: a version 14.0 file reads GUID at 374, and
			' LastUpdateCounter gets offset -1.
			asRoles_LastUpdateCounter = -1
		ElseIf adVersion < 28 Then
			' 514 - 498 = 16 bytes are reserved for the GUID before the counter starts. The later
			' layout keeps the same gap, 554 - 538 = 16.
			asRoles_UniqueGUIDIDX = 498
			' The GUID covers bytes 498 to 513, and the counter starts right after it. Example:
			' version 20 falls in this branch, because 20 is at least 15 and below 28.
			asRoles_LastUpdateCounter = 514
		Else
			' Version 28 and every later version use this branch. The GUID covers bytes 538 to 553
			' and the counter starts at 554.
			asRoles_UniqueGUIDIDX = 538
			asRoles_LastUpdateCounter = 554
		End If
	End Sub

End Class
