''' <summary>
''' Exposes one employee record of an open data file as typed COM properties. Each property becomes
''' a read or write at a byte offset through shared helpers such as GetString, GetNumeric and
''' SetDateVal, which take the file number, the offset and, for strings, a slot width. Properties
''' depend on offsets that only Initialize sets: it stores the file number, reads that file's
''' FileVersion from DataFiles and calls BucketOffsets, which fills the ofs*, dd*, ee*, er* and qtr*
''' fields for that version's record layout. Fields a layout lacks get negative offsets, and many
''' properties whose data moved or vanished between versions also test m_FileVersion, returning 0,
''' False or an empty string and skipping writes. Repeated groups, such as four direct-deposit
''' slots, EE and ER calculation slots, twenty pay rates, twenty account-data slots and a current
''' payroll block plus eight quarter blocks, are addressed as base offset plus index times record
''' size plus a field offset inside the record.
''' </summary>
<Microsoft.VisualBasic.ComClass("fafc8921-9873-43a0-a6bb-293b4259f75f", "d0e68533-146e-4056-b248-63a6dd27e2dd", "8e442de5-3bca-44c3-9c42-2a5d05871045")> _
Public Class Employees

#Region "Interop Form Template GUIDs"

	' These  GUIDs provide the COM identity for this class and its COM interfaces.
	' If you change them, existing clients will no longer be able to access the class.
	Public Const ClassId As String = "fafc8921-9873-43a0-a6bb-293b4259f75f"
	Public Const InterfaceId As String = "d0e68533-146e-4056-b248-63a6dd27e2dd"
	Public Const EventsId As String = "8e442de5-3bca-44c3-9c42-2a5d05871045"

#End Region

	''' <summary>
	''' Index of the open data file this instance reads and writes. It is the first argument to
	''' every field helper and is also used to look up DataFiles in Initialize. Initialize stores it
	''' before testing it, so a rejected negative number is still kept here.
	''' </summary>
	Private m_FileNumber As Short
	''' <summary>
	''' Layout version of that file, copied once in Initialize. It is a Double so BucketOffsets can
	''' tell 26 from 26.1. Every version-dependent branch in the class compares against it, so
	''' changing it without rerunning BucketOffsets would leave the offsets describing a different
	''' layout.
	''' </summary>
	Private m_FileVersion As Double

	''' <summary>
	''' Absolute byte offsets of each field within the record, filled by BucketOffsets for the
	''' file's version. Neighbouring values show each slot's width: EmployeeID at 0 runs 21 bytes to
	''' Index at 21, the 4-byte Index ends at GUID 25, and the 16-byte GUID ends at Name 41. A
	''' negative value marks a field the layout does not have.
	''' </summary>
	Private ofsAcctData, ofsAddress1, ofsAddress2, ofsAddlFederalWH, ofsAddlLocalWH, ofsAddlStateWH, ofsBasedOnTaxDate, ofsBirthDate, ofsCity, ofsCountry, ofsCustomField, ofsDateHired, ofsDateLastRaise, ofsDateTerminated, ofsDeferred, ofsDepartment, ofsDEPFSAStatus, ofsDirDep, ofsDirectDepositActive, ofsDivision As Short
	Private ofsEECalc, ofsEMail, ofsEMailHome, ofsEmergencyName, ofsEmergencyPhone1, ofsEmergencyPhone2, ofsEmergencyRelationship, ofsFirstName, ofsIsEmployee, ofsEmployeeID, ofsLastName, ofsMiddleInitial, ofsSuffix, ofsEmployeeType, ofsEmploymentStatus, ofsERCalc, ofsEthnicOrigin, ofsETimeBadgeNum, ofsETimeDept, ofsETimeEmpID As Short
	Private ofsETimeHomeTimeClock, ofsETimePayClass, ofsETimeProfile, ofsExtra401k, ofsExtra403b, ofsExtra408k, ofsExtra457b, ofsExtraADOPTFSA, ofsExtraDEPFSA, ofsExtraDEPJOINTFSA, ofsExtraIRA, ofsExtraMEDFSA, ofsExtraR401k, ofsExtraR403b, ofsExtraRIRA, ofsExtraSIMPLE, ofsExtraSpecial1, ofsExtraSpecial2, ofsExtraSpecial3, ofsExtraSpecial4 As Short
	Private ofsExtraSpecial5, ofsExtSickAccrualMethod, ofsExtVacAccrualMethod, ofsFederalAllowances, ofsFederalFilingStatus, ofsFedDeductionAmt, ofsFedDependentAmt, ofsFedOtherIncomeAmt, ofsFedUseHigherWH, ofsGender, ofsGUID, ofsHourlyBillingRate, ofsHoursPerPayPeriod, ofsI9VerificationDate, ofsI9VerificationStatus, ofsInactive, ofsIndex, ofsIsMedInsAvail, ofsIsW2ViaEmail, ofsJobCode As Short
	Private ofsJobTitle, ofsLastSickAccrualDate, ofsLastUpdateCounter, ofsLastVacAccrualDate, ofsLocalAllowances, ofsLocalDependents, ofsLocalFilingStatus, ofsLocation, ofsMaritalStatus, ofsName, ofsNextReviewDate, ofsNickname, ofsPayFrequency, ofsPayMethod, ofsPayRate, ofsPayrollHistory, ofsPayType, ofsPension, ofsPhoneMobile, ofsPhoneWork As Short
	Private ofsPhotoGUID, ofsPayrollHoursLevel, ofsPayrollPayLevel, ofsPayrollUnused, ofsPayrollWeeks, ofsPayrollEE, ofsPayrollER, ofsRehireDate, ofsSalesRep, ofsSickAmount, ofsSickTimeAccrualCap, ofsSSN, ofsSpecialAllowance1, ofsSpecialAllowance2, ofsSpecialAllowance3, ofsSpecialAllowance4, ofsSpecialAllowance5, ofsState, ofsStateAllowances, ofsStateDependents As Short
	''' <summary>
	''' The dd* fields from ddAccountType on are offsets inside one direct-deposit slot, and
	''' ddRecordSize is the stride between the four slots. ClearRecord and the DirDep* properties
	''' add them to ofsDirDep.
	''' </summary>
	Private ofsStateFilingStatus, ofsSupervisorGUID, ofsTelephone, ofsUses401k, ofsUses403b, ofsUses408k, ofsUses457b, ofsUsesIRA, ofsUsesR401k, ofsUsesR403b, ofsUsesRIRA, ofsUsesSIMPLE, ofsVacationAccrualCap, ofsVacationAmount, ofsW2IDLocal, ofsW2IDState, ofsZipcode, ddAccountType, ddRoutingAccount, ddRoutingNumber As Short
	''' <summary>
	''' ee* and er* offsets are relative to the start of one EE or ER calculation slot, with
	''' eeRecordSize and erRecordSize as strides from ofsEECalc and ofsERCalc. In the version 16
	''' layout the 61-byte EE slot holds UseCustom at 0, a 4-byte GL index at 1, CalcOn at 5, a
	''' 31-byte name at 6, a 12-byte amount at 37, two spare bytes, six adjust bytes at 51 and four
	''' unused bytes at 57.
	''' </summary>
	Private ddPrenoteStatus, ddPrenoteGUID, ddPrenoteStatusDate, ddAmountPercentDist, ddAllocationMethod, ddRecordSize, eeOfsUseCustom, eeOfsGLAccountIndex, eeOfsCalcOn, eeOfsCalcName, eeOfsAmount, eeOfsSpare, eeOfsAdjust, eeOfsUnused, eeRecordSize, erOfsUseCustom, erOfsLiabilityAccountIndex, erOfsCalcOn, erOfsCalcName, erOfsAmount As Short
	''' <summary>
	''' qtr* offsets are relative to one payroll block of qtrRecordSize bytes. acctDataRecordSize is
	''' the account-data stride, amountSize is the width of every numeric amount, and nameLength is
	''' the width of the Name slot.
	''' </summary>
	Private erOfsSpare, erOfsAdjust, erOfsExpenseAccountIndex, erRecordSize, qtrUnused, qtrEE, qtrER, qtrWeeks, qtrHoursLevel, qtrPayLevel, qtrRecordSize, acctDataRecordSize, amountSize, nameLength, ofsERMID, ofsSyncSageHR As Short

	''' <summary>
	''' Binds this instance to a data file and computes its record layout. A negative file number
	''' returns False before DataFiles is touched, leaving the offsets as they were. Otherwise the
	''' version is read, BucketOffsets runs and the call returns True. Calling it again with another
	''' file recomputes the offsets for that file's version.
	''' </summary>
	Public Function Initialize(ByVal pbNumber As Short) As Boolean

		m_FileNumber = pbNumber
		If m_FileNumber < 0 Then
			Return False
		End If

		' DataFiles is indexed by the same file number. The version is cached here because
		' BucketOffsets and the version-dependent properties branch on it.
		m_FileVersion = DataFiles(m_FileNumber).FileVersion

		' Initialize the offsets
		BucketOffsets()

		Return True

	End Function

	''' <summary>
	''' Clears the current record (BreakFileLock is the clear), then writes 0 into its numeric
	''' fields. Always returns 0.
	''' </summary>
	Public Function ClearRecord() As Short

		' Initialize a new record

		' This routine initializes an employee record and clears and default fields
		BreakFileLock(m_FileNumber)

		' Provide some default values as appropriate

		' Individual records
		SetNumeric(m_FileNumber, ofsAddlFederalWH, 0)	' additional federal withholding
		SetNumeric(m_FileNumber, ofsAddlLocalWH, 0)	' additional local withholding
		SetNumeric(m_FileNumber, ofsAddlStateWH, 0)	' additional state withholding

		' Four direct-deposit slots, i from 0 to 3, each ddRecordSize apart. In the version 26
		' layout, slot i=1 has its amount at 928 + 122 + 98 = 1148.
		For i As Short = 0 To 3
			' Below version 10 ofsDirDep is -10000 and ddRecordSize is 60, so the highest offset
			' this loop forms is -10000 + 180 + 52 = -9768.
			SetNumeric(m_FileNumber, ofsDirDep + (i * ddRecordSize) + ddAmountPercentDist, 0)	' default the allocation direct deposit amounts to 0
		Next

		' These records exist only before version 19; from version 19 BucketOffsets sets ofsEECalc
		' and ofsERCalc to -1. Before version 13 they hold no amount: eeOfsAmount and erOfsAmount
		' are -1.
		If (m_FileVersion >= 13 AndAlso m_FileVersion < 19) Then
			' Thirty-one EE slots, 0 to 30. With version 16 sizes, slot 30's amount sits at 9199 +
			' 30*61 + 37 = 11066.
			For i As Short = 0 To 30
				SetNumeric(m_FileNumber, ofsEECalc + (i * eeRecordSize) + eeOfsAmount, 0)
			Next

			' Ten ER slots. At version 16, slot 9's amount is at 11090 + 9*61 + 37 = 11676, inside
			' the ER block that ends at W2IDState 11700.
			For i As Short = 0 To 9
				SetNumeric(m_FileNumber, ofsERCalc + (i * erRecordSize) + erOfsAmount, 0)
			Next
		End If

		' Each of these is amountSize wide. Every Extra* offset cleared here except Extra401k,
		' ExtraSpecial1 and ExtraSpecial2 is -1 below version 16.
		SetNumeric(m_FileNumber, ofsExtra401k, 0)
		SetNumeric(m_FileNumber, ofsExtra403b, 0)
		SetNumeric(m_FileNumber, ofsExtra408k, 0)
		SetNumeric(m_FileNumber, ofsExtra457b, 0)
		SetNumeric(m_FileNumber, ofsExtraADOPTFSA, 0)
		SetNumeric(m_FileNumber, ofsExtraDEPFSA, 0)
		SetNumeric(m_FileNumber, ofsExtraDEPJOINTFSA, 0)
		SetNumeric(m_FileNumber, ofsExtraIRA, 0)
		SetNumeric(m_FileNumber, ofsExtraMEDFSA, 0)
		SetNumeric(m_FileNumber, ofsExtraR401k, 0)
		SetNumeric(m_FileNumber, ofsExtraR403b, 0)
		SetNumeric(m_FileNumber, ofsExtraRIRA, 0)
		SetNumeric(m_FileNumber, ofsExtraSIMPLE, 0)
		SetNumeric(m_FileNumber, ofsExtraSpecial1, 0)
		SetNumeric(m_FileNumber, ofsExtraSpecial2, 0)
		' HourlyBillingRate and HoursPerPayPeriod are amounts too: at version 26,
		' HoursPerPayPeriod at 605 plus 20 bytes reaches HourlyBillingRate at 625.
		SetNumeric(m_FileNumber, ofsHourlyBillingRate, 0)
		SetNumeric(m_FileNumber, ofsHoursPerPayPeriod, 0)

		' Twenty pay-rate amounts laid end to end. For version 16, 11791 + 20*12 = 12031, where
		' SalesRep begins.
		For i As Short = 0 To 19
			SetNumeric(m_FileNumber, ofsPayRate + (i * amountSize), 0)
		Next

		' From version 19 the payroll offsets are all -1 and there is no history block, so this
		' section only runs for older layouts.
		If (m_FileVersion < 19) Then
			' i runs 0 to 8 with (i - 1) * qtrRecordSize, so i = 0 addresses the block one record
			' before ofsPayrollHistory, which is the current-period block. At version 16, 1403 -
			' 974 = 429 = ofsPayrollUnused, and 429 + qtrEE 12 = 441 = ofsPayrollEE. i = 1 to 8
			' are the eight history quarters, and 1403 + 8*974 = 9195 is ofsPension.
			For i As Short = 0 To 8
				For j As Short = 0 To 30
					SetNumeric(m_FileNumber, ofsPayrollHistory + qtrEE + (j * amountSize) + ((i - 1) * qtrRecordSize), 0)
				Next

				For j As Short = 0 To 9
					SetNumeric(m_FileNumber, ofsPayrollHistory + qtrER + (j * amountSize) + ((i - 1) * qtrRecordSize), 0)
				Next

				' Hours and pay levels share j, with 20 entries each. With version 13 sizes,
				' qtrHoursLevel 494 + 20*12 = 734 = qtrPayLevel, and 734 + 240 = 974 =
				' qtrRecordSize.
				For j As Short = 0 To 19
					SetNumeric(m_FileNumber, ofsPayrollHistory + qtrHoursLevel + (j * amountSize) + ((i - 1) * qtrRecordSize), 0)
					SetNumeric(m_FileNumber, ofsPayrollHistory + qtrPayLevel + (j * amountSize) + ((i - 1) * qtrRecordSize), 0)
				Next

				' The unused amount is the first amountSize bytes of each block, since qtrUnused
				' is 0.
				SetNumeric(m_FileNumber, ofsPayrollHistory + qtrUnused + ((i - 1) * qtrRecordSize), 0)
			Next
		End If

		' Sick and vacation balances and caps. Below version 16 all four offsets are -1.
		SetNumeric(m_FileNumber, ofsSickAmount, 0)
		SetNumeric(m_FileNumber, ofsSickTimeAccrualCap, 0)
		SetNumeric(m_FileNumber, ofsVacationAccrualCap, 0)
		SetNumeric(m_FileNumber, ofsVacationAmount, 0)

		Return 0

	End Function

	''' <summary>
	''' Takes account-data slot Index, passes 1 to 20 to GetFieldIndex and makes the result
	''' zero-based. Each slot is a Boolean at +0 and an Integer at +1, acctDataRecordSize apart, so
	''' at version 16 slot 3's index is at 12033 + 1 + 2*5 = 12044. From version 19 the block is
	''' gone (ofsAcctData is -1), so reads give 0 and writes are dropped.
	''' </summary>
	Public Property AcctDataGLAccountIndex(ByVal Index As Short) As Integer
		Get
			If (m_FileVersion >= 19) Then
				Return 0
			End If

			Dim idx As Short = GetFieldIndex(1, 20, Index) - 1
			Return GetIntegerField(m_FileNumber, ofsAcctData + 1 + (idx * acctDataRecordSize))
		End Get
		Set(ByVal value As Integer)
			If (m_FileVersion >= 19) Then
				Return
			End If

			Dim idx As Short = GetFieldIndex(1, 20, Index) - 1
			SetIntegerField(m_FileNumber, ofsAcctData + 1 + (idx * acctDataRecordSize), value)
		End Set
	End Property

	''' <summary>
	''' Uses the same slots as AcctDataGLAccountIndex but reads the flag byte at the start of the
	''' slot. Below version 11 the stride is 17 bytes instead of 5, so slot 2 at version 9 starts at
	''' 8799 + 17 = 8816.
	''' </summary>
	Public Property AcctDataUseStandard(ByVal Index As Short) As Boolean
		Get
			If (m_FileVersion >= 19) Then
				Return False
			End If

			Dim idx As Short = GetFieldIndex(1, 20, Index) - 1
			Return GetBooleanField(m_FileNumber, (ofsAcctData) + (idx * acctDataRecordSize))
		End Get
		Set(ByVal value As Boolean)
			If (m_FileVersion >= 19) Then
				Return
			End If

			Dim idx As Short = GetFieldIndex(1, 20, Index) - 1
			SetBooleanField(m_FileNumber, (ofsAcctData) + (idx * acctDataRecordSize), value)
		End Set
	End Property

	''' <summary>
	''' Withholding amounts sit back to back, amountSize apart, in the order federal, state, local:
	''' for example 510, 530, 550 at version 26, and 7409, 7417, 7425 at version 11.
	''' </summary>
	Public Property AdditionalFederalWithholding() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsAddlFederalWH)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsAddlFederalWH, value)
		End Set
	End Property


	Public Property AdditionalLocalWithholding() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsAddlLocalWH)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsAddlLocalWH, value)
		End Set
	End Property

	Public Property AdditionalStateWithholding() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsAddlStateWH)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsAddlStateWH, value)
		End Set
	End Property


	''' <summary>
	''' The slot widened from 31 to 51 bytes at version 26, and Address2 starts right after it: 118
	''' = 87 + 31 below 26, and 138 = 87 + 51 from 26.
	''' </summary>
	Public Property Address1() As String
		Get
			If (m_FileVersion < 26) Then
				Return GetString(m_FileNumber, ofsAddress1, 31)
			Else
				Return GetString(m_FileNumber, ofsAddress1, 51)
			End If
		End Get
		Set(ByVal value As String)
			If (m_FileVersion < 26) Then
				SetString(m_FileNumber, ofsAddress1, value, 31)
			Else
				SetString(m_FileNumber, ofsAddress1, value, 51)
			End If
		End Set
	End Property

	''' <summary>
	''' Uses the same width switch as Address1. At version 26 its 51 bytes from 138 end at City 189.
	''' </summary>
	Public Property Address2() As String
		Get
			If (m_FileVersion < 26) Then
				Return GetString(m_FileNumber, ofsAddress2, 31)
			Else
				Return GetString(m_FileNumber, ofsAddress2, 51)
			End If
		End Get
		Set(ByVal value As String)
			If (m_FileVersion < 26) Then
				SetString(m_FileNumber, ofsAddress2, value, 31)
			Else
				SetString(m_FileNumber, ofsAddress2, value, 51)
			End If
		End Set
	End Property

	''' <summary>
	''' An Integer that only layouts from version 26.1 place, at 2354, after the three 20-byte
	''' federal amounts. Earlier versions set the offset to -1, and the property has no version test
	''' of its own.
	''' </summary>
	Public Property BasedOnTaxDate() As Integer
		Get
			Return GetIntegerField(m_FileNumber, ofsBasedOnTaxDate)
		End Get
		Set(ByVal value As Integer)
			SetIntegerField(m_FileNumber, ofsBasedOnTaxDate, value)
		End Set
	End Property


	''' <summary>
	''' Dates take four bytes in every layout, for example BirthDate 1464 to Gender 1468 at version
	''' 26. Below version 16 this offset is -1.
	''' </summary>
	Public Property BirthDate() As Date
		Get
			Return GetDateVal(m_FileNumber, ofsBirthDate)
		End Get
		Set(ByVal value As Date)
			SetDateVal(m_FileNumber, ofsBirthDate, value)
		End Set
	End Property


	''' <summary>
	''' A 21-byte slot: at version 16, City 149 + 21 = State 170, and State's 3 bytes end at Zipcode
	''' 173.
	''' </summary>
	Public Property City() As String
		Get
			Return GetString(m_FileNumber, ofsCity, 21)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsCity, value, 21)
		End Set
	End Property


	''' <summary>
	''' 16 bytes, ending where SSN begins: 186 + 16 = 202 at version 16.
	''' </summary>
	Public Property Country() As String
		Get
			Return GetString(m_FileNumber, ofsCountry, 16)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsCountry, value, 16)
		End Set
	End Property

	''' <summary>
	''' Five consecutive 41-byte custom slots. Index 1 to 5 becomes 0 to 4, so CustomField(5) at
	''' version 26 is at 277 + 4*41 = 441, and the block ends at 277 + 205 = 482, which is
	''' ofsPension.
	''' </summary>
	Public Property CustomField(ByVal Index As Short) As String
		Get
			Dim idx As Short = GetFieldIndex(1, 5, Index) - 1
			Return GetString(m_FileNumber, ofsCustomField + (idx * 41), 41)
		End Get
		Set(ByVal value As String)
			Dim idx As Short = GetFieldIndex(1, 5, Index) - 1
			SetString(m_FileNumber, ofsCustomField + (idx * 41), value, 41)
		End Set
	End Property


	''' <summary>
	''' DateHired and DateTerminated are adjacent four-byte dates, at 572 and 576 in the version 26
	''' layout.
	''' </summary>
	Public Property DateHired() As Date
		Get
			Return GetDateVal(m_FileNumber, ofsDateHired)
		End Get
		Set(ByVal value As Date)
			SetDateVal(m_FileNumber, ofsDateHired, value)
		End Set
	End Property

	''' <summary>
	''' Only the layout below version 9 holds this date, at 8398 between DateTerminated and
	''' Telephone. From version 9 the offset is -1.
	''' </summary>
	Public Property DateLastRaise() As Date
		Get
			Return GetDateVal(m_FileNumber, ofsDateLastRaise)
		End Get
		Set(ByVal value As Date)
			SetDateVal(m_FileNumber, ofsDateLastRaise, value)
		End Set
	End Property


	Public Property DateTerminated() As Date
		Get
			Return GetDateVal(m_FileNumber, ofsDateTerminated)
		End Get
		Set(ByVal value As Date)
			SetDateVal(m_FileNumber, ofsDateTerminated, value)
		End Set
	End Property


	Public Property Deferred() As Boolean
		Get
			Return GetBooleanField(m_FileNumber, ofsDeferred)
		End Get
		Set(ByVal value As Boolean)
			SetBooleanField(m_FileNumber, ofsDeferred, value)
		End Set
	End Property


	''' <summary>
	''' 51 bytes, placed only from version 17. At version 26, 2208 + 51 = 2259, which is
	''' I9VerificationStatus.
	''' </summary>
	Public Property Department() As String
		Get
			Return GetString(m_FileNumber, ofsDepartment, 51)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsDepartment, value, 51)
		End Set
	End Property

	''' <summary>
	''' A four-byte Integer: 1781 to VacationAccrualCap at 1785 in the version 26 layout.
	''' </summary>
	Public Property DEPFSAStatus() As Integer
		Get
			Return GetIntegerField(m_FileNumber, ofsDEPFSAStatus)
		End Get
		Set(ByVal value As Integer)
			SetIntegerField(m_FileNumber, ofsDEPFSAStatus, value)
		End Set
	End Property

	''' <summary>
	''' One flag byte just before the first direct-deposit slot (927 and 928 at version 26). Below
	''' version 10 the offset is -2.
	''' </summary>
	Public Property DirectDepositActive() As Boolean
		Get
			Return GetBooleanField(m_FileNumber, ofsDirectDepositActive)
		End Get
		Set(ByVal value As Boolean)
			SetBooleanField(m_FileNumber, ofsDirectDepositActive, value)
		End Set
	End Property


	''' <summary>
	''' Slot Index 1 to 4 stays one-based here and is reduced by one in the offset. The account type
	''' is a Short in the slot's first two bytes, which is why ddRoutingAccount starts at 2.
	''' </summary>
	Public Property DirDepAccountType(ByVal Index As Short) As Short
		Get
			Dim idx As Short = GetFieldIndex(1, 4, Index)
			Return GetShortField(m_FileNumber, (ofsDirDep + ((idx - 1) * ddRecordSize)) + ddAccountType)
		End Get
		Set(ByVal value As Short)
			Dim idx As Short = GetFieldIndex(1, 4, Index)
			SetShortField(m_FileNumber, (ofsDirDep + ((idx - 1) * ddRecordSize)) + ddAccountType, value)
		End Set
	End Property


	''' <summary>
	''' Below version 11 ddAllocationMethod is -1, so the version test returns 0 and ignores writes.
	''' The field sits right after the amount, so it moved with amountSize: 52 + 8 = 60, then 52 +
	''' 12 = 64 from 13, 52 + 20 = 72 from 19, and 98 + 20 = 118 from 26.
	''' </summary>
	Public Property DirDepAllocationMethod(ByVal Index As Short) As Integer
		Get
			If (m_FileVersion >= 11) Then
				Dim idx As Short = GetFieldIndex(1, 4, Index)
				Return GetIntegerField(m_FileNumber, (ofsDirDep + ((idx - 1) * ddRecordSize)) + ddAllocationMethod)
			End If

			Return 0
		End Get
		Set(ByVal value As Integer)
			If (m_FileVersion >= 11) Then
				Dim idx As Short = GetFieldIndex(1, 4, Index)
				SetIntegerField(m_FileNumber, (ofsDirDep + ((idx - 1) * ddRecordSize)) + ddAllocationMethod, value)
			End If
		End Set
	End Property


	''' <summary>
	''' An amountSize-wide number at +52, or +98 from version 26. Slot 4 at version 19 is at 809 +
	''' 3*76 + 52 = 1089.
	''' </summary>
	Public Property DirDepAmountPercentDist(ByVal Index As Short) As Double
		Get
			Dim idx As Short = GetFieldIndex(1, 4, Index)
			Return GetNumeric(m_FileNumber, (ofsDirDep + ((idx - 1) * ddRecordSize)) + ddAmountPercentDist)
		End Get
		Set(ByVal value As Double)
			Dim idx As Short = GetFieldIndex(1, 4, Index)
			SetNumeric(m_FileNumber, (ofsDirDep + ((idx - 1) * ddRecordSize)) + ddAmountPercentDist, value)
		End Set
	End Property

	''' <summary>
	''' A 16-byte GUID at +32 (+78 from version 26), followed by the four-byte prenote date at +48
	''' (+94).
	''' </summary>
	Public Property DirDepPrenoteGUID(ByVal Index As Short) As String
		Get
			Dim idx As Short = GetFieldIndex(1, 4, Index)
			Return GetGUID(m_FileNumber, (ofsDirDep + ((idx - 1) * ddRecordSize)) + ddPrenoteGUID)
		End Get
		Set(ByVal value As String)
			Dim idx As Short = GetFieldIndex(1, 4, Index)
			SetGUID(m_FileNumber, (ofsDirDep + ((idx - 1) * ddRecordSize)) + ddPrenoteGUID, value)
		End Set
	End Property

	''' <summary>
	''' A Short at +30 (+76 from version 26), directly after the routing number and before the
	''' prenote GUID.
	''' </summary>
	Public Property DirDepPrenoteStatus(ByVal Index As Short) As Short
		Get
			Dim idx As Short = GetFieldIndex(1, 4, Index)
			Return GetShortField(m_FileNumber, (ofsDirDep + ((idx - 1) * ddRecordSize)) + ddPrenoteStatus)
		End Get
		Set(ByVal value As Short)
			Dim idx As Short = GetFieldIndex(1, 4, Index)
			SetShortField(m_FileNumber, (ofsDirDep + ((idx - 1) * ddRecordSize)) + ddPrenoteStatus, value)
		End Set
	End Property

	Public Property DirDepPrenoteStatusDate(ByVal Index As Short) As Date
		Get
			Dim idx As Short = GetFieldIndex(1, 4, Index)
			Return GetDateVal(m_FileNumber, (ofsDirDep + ((idx - 1) * ddRecordSize)) + ddPrenoteStatusDate)
		End Get
		Set(ByVal value As Date)
			Dim idx As Short = GetFieldIndex(1, 4, Index)
			SetDateVal(m_FileNumber, (ofsDirDep + ((idx - 1) * ddRecordSize)) + ddPrenoteStatusDate, value)
		End Set
	End Property


	''' <summary>
	''' Width and offset both change at version 26. Before it, the slot is 18 bytes from +2, ending
	''' at the routing number's +20; after it, 49 bytes from +2, ending at +51. Slot 1 at version 26
	''' therefore starts at 928 + 2 = 930.
	''' </summary>
	Public Property DirDepRoutingAccount(ByVal Index As Short) As String
		Get
			Dim idx As Short = GetFieldIndex(1, 4, Index)
			If (m_FileVersion < 26) Then
				Return GetString(m_FileNumber, (ofsDirDep + ((idx - 1) * ddRecordSize)) + ddRoutingAccount, 18)
			Else
				Return GetString(m_FileNumber, (ofsDirDep + ((idx - 1) * ddRecordSize)) + ddRoutingAccount, 49)
			End If
		End Get
		Set(ByVal value As String)
			Dim idx As Short = GetFieldIndex(1, 4, Index)
			If (m_FileVersion < 26) Then
				SetString(m_FileNumber, (ofsDirDep + ((idx - 1) * ddRecordSize)) + ddRoutingAccount, value, 18)
			Else
				SetString(m_FileNumber, (ofsDirDep + ((idx - 1) * ddRecordSize)) + ddRoutingAccount, value, 49)
			End If
		End Set
	End Property


	''' <summary>
	''' 10 bytes at +20 before version 26, ending at prenote status +30. From 26 it is 25 bytes at
	''' +51, ending at +76.
	''' </summary>
	Public Property DirDepRoutingNumber(ByVal Index As Short) As String
		Get
			Dim idx As Short = GetFieldIndex(1, 4, Index)
			If (m_FileVersion < 26) Then
				Return GetString(m_FileNumber, (ofsDirDep + ((idx - 1) * ddRecordSize)) + ddRoutingNumber, 10)
			Else
				Return GetString(m_FileNumber, (ofsDirDep + ((idx - 1) * ddRecordSize)) + ddRoutingNumber, 25)
			End If
		End Get
		Set(ByVal value As String)
			Dim idx As Short = GetFieldIndex(1, 4, Index)
			If (m_FileVersion < 26) Then
				SetString(m_FileNumber, (ofsDirDep + ((idx - 1) * ddRecordSize)) + ddRoutingNumber, value, 10)
			Else
				SetString(m_FileNumber, (ofsDirDep + ((idx - 1) * ddRecordSize)) + ddRoutingNumber, value, 25)
			End If
		End Set
	End Property

	''' <summary>
	''' Division, Location and Department are 51-byte slots one after another (2106, 2157, 2208 at
	''' version 26). All three are -1 below version 17.
	''' </summary>
	Public Property Division() As String
		Get
			Return GetString(m_FileNumber, ofsDivision, 51)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsDivision, value, 51)
		End Set
	End Property


	''' <summary>
	''' Index1 picks the EE slot, and Index2 (1 to 6, made zero-based) picks one of six adjust
	''' bytes. The slot index is not reduced: below 14 it is taken as 1 to 30, from 14 as 0 to 30,
	''' and multiplied by eeRecordSize directly. For version 16, EEAdjust(2, 3) reads 9199 + 2*61 +
	''' 2 + 51 = 9374.
	''' </summary>
	Public Property EEAdjust(ByVal Index1 As Short, ByVal Index2 As Short) As Byte
		Get
			If (m_FileVersion >= 19) Then
				Return 0
			End If

			Dim idx As Short = 0
			If (m_FileVersion < 14) Then
				idx = GetFieldIndex(1, 30, Index1)
			Else
				idx = GetFieldIndex(0, 30, Index1)
			End If

			Dim adjIdx As Short = GetFieldIndex(1, 6, Index2) - 1
			Return GetByteField(m_FileNumber, (ofsEECalc + (idx * eeRecordSize)) + adjIdx + eeOfsAdjust)
		End Get
		Set(ByVal value As Byte)
			If (m_FileVersion >= 19) Then
				Return
			End If

			Dim idx As Short = 0
			If (m_FileVersion < 14) Then
				idx = GetFieldIndex(1, 30, Index1)
			Else
				idx = GetFieldIndex(0, 30, Index1)
			End If

			Dim adjIdx As Short = GetFieldIndex(1, 6, Index2) - 1
			SetByteField(m_FileNumber, (ofsEECalc + (idx * eeRecordSize)) + adjIdx + eeOfsAdjust, value)
		End Set
	End Property


	''' <summary>
	''' A slot holds either a fixed amount or a calculation name, chosen by its CalcOn byte. The
	''' getter returns an amount only when that byte is 0. For versions 13 to 18 the amount comes
	''' from eeOfsAmount; earlier layouts have no amount field (eeOfsAmount is -1), so it is read
	''' from the bytes of the name field. When the byte is nonzero, or from version 19, the result
	''' is 0.
	''' </summary>
	Public Property EEAmount(ByVal Index As Short) As Double
		Get
			Dim idx As Short = 0
			If (m_FileVersion < 14) Then
				idx = GetFieldIndex(1, 30, Index)
			Else
				idx = GetFieldIndex(0, 30, Index)
			End If

			' Version 16 slot 4: CalcOn is at 9199 + 244 + 5 = 9448 and the amount at 9199 + 244 +
			' 37 = 9480.
			If GetByteField(m_FileNumber, (ofsEECalc + (idx * eeRecordSize)) + eeOfsCalcOn) = 0 Then
				If (m_FileVersion >= 19) Then
					Return 0
				ElseIf (m_FileVersion >= 13) Then
					Return GetNumeric(m_FileNumber, (ofsEECalc + (idx * eeRecordSize)) + eeOfsAmount)
				Else
					Return GetNumeric(m_FileNumber, (ofsEECalc + (idx * eeRecordSize)) + eeOfsCalcName)
				End If
			End If

			Return 0
		End Get
		Set(ByVal value As Double)
			If (m_FileVersion >= 19) Then
				Return
			End If

			Dim idx As Short = 0
			If (m_FileVersion < 14) Then
				idx = GetFieldIndex(1, 30, Index)
			Else
				idx = GetFieldIndex(0, 30, Index)
			End If

			If (m_FileVersion >= 13) Then
				SetNumeric(m_FileNumber, (ofsEECalc + (idx * eeRecordSize)) + eeOfsAmount, value)
			Else
				SetNumeric(m_FileNumber, (ofsEECalc + (idx * eeRecordSize)) + eeOfsCalcName, value)
			End If

		End Set
	End Property


	''' <summary>
	''' The getter returns the name only when the CalcOn byte is exactly 1, and otherwise an empty
	''' string. The setter likewise writes only when the byte is 1, so a name is stored only after
	''' CalcOn reads 1. The name slot is 31 bytes from version 16 and 16 before, matching the gaps
	''' 37 - 6 and 22 - 6 up to eeOfsAmount.
	''' </summary>
	Public Property EECalcName(ByVal Index As Short) As String
		Get
			If (m_FileVersion >= 19) Then
				Return String.Empty.ToString
			End If

			Dim idx As Short = 0
			If (m_FileVersion < 14) Then
				idx = GetFieldIndex(1, 30, Index)
			Else
				idx = GetFieldIndex(0, 30, Index)
			End If

			If GetByteField(m_FileNumber, (ofsEECalc + (idx * eeRecordSize)) + eeOfsCalcOn) = 1 Then
				Dim nameLen As Short = 0
				If (m_FileVersion >= 16) Then
					nameLen = 31
				Else
					nameLen = 16
				End If
				Return GetString(m_FileNumber, (ofsEECalc + (idx * eeRecordSize)) + eeOfsCalcName, nameLen)
			Else
				Return String.Empty.ToString
			End If
		End Get
		Set(ByVal value As String)
			If (m_FileVersion >= 19) Then
				Return
			End If

			Dim idx As Short = 0
			If (m_FileVersion < 14) Then
				idx = GetFieldIndex(1, 30, Index)
			Else
				idx = GetFieldIndex(0, 30, Index)
			End If

			Dim nameLen As Short = 0
			If (m_FileVersion >= 16) Then
				nameLen = 31
			Else
				nameLen = 16
			End If

			If (GetByteField(m_FileNumber, (ofsEECalc + (idx * eeRecordSize)) + eeOfsCalcOn) = 1) Then
				SetString(m_FileNumber, (ofsEECalc + (idx * eeRecordSize)) + eeOfsCalcName, value, nameLen)
			End If
		End Set
	End Property

	''' <summary>
	''' Reads and writes the CalcOn byte that EEAmount and EECalcName use to choose between amount
	''' and name. EEAmount tests it for 0, and EECalcName tests it for 1.
	''' </summary>
	Public Property EECalcOn(ByVal Index As Short) As Boolean
		Get
			If (m_FileVersion >= 19) Then
				Return False
			End If

			Dim idx As Short = 0
			If (m_FileVersion < 14) Then
				idx = GetFieldIndex(1, 30, Index)
			Else
				idx = GetFieldIndex(0, 30, Index)
			End If

			Return GetBooleanField(m_FileNumber, (ofsEECalc + (idx * eeRecordSize)) + eeOfsCalcOn)
		End Get
		Set(ByVal value As Boolean)
			If (m_FileVersion >= 19) Then
				Return
			End If

			Dim idx As Short = 0
			If (m_FileVersion < 14) Then
				idx = GetFieldIndex(1, 30, Index)
			Else
				idx = GetFieldIndex(0, 30, Index)
			End If

			SetBooleanField(m_FileNumber, (ofsEECalc + (idx * eeRecordSize)) + eeOfsCalcOn, value)
		End Set
	End Property


	''' <summary>
	''' A four-byte Integer at +1 of the slot from version 11. Below 11 eeOfsGLAccountIndex is -1,
	''' and the version test returns 0 instead. The slot index switches from 1-based to 0-based at
	''' version 14, as in the other EE properties.
	''' </summary>
	Public Property EEGLAccountIndex(ByVal Index As Short) As Integer
		Get
			If (m_FileVersion >= 19) Then
				Return 0
			End If

			Dim idx As Short = 0
			If (m_FileVersion < 14) Then
				idx = GetFieldIndex(1, 30, Index)
			Else
				idx = GetFieldIndex(0, 30, Index)
			End If

			If (m_FileVersion >= 11) Then
				Return GetIntegerField(m_FileNumber, (ofsEECalc + (idx * eeRecordSize)) + eeOfsGLAccountIndex)
			End If

			Return 0
		End Get
		Set(ByVal value As Integer)
			If (m_FileVersion >= 19) Then
				Return
			End If

			Dim idx As Short = 0
			If (m_FileVersion < 14) Then
				idx = GetFieldIndex(1, 30, Index)
			Else
				idx = GetFieldIndex(0, 30, Index)
			End If

			If (m_FileVersion >= 11) Then
				SetIntegerField(m_FileNumber, (ofsEECalc + (idx * eeRecordSize)) + eeOfsGLAccountIndex, value)
			End If
		End Set
	End Property

	''' <summary>
	''' An Integer in the slot's last four bytes (57 to 61 at version 16). It is read and written
	''' only for versions 11 to 18.
	''' </summary>
	Public Property EEUnused(ByVal Index As Short) As Integer
		Get
			If (m_FileVersion >= 19) Then
				Return 0
			End If

			Dim idx As Short = 0
			If (m_FileVersion < 14) Then
				idx = GetFieldIndex(1, 30, Index)
			Else
				idx = GetFieldIndex(0, 30, Index)
			End If

			If (m_FileVersion >= 11) Then
				Return GetIntegerField(m_FileNumber, (ofsEECalc + (idx * eeRecordSize)) + eeOfsUnused)
			End If

			Return 0
		End Get
		Set(ByVal value As Integer)
			If (m_FileVersion >= 19) Then
				Return
			End If

			Dim idx As Short = 0
			If (m_FileVersion < 14) Then
				idx = GetFieldIndex(1, 30, Index)
			Else
				idx = GetFieldIndex(0, 30, Index)
			End If

			If (m_FileVersion >= 11) Then
				SetIntegerField(m_FileNumber, (ofsEECalc + (idx * eeRecordSize)) + eeOfsUnused, value)
			End If
		End Set
	End Property

	''' <summary>
	''' A flag byte at offset 0 of the slot in every layout. The getter reads it for any version
	''' below 19, while the setter writes only from version 11.
	''' </summary>
	Public Property EEUseCustom(ByVal Index As Short) As Boolean
		Get
			If (m_FileVersion >= 19) Then
				Return False
			End If

			Dim idx As Short = 0
			If (m_FileVersion < 14) Then
				idx = GetFieldIndex(1, 30, Index)
			Else
				idx = GetFieldIndex(0, 30, Index)
			End If

			Return GetBooleanField(m_FileNumber, (ofsEECalc + (idx * eeRecordSize)) + eeOfsUseCustom)
		End Get
		Set(ByVal value As Boolean)
			If (m_FileVersion >= 19) Then
				Return
			End If

			Dim idx As Short = 0
			If (m_FileVersion < 14) Then
				idx = GetFieldIndex(1, 30, Index)
			Else
				idx = GetFieldIndex(0, 30, Index)
			End If

			If (m_FileVersion >= 11) Then
				SetBooleanField(m_FileNumber, (ofsEECalc + (idx * eeRecordSize)) + eeOfsUseCustom, value)
			End If
		End Set
	End Property


	''' <summary>
	''' 65 bytes: at version 26, EMail 862 + 65 = 927, which is DirectDepositActive. Below version 9
	''' the offset is -1.
	''' </summary>
	Public Property EMail() As String
		Get
			Return GetString(m_FileNumber, ofsEMail, 65)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsEMail, value, 65)
		End Set
	End Property

	''' <summary>
	''' 65 bytes from version 17, ending at EthnicOrigin (1883 + 65 = 1948 at version 26).
	''' </summary>
	Public Property EMailHome() As String
		Get
			Return GetString(m_FileNumber, ofsEMailHome, 65)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsEMailHome, value, 65)
		End Set
	End Property


	''' <summary>
	''' 16 bytes, followed by the 16-byte relationship and two 21-byte phone slots (1952, 1968,
	''' 1984, 2005 at version 26).
	''' </summary>
	Public Property EmergencyName() As String
		Get
			Return GetString(m_FileNumber, ofsEmergencyName, 16)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsEmergencyName, value, 16)
		End Set
	End Property


	Public Property EmergencyPhone1() As String
		Get
			Return GetString(m_FileNumber, ofsEmergencyPhone1, 21)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsEmergencyPhone1, value, 21)
		End Set
	End Property


	Public Property EmergencyPhone2() As String
		Get
			Return GetString(m_FileNumber, ofsEmergencyPhone2, 21)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsEmergencyPhone2, value, 21)
		End Set
	End Property


	Public Property EmergencyRelationship() As String
		Get
			Return GetString(m_FileNumber, ofsEmergencyRelationship, 16)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsEmergencyRelationship, value, 16)
		End Set
	End Property

	''' <summary>
	''' The first field of the record, at offset 0 in every layout, 21 bytes wide.
	''' </summary>
	Public Property EmployeeID() As String
		Get
			Return GetString(m_FileNumber, ofsEmployeeID, 21)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsEmployeeID, value, 21)
		End Set
	End Property


	''' <summary>
	''' 16 bytes, placed from version 10 (at 9615 there) and -1 before it.
	''' </summary>
	Public Property EmployeeFirstName() As String
		Get
			Return GetString(m_FileNumber, ofsFirstName, 16)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsFirstName, value, 16)
		End Set
	End Property


	''' <summary>
	''' 21 bytes, directly after the direct-deposit block: 928 + 4*122 = 1416 at version 26.
	''' </summary>
	Public Property EmployeeLastName() As String
		Get
			Return GetString(m_FileNumber, ofsLastName, 21)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsLastName, value, 21)
		End Set
	End Property

	''' <summary>
	''' Two bytes: 1453 + 2 = 1455, which is LastUpdateCounter, at version 26.
	''' </summary>
	Public Property EmployeeMiddleInitial() As String
		Get
			Return GetString(m_FileNumber, ofsMiddleInitial, 2)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsMiddleInitial, value, 2)
		End Set
	End Property


	''' <summary>
	''' Reads the same slot as Name, using the width nameLength that BucketOffsets sets per version.
	''' </summary>
	Public Property EmployeeName() As String
		Get
			Return GetString(m_FileNumber, ofsName, nameLength)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsName, value, nameLength)
		End Set
	End Property


	''' <summary>
	''' 5 bytes from version 16, ending at BirthDate (1459 + 5 = 1464 at version 26).
	''' </summary>
	Public Property EmployeeSuffix() As String
		Get
			Return GetString(m_FileNumber, ofsSuffix, 5)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsSuffix, value, 5)
		End Set
	End Property

	''' <summary>
	''' 9 bytes, ending at the first custom field (268 + 9 = 277 at version 26).
	''' </summary>
	Public Property EmployeeType() As String
		Get
			Return GetString(m_FileNumber, ofsEmployeeType, 9)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsEmployeeType, value, 9)
		End Set
	End Property

	Public Property EmploymentStatus() As Short
		Get
			Return GetShortField(m_FileNumber, ofsEmploymentStatus)
		End Get
		Set(ByVal value As Short)
			SetShortField(m_FileNumber, ofsEmploymentStatus, value)
		End Set
	End Property

	''' <summary>
	''' Gated by version 28 rather than by its offset. The 26 to 27 layout assigns 1, and older
	''' branches of BucketOffsets do not set it, so the test is what keeps reads and writes away
	''' from those bytes. From 28 it is 16 bytes at 2358, ending at SyncSageHR 2374. Below 28 the
	''' getter returns Nothing.
	''' </summary>
	Public Property ERMID() As String
		Get
			If (m_FileVersion >= 28) Then
				Return GetString(m_FileNumber, ofsERMID, 16)
			End If

			Return Nothing
		End Get
		Set(ByVal value As String)
			If (m_FileVersion >= 28) Then
				SetString(m_FileNumber, ofsERMID, value, 16)
			End If
		End Set
	End Property


	''' <summary>
	''' Unlike EE, ER slots are always numbered 1 to 10 and made zero-based. ERAdjust(1, 1) at
	''' version 16 is 11090 + 0 + 0 + 51 = 11141.
	''' </summary>
	Public Property ERAdjust(ByVal Index1 As Short, ByVal Index2 As Short) As Byte
		Get
			If (m_FileVersion >= 19) Then
				Return 0
			End If

			Dim idx As Short = 0
			idx = GetFieldIndex(1, 10, Index1) - 1
			Dim adjIdx As Short = GetFieldIndex(1, 6, Index2) - 1
			Return GetByteField(m_FileNumber, (ofsERCalc + (idx * erRecordSize)) + adjIdx + erOfsAdjust)
		End Get
		Set(ByVal value As Byte)
			If (m_FileVersion >= 19) Then
				Return
			End If

			Dim idx As Short = 0
			idx = GetFieldIndex(1, 10, Index1) - 1
			Dim adjIdx As Short = GetFieldIndex(1, 6, Index2) - 1
			SetByteField(m_FileNumber, (ofsERCalc + (idx * erRecordSize)) + adjIdx + erOfsAdjust, value)
		End Set
	End Property


	''' <summary>
	''' Reads and writes the name whatever the CalcOn byte holds, unlike EECalcName. The slot is 31
	''' bytes from version 16 and 16 bytes before.
	''' </summary>
	Public Property ERCalcName(ByVal Index As Short) As String
		Get
			If (m_FileVersion >= 19) Then
				Return String.Empty.ToString
			End If

			Dim idx As Short = 0
			idx = GetFieldIndex(1, 10, Index) - 1
			Dim nameLen As Short = 0
			If (m_FileVersion >= 16) Then
				nameLen = 31
			Else
				nameLen = 16
			End If

			Return GetString(m_FileNumber, (ofsERCalc + (idx * erRecordSize)) + erOfsCalcName, nameLen)
		End Get
		Set(ByVal value As String)
			If (m_FileVersion >= 19) Then
				Return
			End If

			Dim idx As Short = 0
			idx = GetFieldIndex(1, 10, Index) - 1

			Dim nameLen As Short = 0
			If (m_FileVersion >= 16) Then
				nameLen = 31
			Else
				nameLen = 16
			End If

			SetString(m_FileNumber, (ofsERCalc + (idx * erRecordSize)) + erOfsCalcName, value, nameLen)
		End Set
	End Property


	Public Property ERCalcOn(ByVal Index As Short) As Boolean
		Get
			If (m_FileVersion >= 19) Then
				Return False
			End If

			Dim idx As Short = 0
			idx = GetFieldIndex(1, 10, Index) - 1

			Return GetBooleanField(m_FileNumber, (ofsERCalc + (idx * erRecordSize)) + erOfsCalcOn)
		End Get
		Set(ByVal value As Boolean)
			If (m_FileVersion >= 19) Then
				Return
			End If

			Dim idx As Short = 0
			idx = GetFieldIndex(1, 10, Index) - 1

			SetBooleanField(m_FileNumber, (ofsERCalc + (idx * erRecordSize)) + erOfsCalcOn, value)
		End Set
	End Property


	''' <summary>
	''' An Integer at +57 in the version 16 slot, +42 for 13 to 15 and +28 for 11 to 12. The version
	''' 11 test skips the older layout.
	''' </summary>
	Public Property ERExpenseAccountIndex(ByVal Index As Short) As Integer
		Get
			If (m_FileVersion >= 19) Then
				Return 0
			End If

			Dim idx As Short = 0
			idx = GetFieldIndex(1, 10, Index) - 1
			If (m_FileVersion >= 11) Then
				Return GetIntegerField(m_FileNumber, (ofsERCalc + (idx * erRecordSize)) + erOfsExpenseAccountIndex)
			End If

			Return 0
		End Get
		Set(ByVal value As Integer)
			If (m_FileVersion >= 19) Then
				Return
			End If

			Dim idx As Short = 0
			idx = GetFieldIndex(1, 10, Index) - 1
			If (m_FileVersion >= 11) Then
				SetIntegerField(m_FileNumber, (ofsERCalc + (idx * erRecordSize)) + erOfsExpenseAccountIndex, value)
			End If
		End Set
	End Property

	''' <summary>
	''' Sits at +1, mirroring the EE GL index. Below version 11 the offset is -1, hence the version
	''' test.
	''' </summary>
	Public Property ERLiabilityAccountIndex(ByVal Index As Short) As Integer
		Get
			If (m_FileVersion >= 19) Then
				Return 0
			End If

			Dim idx As Short = 0
			idx = GetFieldIndex(1, 10, Index) - 1
			If (m_FileVersion >= 11) Then
				Return GetIntegerField(m_FileNumber, (ofsERCalc + (idx * erRecordSize)) + erOfsLiabilityAccountIndex)
			End If

			Return 0
		End Get
		Set(ByVal value As Integer)
			If (m_FileVersion >= 19) Then
				Return
			End If

			Dim idx As Short = 0
			idx = GetFieldIndex(1, 10, Index) - 1
			If (m_FileVersion >= 11) Then
				SetIntegerField(m_FileNumber, (ofsERCalc + (idx * erRecordSize)) + erOfsLiabilityAccountIndex, value)
			End If
		End Set
	End Property

	Public Property ERUseCustom(ByVal Index As Short) As Boolean
		Get
			If (m_FileVersion >= 19) Then
				Return False
			End If

			Dim idx As Short = 0
			idx = GetFieldIndex(1, 10, Index) - 1
			Return GetBooleanField(m_FileNumber, (ofsERCalc + (idx * erRecordSize)) + erOfsUseCustom)
		End Get
		Set(ByVal value As Boolean)
			If (m_FileVersion >= 19) Then
				Return
			End If

			Dim idx As Short = 0
			idx = GetFieldIndex(1, 10, Index) - 1
			SetBooleanField(m_FileNumber, (ofsERCalc + (idx * erRecordSize)) + erOfsUseCustom, value)
		End Set
	End Property

	Public Property EthnicOrigin() As Short
		Get
			Return GetShortField(m_FileNumber, ofsEthnicOrigin)
		End Get
		Set(ByVal value As Short)
			SetShortField(m_FileNumber, ofsEthnicOrigin, value)
		End Set
	End Property


	''' <summary>
	''' The eTime fields are fixed-width strings placed in every layout: EmpID 8, BadgeNum 10, Dept
	''' 21, then PayClass, HomeTimeClock and Profile at 16 each. At version 26 that is 645, 653,
	''' 663, 684, 700 and 716, with SpecialAllowance1 at 732.
	''' </summary>
	Public Property eTimeBadgeNum() As String
		Get
			Return GetString(m_FileNumber, ofsETimeBadgeNum, 10)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsETimeBadgeNum, value, 10)
		End Set
	End Property


	Public Property eTimeDept() As String
		Get
			Return GetString(m_FileNumber, ofsETimeDept, 21)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsETimeDept, value, 21)
		End Set
	End Property

	Public Property eTimeEmpID() As String
		Get
			Return GetString(m_FileNumber, ofsETimeEmpID, 8)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsETimeEmpID, value, 8)
		End Set
	End Property


	Public Property eTimeHomeTimeClock() As String
		Get
			Return GetString(m_FileNumber, ofsETimeHomeTimeClock, 16)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsETimeHomeTimeClock, value, 16)
		End Set
	End Property

	Public Property eTimePayClass() As String
		Get
			Return GetString(m_FileNumber, ofsETimePayClass, 16)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsETimePayClass, value, 16)
		End Set
	End Property

	Public Property eTimeProfile() As String
		Get
			Return GetString(m_FileNumber, ofsETimeProfile, 16)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsETimeProfile, value, 16)
		End Set
	End Property


	''' <summary>
	''' amountSize wide, like every Extra* amount. At version 26, Extra401k at 742 is followed by
	''' ExtraSpecial1 to 5 at 762, 782, 802, 822 and 842.
	''' </summary>
	Public Property Extra401k() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsExtra401k)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsExtra401k, value)
		End Set
	End Property


	Public Property Extra403b() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsExtra403b)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsExtra403b, value)
		End Set
	End Property


	Public Property Extra408k() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsExtra408k)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsExtra408k, value)
		End Set
	End Property


	Public Property Extra457b() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsExtra457b)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsExtra457b, value)
		End Set
	End Property


	Public Property ExtraADOPTFSA() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsExtraADOPTFSA)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsExtraADOPTFSA, value)
		End Set
	End Property

	Public Property ExtraDEPFSA() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsExtraDEPFSA)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsExtraDEPFSA, value)
		End Set
	End Property


	Public Property ExtraDEPJOINTFSA() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsExtraDEPJOINTFSA)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsExtraDEPJOINTFSA, value)
		End Set
	End Property


	Public Property ExtraIRA() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsExtraIRA)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsExtraIRA, value)
		End Set
	End Property


	Public Property ExtraMEDFSA() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsExtraMEDFSA)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsExtraMEDFSA, value)
		End Set
	End Property


	Public Property ExtraR401k() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsExtraR401k)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsExtraR401k, value)
		End Set
	End Property


	Public Property ExtraR403b() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsExtraR403b)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsExtraR403b, value)
		End Set
	End Property


	Public Property ExtraRIRA() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsExtraRIRA)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsExtraRIRA, value)
		End Set
	End Property


	Public Property ExtraSIMPLE() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsExtraSIMPLE)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsExtraSIMPLE, value)
		End Set
	End Property


	Public Property ExtraSpecial1() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsExtraSpecial1)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsExtraSpecial1, value)
		End Set
	End Property


	Public Property ExtraSpecial2() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsExtraSpecial2)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsExtraSpecial2, value)
		End Set
	End Property


	''' <summary>
	''' Only version 26 layouts place ExtraSpecial3 to 5. For earlier versions the offset is -1, and
	''' there is no version test here.
	''' </summary>
	Public Property ExtraSpecial3() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsExtraSpecial3)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsExtraSpecial3, value)
		End Set
	End Property


	Public Property ExtraSpecial4() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsExtraSpecial4)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsExtraSpecial4, value)
		End Set
	End Property


	Public Property ExtraSpecial5() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsExtraSpecial5)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsExtraSpecial5, value)
		End Set
	End Property

	''' <summary>
	''' Four-byte Integers: ExtVacAccrualMethod at 1685 and ExtSickAccrualMethod at 1689, followed
	''' by ExtraMEDFSA at 1693, at version 26.
	''' </summary>
	Public Property ExtSickAccrualMethod() As Integer
		Get
			Return GetIntegerField(m_FileNumber, ofsExtSickAccrualMethod)
		End Get
		Set(ByVal value As Integer)
			SetIntegerField(m_FileNumber, ofsExtSickAccrualMethod, value)
		End Set
	End Property


	Public Property ExtVacAccrualMethod() As Integer
		Get
			Return GetIntegerField(m_FileNumber, ofsExtVacAccrualMethod)
		End Get
		Set(ByVal value As Integer)
			SetIntegerField(m_FileNumber, ofsExtVacAccrualMethod, value)
		End Set
	End Property


	''' <summary>
	''' Filing statuses and allowances are consecutive Shorts: state, local and federal statuses,
	''' then federal, state and local allowances, from 498 to 508 in steps of 2 at version 26.
	''' </summary>
	Public Property FederalAllowances() As Short
		Get
			Return GetShortField(m_FileNumber, ofsFederalAllowances)
		End Get
		Set(ByVal value As Short)
			SetShortField(m_FileNumber, ofsFederalAllowances, value)
		End Set
	End Property


	''' <summary>
	''' From version 26.1, three 20-byte amounts follow FedUseHigherWH: dependents at 2294, other
	''' income at 2314 and deductions at 2334. They are -1 otherwise.
	''' </summary>
	Public Property FedDependentAmt() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsFedDependentAmt)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsFedDependentAmt, value)
		End Set
	End Property

	Public Property FedDeductionAmt() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsFedDeductionAmt)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsFedDeductionAmt, value)
		End Set
	End Property


	Public Property FedOtherIncomeAmt() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsFedOtherIncomeAmt)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsFedOtherIncomeAmt, value)
		End Set
	End Property


	''' <summary>
	''' One byte at 2293, between the four-byte LocalDependents at 2289 and FedDependentAmt at 2294.
	''' It is -1 before 26.1.
	''' </summary>
	Public Property FedUseHigherWH() As Boolean
		Get
			Return GetBooleanField(m_FileNumber, ofsFedUseHigherWH)
		End Get
		Set(ByVal value As Boolean)
			SetBooleanField(m_FileNumber, ofsFedUseHigherWH, value)
		End Set
	End Property

	Public Property FederalFilingStatus() As Short
		Get
			Return GetShortField(m_FileNumber, ofsFederalFilingStatus)
		End Get
		Set(ByVal value As Short)
			SetShortField(m_FileNumber, ofsFederalFilingStatus, value)
		End Set
	End Property


	''' <summary>
	''' Maps a filing status code from 0 to 15 to a string from StringResolver, with one resource id
	''' per code. Any other code, including negative ones, gives an empty string. The code is a
	''' parameter, and the record is not read.
	''' </summary>
	Public ReadOnly Property FilingStatusDescription(ByVal FilingStatusCode As Short) As String
		Get
			Select Case FilingStatusCode
				Case 0
					Return StringResolver.GetString(1733383339)
				Case 1
					Return StringResolver.GetString(1733383350)
				Case 2
					Return StringResolver.GetString(1733383300)
				Case 3
					Return StringResolver.GetString(1733383320)
				Case 4
					Return StringResolver.GetString(1733383405)
				Case 5
					Return StringResolver.GetString(1733383363)
				Case 6
					Return StringResolver.GetString(1733383386)
				Case 7
					Return StringResolver.GetString(1733383223)
				Case 8
					Return StringResolver.GetString(1733383183)
				Case 9
					Return StringResolver.GetString(1733383199)
				Case 10
					Return StringResolver.GetString(1733383279)
				Case 11
					Return StringResolver.GetString(1733383295)
				Case 12
					Return StringResolver.GetString(1733383247)
				Case 13
					Return StringResolver.GetString(1733383263)
				Case 14
					Return StringResolver.GetString(1733383599)
				Case 15
					Return StringResolver.GetString(1733383615)
				Case Else
					Return String.Empty
			End Select

		End Get
	End Property

	Public Property Gender() As Short
		Get
			Return GetShortField(m_FileNumber, ofsGender)
		End Get
		Set(ByVal value As Short)
			SetShortField(m_FileNumber, ofsGender, value)
		End Set
	End Property


	''' <summary>
	''' A 16-byte GUID exchanged as a String. It sits at 25 from version 11, at 9578 for version 10,
	''' and is -1 before that.
	''' </summary>
	Public Property GUID() As String
		Get
			Return GetGUID(m_FileNumber, ofsGUID)
		End Get
		Set(ByVal value As String)
			SetGUID(m_FileNumber, ofsGUID, value)
		End Set
	End Property

	Public Property HourlyBillingRate() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsHourlyBillingRate)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsHourlyBillingRate, value)
		End Set
	End Property


	Public Property HoursPerPayPeriod() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsHoursPerPayPeriod)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsHoursPerPayPeriod, value)
		End Set
	End Property


	Public Property I9VerificationDate() As Date
		Get
			Return GetDateVal(m_FileNumber, ofsI9VerificationDate)
		End Get
		Set(ByVal value As Date)
			SetDateVal(m_FileNumber, ofsI9VerificationDate, value)
		End Set
	End Property

	Public Property I9VerificationStatus() As Short
		Get
			Return GetShortField(m_FileNumber, ofsI9VerificationStatus)
		End Get
		Set(ByVal value As Short)
			SetShortField(m_FileNumber, ofsI9VerificationStatus, value)
		End Set
	End Property


	Public Property Inactive() As Boolean
		Get
			Return GetBooleanField(m_FileNumber, ofsInactive)
		End Get
		Set(ByVal value As Boolean)
			SetBooleanField(m_FileNumber, ofsInactive, value)
		End Set
	End Property

	''' <summary>
	''' An Integer at 21 from version 11, placed between EmployeeID and GUID. Older layouts set it
	''' to -1.
	''' </summary>
	Public Property Index() As Integer
		Get
			Return GetIntegerField(m_FileNumber, ofsIndex)
		End Get
		Set(ByVal value As Integer)
			SetIntegerField(m_FileNumber, ofsIndex, value)
		End Set
	End Property

	Public Property IsEmployee() As Boolean
		Get
			Return GetBooleanField(m_FileNumber, ofsIsEmployee)
		End Get
		Set(ByVal value As Boolean)
			SetBooleanField(m_FileNumber, ofsIsEmployee, value)
		End Set
	End Property

	Public Property IsMedInsAvail() As Boolean
		Get
			Return GetBooleanField(m_FileNumber, ofsIsMedInsAvail)
		End Get
		Set(ByVal value As Boolean)
			SetBooleanField(m_FileNumber, ofsIsMedInsAvail, value)
		End Set
	End Property


	Public Property IsW2ViaEmail() As Boolean
		Get
			Return GetBooleanField(m_FileNumber, ofsIsW2ViaEmail)
		End Get
		Set(ByVal value As Boolean)
			SetBooleanField(m_FileNumber, ofsIsW2ViaEmail, value)
		End Set
	End Property

	''' <summary>
	''' 21 bytes, after the 41-byte JobTitle (2028 + 41 = 2069 at version 26).
	''' </summary>
	Public Property JobCode() As String
		Get
			Return GetString(m_FileNumber, ofsJobCode, 21)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsJobCode, value, 21)
		End Set
	End Property


	Public Property JobTitle() As String
		Get
			Return GetString(m_FileNumber, ofsJobTitle, 41)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsJobTitle, value, 41)
		End Set
	End Property


	Public Property LastSickAccrualDate() As Date
		Get
			Return GetDateVal(m_FileNumber, ofsLastSickAccrualDate)
		End Get
		Set(ByVal value As Date)
			SetDateVal(m_FileNumber, ofsLastSickAccrualDate, value)
		End Set
	End Property

	''' <summary>
	''' A four-byte Integer from version 14 (at 12042 there; at 1455 from version 26, ending at
	''' Suffix 1459). It is -1 below 14.
	''' </summary>
	Public Property LastUpdateCounter() As Integer
		Get
			Return GetIntegerField(m_FileNumber, ofsLastUpdateCounter)
		End Get
		Set(ByVal value As Integer)
			SetIntegerField(m_FileNumber, ofsLastUpdateCounter, value)
		End Set
	End Property


	Public Property LastVacAccrualDate() As Date
		Get
			Return GetDateVal(m_FileNumber, ofsLastVacAccrualDate)
		End Get
		Set(ByVal value As Date)
			SetDateVal(m_FileNumber, ofsLastVacAccrualDate, value)
		End Set
	End Property

	Public Property LocalAllowances() As Short
		Get
			Return GetShortField(m_FileNumber, ofsLocalAllowances)
		End Get
		Set(ByVal value As Short)
			SetShortField(m_FileNumber, ofsLocalAllowances, value)
		End Set
	End Property


	''' <summary>
	''' An Integer at 2289 from version 26.1, after StateDependents at 2285. It is -1 otherwise.
	''' </summary>
	Public Property LocalDependents() As Integer
		Get
			Return GetIntegerField(m_FileNumber, ofsLocalDependents)
		End Get
		Set(ByVal value As Integer)
			SetIntegerField(m_FileNumber, ofsLocalDependents, value)
		End Set
	End Property


	Public Property LocalFilingStatus() As Short
		Get
			Return GetShortField(m_FileNumber, ofsLocalFilingStatus)
		End Get
		Set(ByVal value As Short)
			SetShortField(m_FileNumber, ofsLocalFilingStatus, value)
		End Set
	End Property


	Public Property Location() As String
		Get
			Return GetString(m_FileNumber, ofsLocation, 51)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsLocation, value, 51)
		End Set
	End Property


	Public Property MaritalStatus() As Short
		Get
			Return GetShortField(m_FileNumber, ofsMaritalStatus)
		End Get
		Set(ByVal value As Short)
			SetShortField(m_FileNumber, ofsMaritalStatus, value)
		End Set
	End Property


	''' <summary>
	''' Same bytes and same nameLength width as EmployeeName.
	''' </summary>
	Public Property Name() As String
		Get
			Return GetString(m_FileNumber, ofsName, nameLength)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsName, value, nameLength)
		End Set
	End Property

	Public Property NextReviewDate() As Date
		Get
			Return GetDateVal(m_FileNumber, ofsNextReviewDate)
		End Get
		Set(ByVal value As Date)
			SetDateVal(m_FileNumber, ofsNextReviewDate, value)
		End Set
	End Property


	Public Property Nickname() As String
		Get
			Return GetString(m_FileNumber, ofsNickname, 16)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsNickname, value, 16)
		End Set
	End Property


	''' <summary>
	''' A Byte read from a slot the layouts space two bytes wide (483 to Deferred at 485 at version
	''' 26).
	''' </summary>
	Public Property PayFrequency() As Byte
		Get
			Return GetByteField(m_FileNumber, ofsPayFrequency)
		End Get
		Set(ByVal value As Byte)
			SetByteField(m_FileNumber, ofsPayFrequency, value)
		End Set
	End Property


	''' <summary>
	''' Codes 0 to 4 map to StringResolver ids; anything else gives an empty string.
	''' </summary>
	Public ReadOnly Property PayFrequencyDescription(ByVal PayFrequency As Byte) As String
		Get
			Select Case PayFrequency
				Case 0
					Return StringResolver.GetString(1733383567)
				Case 1
					Return StringResolver.GetString(1733383578)
				Case 2
					Return StringResolver.GetString(1733383658)
				Case 3
					Return StringResolver.GetString(1733383679)
				Case 4
					Return StringResolver.GetString(1733383629)
				Case Else
					Return String.Empty
			End Select
		End Get
	End Property

	Public Property PayMethod() As Short
		Get
			Return GetShortField(m_FileNumber, ofsPayMethod)
		End Get
		Set(ByVal value As Short)
			SetShortField(m_FileNumber, ofsPayMethod, value)
		End Set
	End Property


	''' <summary>
	''' -1 and 0 resolve the same id, which PayTypeDescription also returns for 0. Codes 1 to 3 have
	''' their own ids, and other values give an empty string.
	''' </summary>
	Public ReadOnly Property PayMethodDescription(ByVal PayMethod As Short) As String
		Get
			Select Case PayMethod
				Case -1
					Return StringResolver.GetString(1733383642)
				Case 0
					Return StringResolver.GetString(1733383642)
				Case 1
					Return StringResolver.GetString(1733383465)
				Case 2
					Return StringResolver.GetString(1733383437)
				Case 3
					Return StringResolver.GetString(1733383532)
				Case Else
					Return String.Empty
			End Select
		End Get
	End Property

	''' <summary>
	''' Index 1 to 20 goes through GetFieldIndex and is reduced by one, so for version 11
	''' PayRateAmount(20) is at 7464 + 19*8 = 7616. From 19 there is no pay-rate block (ofsPayRate
	''' is -1): reads return 0 and writes are ignored.
	''' </summary>
	Public Property PayRateAmount(ByVal Index As Short) As Double
		Get
			Dim idx As Short = GetFieldIndex(1, 20, Index)
			If (m_FileVersion >= 19) Then
				Return 0
			End If

			Return GetNumeric(m_FileNumber, (ofsPayRate + ((idx - 1) * amountSize)))
		End Get
		Set(ByVal value As Double)
			If (m_FileVersion >= 19) Then
				Return
			End If

			Dim idx As Short = GetFieldIndex(1, 20, Index)
			SetNumeric(m_FileNumber, (ofsPayRate + ((idx - 1) * amountSize)), value)
		End Set
	End Property


	''' <summary>
	''' Quarter 0 is the current period, stored at ofsPayrollEE. Quarters 1 to 8 are history blocks
	''' at ofsPayrollHistory + (qtr - 1) * qtrRecordSize, with Index 1 to 30 choosing the amount.
	''' The current block has the same layout and sits one record before the history. At version 16,
	''' PayrollEE(0, 3) is at 441 + 2*12 = 465, and PayrollEE(2, 3) is at 1403 + 12 + 24 + 974 =
	''' 2413.
	''' </summary>
	Public Property PayrollEE(ByVal Quarter As Short, ByVal Index As Short) As Double
		Get
			Dim qtr As Short = GetFieldIndex(0, 8, Quarter)
			Dim idx As Short = GetFieldIndex(1, 30, Index)

			If (m_FileVersion >= 19) Then
				Return 0
			End If

			If (qtr = 0) Then
				Return GetNumeric(m_FileNumber, (ofsPayrollEE + ((idx - 1) * amountSize)))
			Else
				Return GetNumeric(m_FileNumber, (ofsPayrollHistory + qtrEE + ((idx - 1) * amountSize) + ((qtr - 1) * qtrRecordSize)))
			End If
		End Get
		Set(ByVal value As Double)
			If (m_FileVersion >= 19) Then
				Return
			End If

			Dim qtr As Short = GetFieldIndex(0, 8, Quarter)
			Dim idx As Short = GetFieldIndex(1, 30, Index)

			If (qtr = 0) Then
				SetNumeric(m_FileNumber, (ofsPayrollEE + ((idx - 1) * amountSize)), value)
			Else
				SetNumeric(m_FileNumber, (ofsPayrollHistory + qtrEE + ((idx - 1) * amountSize) + ((qtr - 1) * qtrRecordSize)), value)
			End If
		End Set
	End Property

	''' <summary>
	''' Ten ER amounts per block, starting at qtrER. At version 16 the current set starts at 801,
	''' and quarter 1's at 1403 + 372 = 1775.
	''' </summary>
	Public Property PayrollER(ByVal Quarter As Short, ByVal Index As Short) As Double
		Get
			Dim qtr As Short = GetFieldIndex(0, 8, Quarter)
			Dim idx As Short = GetFieldIndex(1, 10, Index)

			If (m_FileVersion >= 19) Then
				Return 0
			End If

			If (qtr = 0) Then
				Return GetNumeric(m_FileNumber, (ofsPayrollER + ((idx - 1) * amountSize)))
			Else
				Return GetNumeric(m_FileNumber, (ofsPayrollHistory + qtrER + ((idx - 1) * amountSize) + ((qtr - 1) * qtrRecordSize)))
			End If
		End Get
		Set(ByVal value As Double)
			If (m_FileVersion >= 19) Then
				Return
			End If

			Dim qtr As Short = GetFieldIndex(0, 8, Quarter)
			Dim idx As Short = GetFieldIndex(1, 10, Index)

			If (qtr = 0) Then
				SetNumeric(m_FileNumber, (ofsPayrollER + ((idx - 1) * amountSize)), value)
			Else
				SetNumeric(m_FileNumber, (ofsPayrollHistory + qtrER + ((idx - 1) * amountSize) + ((qtr - 1) * qtrRecordSize)), value)
			End If

		End Set
	End Property

	''' <summary>
	''' Twenty levels per block. Version 13, quarter 8, level 20 is at 1192 + 494 + 19*12 + 7*974 =
	''' 8732. Its 12 bytes end at that quarter's pay levels, at 8744.
	''' </summary>
	Public Property PayrollHoursLevel(ByVal Quarter As Short, ByVal Index As Short) As Double
		Get
			Dim qtr As Short = GetFieldIndex(0, 8, Quarter)
			Dim idx As Short = GetFieldIndex(1, 20, Index)

			If (m_FileVersion >= 19) Then
				Return 0
			End If

			If (qtr = 0) Then
				Return GetNumeric(m_FileNumber, (ofsPayrollHoursLevel + ((idx - 1) * amountSize)))
			Else
				Return GetNumeric(m_FileNumber, (ofsPayrollHistory + qtrHoursLevel + ((idx - 1) * amountSize) + ((qtr - 1) * qtrRecordSize)))
			End If
		End Get
		Set(ByVal value As Double)
			If (m_FileVersion >= 19) Then
				Return
			End If

			Dim qtr As Short = GetFieldIndex(0, 8, Quarter)
			Dim idx As Short = GetFieldIndex(1, 20, Index)

			If (qtr = 0) Then
				SetNumeric(m_FileNumber, (ofsPayrollHoursLevel + ((idx - 1) * amountSize)), value)
			Else
				SetNumeric(m_FileNumber, (ofsPayrollHistory + qtrHoursLevel + ((idx - 1) * amountSize) + ((qtr - 1) * qtrRecordSize)), value)
			End If
		End Set
	End Property

	''' <summary>
	''' Follows the hours levels in each block: 734 + 240 = 974 closes the version 13 block.
	''' </summary>
	Public Property PayrollPayLevel(ByVal Quarter As Short, ByVal Index As Short) As Double
		Get
			Dim qtr As Short = GetFieldIndex(0, 8, Quarter)
			Dim idx As Short = GetFieldIndex(1, 20, Index)

			If (m_FileVersion >= 19) Then
				Return 0
			End If

			If (qtr = 0) Then
				Return GetNumeric(m_FileNumber, (ofsPayrollPayLevel + ((idx - 1) * amountSize)))
			Else
				Return GetNumeric(m_FileNumber, (ofsPayrollHistory + qtrPayLevel + ((idx - 1) * amountSize) + ((qtr - 1) * qtrRecordSize)))
			End If
		End Get
		Set(ByVal value As Double)
			If (m_FileVersion >= 19) Then
				Return
			End If

			Dim qtr As Short = GetFieldIndex(0, 8, Quarter)
			Dim idx As Short = GetFieldIndex(1, 20, Index)

			If (qtr = 0) Then
				SetNumeric(m_FileNumber, (ofsPayrollPayLevel + ((idx - 1) * amountSize)), value)
			Else
				SetNumeric(m_FileNumber, (ofsPayrollHistory + qtrPayLevel + ((idx - 1) * amountSize) + ((qtr - 1) * qtrRecordSize)), value)
			End If
		End Set
	End Property


	''' <summary>
	''' The first amount of each block (qtrUnused is 0), so quarter 0 reads ofsPayrollUnused itself.
	''' </summary>
	Public Property PayrollUnused(ByVal Quarter As Short) As Double
		Get
			Dim qtr As Short = GetFieldIndex(0, 8, Quarter)

			If (m_FileVersion >= 19) Then
				Return 0
			End If

			If (qtr = 0) Then
				Return GetNumeric(m_FileNumber, ofsPayrollUnused)
			Else
				Return GetNumeric(m_FileNumber, (ofsPayrollHistory + qtrUnused + ((qtr - 1) * qtrRecordSize)))
			End If
		End Get
		Set(ByVal value As Double)
			If (m_FileVersion >= 19) Then
				Return
			End If

			Dim qtr As Short = GetFieldIndex(0, 8, Quarter)

			If (qtr = 0) Then
				SetNumeric(m_FileNumber, ofsPayrollUnused, value)
			Else
				SetNumeric(m_FileNumber, (ofsPayrollHistory + qtrUnused + ((qtr - 1) * qtrRecordSize)), value)
			End If

		End Set
	End Property


	''' <summary>
	''' A Short at qtrWeeks, between the ER amounts and the hours levels: 492 to 494 from version
	''' 13, and 328 to 330 before.
	''' </summary>
	Public Property PayrollWeeks(ByVal Quarter As Short) As Short
		Get
			Dim qtr As Short = GetFieldIndex(0, 8, Quarter)

			If (m_FileVersion >= 19) Then
				Return 0
			End If

			If (qtr = 0) Then
				Return GetShortField(m_FileNumber, ofsPayrollWeeks)
			Else
				Return GetShortField(m_FileNumber, (ofsPayrollHistory + qtrWeeks + ((qtr - 1) * qtrRecordSize)))
			End If
		End Get
		Set(ByVal value As Short)
			If (m_FileVersion >= 19) Then
				Return
			End If

			Dim qtr As Short = GetFieldIndex(0, 8, Quarter)

			If (qtr = 0) Then
				SetShortField(m_FileNumber, ofsPayrollWeeks, value)
			Else
				SetShortField(m_FileNumber, (ofsPayrollHistory + qtrWeeks + ((qtr - 1) * qtrRecordSize)), value)
			End If
		End Set
	End Property

	''' <summary>
	''' A Byte in a two-byte slot (570 to DateHired at 572 at version 26).
	''' </summary>
	Public Property PayType() As Byte
		Get
			Return GetByteField(m_FileNumber, ofsPayType)
		End Get
		Set(ByVal value As Byte)
			SetByteField(m_FileNumber, ofsPayType, value)
		End Set
	End Property


	''' <summary>
	''' Only codes 0 and 1 have text; other values give an empty string.
	''' </summary>
	Public ReadOnly Property PayTypeDescription(ByVal PayType As Byte) As String
		Get
			Select Case PayType
				Case 0
					Return StringResolver.GetString(1733383642)
				Case 1
					Return StringResolver.GetString(1733383501)
				Case Else
					Return String.Empty
			End Select
		End Get
	End Property

	Public Property Pension() As Boolean
		Get
			Return GetBooleanField(m_FileNumber, ofsPension)
		End Get
		Set(ByVal value As Boolean)
			SetBooleanField(m_FileNumber, ofsPension, value)
		End Set
	End Property


	Public Property PhoneMobile() As String
		Get
			Return GetString(m_FileNumber, ofsPhoneMobile, 21)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsPhoneMobile, value, 21)
		End Set
	End Property


	Public Property PhoneWork() As String
		Get
			Return GetString(m_FileNumber, ofsPhoneWork, 21)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsPhoneWork, value, 21)
		End Set
	End Property

	''' <summary>
	''' A 16-byte GUID, placed from version 17 after NextReviewDate's four bytes (2265 + 4 = 2269 at
	''' version 26).
	''' </summary>
	Public Property PhotoGUID() As String
		Get
			Return GetGUID(m_FileNumber, ofsPhotoGUID)
		End Get
		Set(ByVal value As String)
			SetGUID(m_FileNumber, ofsPhotoGUID, value)
		End Set
	End Property


	Public Property RehireDate() As Date
		Get
			Return GetDateVal(m_FileNumber, ofsRehireDate)
		End Get
		Set(ByVal value As Date)
			SetDateVal(m_FileNumber, ofsRehireDate, value)
		End Set
	End Property


	Public Property SalesRep() As Boolean
		Get
			Return GetBooleanField(m_FileNumber, ofsSalesRep)
		End Get
		Set(ByVal value As Boolean)
			SetBooleanField(m_FileNumber, ofsSalesRep, value)
		End Set
	End Property


	Public Property SickAmount() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsSickAmount)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsSickAmount, value)
		End Set
	End Property


	Public Property SickTimeAccrualCap() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsSickTimeAccrualCap)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsSickTimeAccrualCap, value)
		End Set
	End Property

	''' <summary>
	''' 12 bytes before version 26 (202 to Inactive at 214), and 25 bytes from 26 (242 to 267).
	''' </summary>
	Public Property SocialSecurityNumber() As String
		Get
			If (m_FileVersion < 26) Then
				Return GetString(m_FileNumber, ofsSSN, 12)
			Else
				Return GetString(m_FileNumber, ofsSSN, 25)
			End If
		End Get
		Set(ByVal value As String)
			If (m_FileVersion < 26) Then
				SetString(m_FileNumber, ofsSSN, value, 12)
			Else
				SetString(m_FileNumber, ofsSSN, value, 25)
			End If
		End Set
	End Property


	''' <summary>
	''' The special allowances are Shorts two bytes apart. Only version 26 layouts place numbers 3
	''' to 5 (736, 738, 740); earlier versions set them to -1.
	''' </summary>
	Public Property SpecialAllowance1() As Short
		Get
			Return GetShortField(m_FileNumber, ofsSpecialAllowance1)
		End Get
		Set(ByVal value As Short)
			SetShortField(m_FileNumber, ofsSpecialAllowance1, value)
		End Set
	End Property


	Public Property SpecialAllowance2() As Short
		Get
			Return GetShortField(m_FileNumber, ofsSpecialAllowance2)
		End Get
		Set(ByVal value As Short)
			SetShortField(m_FileNumber, ofsSpecialAllowance2, value)
		End Set
	End Property


	Public Property SpecialAllowance3() As Short
		Get
			Return GetShortField(m_FileNumber, ofsSpecialAllowance3)
		End Get
		Set(ByVal value As Short)
			SetShortField(m_FileNumber, ofsSpecialAllowance3, value)
		End Set
	End Property


	Public Property SpecialAllowance4() As Short
		Get
			Return GetShortField(m_FileNumber, ofsSpecialAllowance4)
		End Get
		Set(ByVal value As Short)
			SetShortField(m_FileNumber, ofsSpecialAllowance4, value)
		End Set
	End Property


	Public Property SpecialAllowance5() As Short
		Get
			Return GetShortField(m_FileNumber, ofsSpecialAllowance5)
		End Get
		Set(ByVal value As Short)
			SetShortField(m_FileNumber, ofsSpecialAllowance5, value)
		End Set
	End Property


	Public Property State() As String
		Get
			Return GetString(m_FileNumber, ofsState, 3)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsState, value, 3)
		End Set
	End Property

	Public Property StateAllowances() As Short
		Get
			Return GetShortField(m_FileNumber, ofsStateAllowances)
		End Get
		Set(ByVal value As Short)
			SetShortField(m_FileNumber, ofsStateAllowances, value)
		End Set
	End Property


	''' <summary>
	''' An Integer at 2285 from version 26.1, right after PhotoGUID's 16 bytes. It is -1 otherwise.
	''' </summary>
	Public Property StateDependents() As Integer
		Get
			Return GetIntegerField(m_FileNumber, ofsStateDependents)
		End Get
		Set(ByVal value As Integer)
			SetIntegerField(m_FileNumber, ofsStateDependents, value)
		End Set
	End Property

	Public Property StateFilingStatus() As Short
		Get
			Return GetShortField(m_FileNumber, ofsStateFilingStatus)
		End Get
		Set(ByVal value As Short)
			SetShortField(m_FileNumber, ofsStateFilingStatus, value)
		End Set
	End Property

	''' <summary>
	''' A 16-byte GUID from version 17, ending at Division (2090 + 16 = 2106 at version 26).
	''' </summary>
	Public Property SupervisorGUID() As String
		Get
			Return GetGUID(m_FileNumber, ofsSupervisorGUID)
		End Get
		Set(ByVal value As String)
			SetGUID(m_FileNumber, ofsSupervisorGUID, value)
		End Set
	End Property

	''' <summary>
	''' One byte at 2374 from version 28, and -1 before. The property has no version test of its
	''' own.
	''' </summary>
	Public Property SyncSageHR() As Boolean
		Get
			Return GetBooleanField(m_FileNumber, ofsSyncSageHR)
		End Get
		Set(ByVal value As Boolean)
			SetBooleanField(m_FileNumber, ofsSyncSageHR, value)
		End Set
	End Property

	Public Property Telephone() As String
		Get
			Return GetString(m_FileNumber, ofsTelephone, 21)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsTelephone, value, 21)
		End Set
	End Property


	''' <summary>
	''' Nine one-byte flags in a row from version 16, Uses401k through Uses408k (1636 to 1644 at
	''' version 26), followed by VacationAmount at 1645. All nine are -1 below 16.
	''' </summary>
	Public Property Uses401k() As Boolean
		Get
			Return GetBooleanField(m_FileNumber, ofsUses401k)
		End Get
		Set(ByVal value As Boolean)
			SetBooleanField(m_FileNumber, ofsUses401k, value)
		End Set
	End Property

	Public Property Uses403b() As Boolean
		Get
			Return GetBooleanField(m_FileNumber, ofsUses403b)
		End Get
		Set(ByVal value As Boolean)
			SetBooleanField(m_FileNumber, ofsUses403b, value)
		End Set
	End Property


	Public Property Uses408k() As Boolean
		Get
			Return GetBooleanField(m_FileNumber, ofsUses408k)
		End Get
		Set(ByVal value As Boolean)
			SetBooleanField(m_FileNumber, ofsUses408k, value)
		End Set
	End Property


	Public Property Uses457b() As Boolean
		Get
			Return GetBooleanField(m_FileNumber, ofsUses457b)
		End Get
		Set(ByVal value As Boolean)
			SetBooleanField(m_FileNumber, ofsUses457b, value)
		End Set
	End Property

	Public Property UsesIRA() As Boolean
		Get
			Return GetBooleanField(m_FileNumber, ofsUsesIRA)
		End Get
		Set(ByVal value As Boolean)
			SetBooleanField(m_FileNumber, ofsUsesIRA, value)
		End Set
	End Property

	Public Property UsesR401k() As Boolean
		Get
			Return GetBooleanField(m_FileNumber, ofsUsesR401k)
		End Get
		Set(ByVal value As Boolean)
			SetBooleanField(m_FileNumber, ofsUsesR401k, value)
		End Set
	End Property


	Public Property UsesR403b() As Boolean
		Get
			Return GetBooleanField(m_FileNumber, ofsUsesR403b)
		End Get
		Set(ByVal value As Boolean)
			SetBooleanField(m_FileNumber, ofsUsesR403b, value)
		End Set
	End Property


	Public Property UsesRIRA() As Boolean
		Get
			Return GetBooleanField(m_FileNumber, ofsUsesRIRA)
		End Get
		Set(ByVal value As Boolean)
			SetBooleanField(m_FileNumber, ofsUsesRIRA, value)
		End Set
	End Property


	Public Property UsesSIMPLE() As Boolean
		Get
			Return GetBooleanField(m_FileNumber, ofsUsesSIMPLE)
		End Get
		Set(ByVal value As Boolean)
			SetBooleanField(m_FileNumber, ofsUsesSIMPLE, value)
		End Set
	End Property


	''' <summary>
	''' Accrual caps are amountSize wide: at version 26, VacationAccrualCap is at 1785,
	''' SickTimeAccrualCap at 1805 and Nickname at 1825.
	''' </summary>
	Public Property VacationAccrualCap() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsVacationAccrualCap)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsVacationAccrualCap, value)
		End Set
	End Property


	Public Property VacationAmount() As Double
		Get
			Return GetNumeric(m_FileNumber, ofsVacationAmount)
		End Get
		Set(ByVal value As Double)
			SetNumeric(m_FileNumber, ofsVacationAmount, value)
		End Set
	End Property


	''' <summary>
	''' 9 bytes after the 3-byte W2IDState (486 + 3 = 489, then 489 + 9 = 498, StateFilingStatus, at
	''' version 26).
	''' </summary>
	Public Property W2IDLocal() As String
		Get
			Return GetString(m_FileNumber, ofsW2IDLocal, 9)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsW2IDLocal, value, 9)
		End Set
	End Property


	Public Property W2IDState() As String
		Get
			Return GetString(m_FileNumber, ofsW2IDState, 3)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsW2IDState, value, 3)
		End Set
	End Property


	''' <summary>
	''' 13 bytes, ending at Country (173 + 13 = 186 at version 16).
	''' </summary>
	Public Property Zipcode() As String
		Get
			Return GetString(m_FileNumber, ofsZipcode, 13)
		End Get
		Set(ByVal value As String)
			SetString(m_FileNumber, ofsZipcode, value, 13)
		End Set
	End Property

	''' <summary>
	''' Picks one absolute layout for the whole record by version: 19 and later (with a separate
	''' table from 26), 16 to 18 (HR fields from 17), 14 to 15, 13, 11 to 12, 9 to 10 (direct
	''' deposit from 10), and below 9. The If blocks after the chain mark with -1 the fields a
	''' version lacks, then set amount sizes and the offsets inside repeated groups. The tests run
	''' from the highest version down, so each ElseIf sees only versions below the previous
	''' threshold.
	''' </summary>
	Private Sub BucketOffsets()

		' From 19 the payroll, calculation, pay-rate and account-data blocks are set to -1 further
		' down, so these layouts are far shorter: LastName is at 1113 here, against 12624 at
		' version 16.
		If (m_FileVersion >= 19) Then
			ofsEmployeeID = 0
			ofsIndex = 21
			ofsGUID = 25
			ofsName = 41
			ofsAddress1 = 87
			' Below 26 the address, SSN and direct-deposit slots keep their old widths. The 26
			' table shifts Address2 by the 20 extra Address1 bytes, City by 40, and Inactive by a
			' further 13 for the wider SSN (214 against 267).
			If (m_FileVersion < 26) Then
				ofsAddress2 = 118
				ofsCity = 149
				ofsState = 170
				ofsZipcode = 173
				ofsCountry = 186
				ofsSSN = 202
				ofsInactive = 214
				ofsEmployeeType = 215
				' Five 41-byte custom fields: 224 + 205 = 429, which is Pension.
				ofsCustomField = 224
				ofsPension = 429
				ofsPayFrequency = 430
				ofsDeferred = 432
				ofsW2IDState = 433
				ofsW2IDLocal = 436
				ofsStateFilingStatus = 445
				ofsLocalFilingStatus = 447
				ofsFederalFilingStatus = 449
				ofsFederalAllowances = 451
				ofsStateAllowances = 453
				ofsLocalAllowances = 455
				ofsAddlFederalWH = 457
				ofsAddlStateWH = 477
				ofsAddlLocalWH = 497
				ofsPayType = 517
				ofsDateHired = 519
				ofsDateTerminated = 523
				ofsTelephone = 527
				ofsSalesRep = 548
				ofsIsEmployee = 549
				ofsPayMethod = 550
				ofsHoursPerPayPeriod = 552
				ofsHourlyBillingRate = 572
				ofsETimeEmpID = 592
				ofsETimeBadgeNum = 600
				ofsETimeDept = 610
				ofsETimePayClass = 631
				ofsETimeHomeTimeClock = 647
				ofsETimeProfile = 663
				ofsSpecialAllowance1 = 679
				ofsSpecialAllowance2 = 681
				ofsExtra401k = 683
				ofsExtraSpecial1 = 703
				ofsExtraSpecial2 = 723
				ofsEMail = 743
				ofsDirectDepositActive = 808
				' Four 76-byte slots: 809 + 4*76 = 1113, which is LastName.
				ofsDirDep = 809
				ofsLastName = 1113
				ofsFirstName = 1134
				ofsMiddleInitial = 1150
				ofsLastUpdateCounter = 1152
				ofsSuffix = 1156
				ofsBirthDate = 1161
				ofsGender = 1165
				ofsIsMedInsAvail = 1167
				ofsRehireDate = 1168
				ofsIsW2ViaEmail = 1172
				ofsExtraSIMPLE = 1173
				ofsExtraR401k = 1193
				ofsExtraIRA = 1213
				ofsExtraRIRA = 1233
				ofsExtra403b = 1253
				ofsExtraR403b = 1273
				ofsExtra457b = 1293
				ofsExtra408k = 1313
				ofsUses401k = 1333
				ofsUsesSIMPLE = 1334
				ofsUsesR401k = 1335
				ofsUsesIRA = 1336
				ofsUsesRIRA = 1337
				ofsUses403b = 1338
				ofsUsesR403b = 1339
				ofsUses457b = 1340
				ofsUses408k = 1341
				ofsVacationAmount = 1342
				ofsSickAmount = 1362
				ofsExtVacAccrualMethod = 1382
				ofsExtSickAccrualMethod = 1386
				ofsExtraMEDFSA = 1390
				ofsExtraDEPJOINTFSA = 1410
				ofsExtraDEPFSA = 1430
				ofsExtraADOPTFSA = 1450
				ofsLastVacAccrualDate = 1470
				ofsLastSickAccrualDate = 1474
				ofsDEPFSAStatus = 1478
				ofsVacationAccrualCap = 1482
				ofsSickTimeAccrualCap = 1502
				ofsNickname = 1522
				ofsPhoneWork = 1538
				ofsPhoneMobile = 1559
				ofsEMailHome = 1580
				ofsEthnicOrigin = 1645
				ofsMaritalStatus = 1647
				ofsEmergencyName = 1649
				ofsEmergencyRelationship = 1665
				ofsEmergencyPhone1 = 1681
				ofsEmergencyPhone2 = 1702
				ofsEmploymentStatus = 1723
				ofsJobTitle = 1725
				ofsJobCode = 1766
				ofsSupervisorGUID = 1787
				ofsDivision = 1803
				ofsLocation = 1854
				ofsDepartment = 1905
				ofsI9VerificationStatus = 1956
				ofsI9VerificationDate = 1958
				ofsNextReviewDate = 1962
				ofsPhotoGUID = 1966
			Else
				ofsAddress2 = 138
				ofsCity = 189
				ofsState = 210
				ofsZipcode = 213
				ofsCountry = 226
				ofsSSN = 242
				ofsInactive = 267
				ofsEmployeeType = 268
				ofsCustomField = 277
				ofsPension = 482
				ofsPayFrequency = 483
				ofsDeferred = 485
				ofsW2IDState = 486
				ofsW2IDLocal = 489
				ofsStateFilingStatus = 498
				ofsLocalFilingStatus = 500
				ofsFederalFilingStatus = 502
				ofsFederalAllowances = 504
				ofsStateAllowances = 506
				ofsLocalAllowances = 508
				ofsAddlFederalWH = 510
				ofsAddlStateWH = 530
				ofsAddlLocalWH = 550
				ofsPayType = 570
				ofsDateHired = 572
				ofsDateTerminated = 576
				ofsTelephone = 580
				ofsSalesRep = 601
				ofsIsEmployee = 602
				ofsPayMethod = 603
				ofsHoursPerPayPeriod = 605
				ofsHourlyBillingRate = 625
				ofsETimeEmpID = 645
				ofsETimeBadgeNum = 653
				ofsETimeDept = 663
				ofsETimePayClass = 684
				ofsETimeHomeTimeClock = 700
				ofsETimeProfile = 716
				ofsSpecialAllowance1 = 732
				ofsSpecialAllowance2 = 734
				ofsSpecialAllowance3 = 736
				ofsSpecialAllowance4 = 738
				ofsSpecialAllowance5 = 740
				ofsExtra401k = 742
				ofsExtraSpecial1 = 762
				ofsExtraSpecial2 = 782
				ofsExtraSpecial3 = 802
				ofsExtraSpecial4 = 822
				ofsExtraSpecial5 = 842
				ofsEMail = 862
				ofsDirectDepositActive = 927
				ofsDirDep = 928
				ofsLastName = 1416
				ofsFirstName = 1437
				ofsMiddleInitial = 1453
				ofsLastUpdateCounter = 1455
				ofsSuffix = 1459
				ofsBirthDate = 1464
				ofsGender = 1468
				ofsIsMedInsAvail = 1470
				ofsRehireDate = 1471
				ofsIsW2ViaEmail = 1475
				ofsExtraSIMPLE = 1476
				ofsExtraR401k = 1496
				ofsExtraIRA = 1516
				ofsExtraRIRA = 1536
				ofsExtra403b = 1556
				ofsExtraR403b = 1576
				ofsExtra457b = 1596
				ofsExtra408k = 1616
				ofsUses401k = 1636
				ofsUsesSIMPLE = 1637
				ofsUsesR401k = 1638
				ofsUsesIRA = 1639
				ofsUsesRIRA = 1640
				ofsUses403b = 1641
				ofsUsesR403b = 1642
				ofsUses457b = 1643
				ofsUses408k = 1644
				ofsVacationAmount = 1645
				ofsSickAmount = 1665
				ofsExtVacAccrualMethod = 1685
				ofsExtSickAccrualMethod = 1689
				ofsExtraMEDFSA = 1693
				ofsExtraDEPJOINTFSA = 1713
				ofsExtraDEPFSA = 1733
				ofsExtraADOPTFSA = 1753
				ofsLastVacAccrualDate = 1773
				ofsLastSickAccrualDate = 1777
				ofsDEPFSAStatus = 1781
				ofsVacationAccrualCap = 1785
				ofsSickTimeAccrualCap = 1805
				ofsNickname = 1825
				ofsPhoneWork = 1841
				ofsPhoneMobile = 1862
				ofsEMailHome = 1883
				ofsEthnicOrigin = 1948
				ofsMaritalStatus = 1950
				ofsEmergencyName = 1952
				ofsEmergencyRelationship = 1968
				ofsEmergencyPhone1 = 1984
				ofsEmergencyPhone2 = 2005
				ofsEmploymentStatus = 2026
				ofsJobTitle = 2028
				ofsJobCode = 2069
				ofsSupervisorGUID = 2090
				ofsDivision = 2106
				ofsLocation = 2157
				ofsDepartment = 2208
				ofsI9VerificationStatus = 2259
				ofsI9VerificationDate = 2261
				ofsNextReviewDate = 2265
				ofsPhotoGUID = 2269
				' The Double comparison separates 26.1 from 26. The seven tax fields follow
				' PhotoGUID (2269 + 16 = 2285) and end at 2358, where ERMID begins from 28.
				If (m_FileVersion >= 26.1) Then
					ofsStateDependents = 2285
					ofsLocalDependents = 2289
					ofsFedUseHigherWH = 2293
					ofsFedDependentAmt = 2294
					ofsFedOtherIncomeAmt = 2314
					ofsFedDeductionAmt = 2334
					ofsBasedOnTaxDate = 2354
				Else
					ofsStateDependents = -1
					ofsLocalDependents = -1
					ofsFedUseHigherWH = -1
					ofsFedDependentAmt = -1
					ofsFedOtherIncomeAmt = -1
					ofsFedDeductionAmt = -1
					ofsBasedOnTaxDate = -1
				End If
				' Below 28, ERMID gets 1, but the ERMID property's own version test means this
				' offset is not used. From 28, SyncSageHR follows ERMID's 16 bytes, at 2374.
				If m_FileVersion < 28 Then
					ofsERMID = 1
					ofsSyncSageHR = -1
				Else
					ofsERMID = 2358
					ofsSyncSageHR = 2374
				End If
			End If

			' Blocks that exist only before 19 get -1 for every version from 19. The Payroll*,
			' PayRateAmount and AcctData* properties also test the version before using them.
			ofsPayrollUnused = -1
			ofsPayrollEE = -1
			ofsPayrollER = -1
			ofsPayrollWeeks = -1
			ofsPayrollHoursLevel = -1
			ofsPayrollPayLevel = -1
			ofsPayrollHistory = -1
			ofsEECalc = -1
			ofsERCalc = -1
			ofsPayRate = -1
			ofsAcctData = -1
		ElseIf (m_FileVersion >= 16) Then
			ofsEmployeeID = 0
			ofsIndex = 21
			ofsGUID = 25
			ofsName = 41
			ofsAddress1 = 87
			ofsAddress2 = 118
			ofsCity = 149
			ofsState = 170
			ofsZipcode = 173
			ofsCountry = 186
			ofsSSN = 202
			ofsInactive = 214
			ofsEmployeeType = 215
			ofsCustomField = 224
			ofsPayrollUnused = 429
			ofsPayrollEE = 441
			ofsPayrollER = 801
			ofsPayrollWeeks = 921
			ofsPayrollHoursLevel = 923
			ofsPayrollPayLevel = 1163
			ofsPayrollHistory = 1403
			ofsPension = 9195
			ofsPayFrequency = 9196
			ofsDeferred = 9198
			' 31 slots of 61 bytes: 9199 + 1891 = 11090 is ofsERCalc, and ten ER slots end at
			' 11700.
			ofsEECalc = 9199
			ofsERCalc = 11090
			ofsW2IDState = 11700
			ofsW2IDLocal = 11703
			ofsStateFilingStatus = 11712
			ofsLocalFilingStatus = 11714
			ofsFederalFilingStatus = 11716
			ofsFederalAllowances = 11718
			ofsStateAllowances = 11720
			ofsLocalAllowances = 11722
			ofsAddlFederalWH = 11724
			ofsAddlStateWH = 11736
			ofsAddlLocalWH = 11748
			ofsPayType = 11760
			ofsDateHired = 11762
			ofsDateTerminated = 11766
			ofsTelephone = 11770
			ofsPayRate = 11791
			ofsSalesRep = 12031
			ofsIsEmployee = 12032
			ofsAcctData = 12033
			ofsPayMethod = 12133
			ofsHoursPerPayPeriod = 12135
			ofsHourlyBillingRate = 12147
			ofsETimeEmpID = 12159
			ofsETimeBadgeNum = 12167
			ofsETimeDept = 12177
			ofsETimePayClass = 12198
			ofsETimeHomeTimeClock = 12214
			ofsETimeProfile = 12230
			ofsSpecialAllowance1 = 12246
			ofsSpecialAllowance2 = 12248
			ofsExtra401k = 12250
			ofsExtraSpecial1 = 12262
			ofsExtraSpecial2 = 12274
			ofsEMail = 12286
			ofsDirectDepositActive = 12351
			ofsDirDep = 12352
			ofsLastName = 12624
			ofsFirstName = 12645
			ofsMiddleInitial = 12661
			ofsLastUpdateCounter = 12663
			ofsSuffix = 12667
			ofsBirthDate = 12672
			ofsGender = 12676
			ofsIsMedInsAvail = 12678
			ofsRehireDate = 12679
			ofsIsW2ViaEmail = 12683
			ofsExtraSIMPLE = 12684
			ofsExtraR401k = 12696
			ofsExtraIRA = 12708
			ofsExtraRIRA = 12720
			ofsExtra403b = 12732
			ofsExtraR403b = 12744
			ofsExtra457b = 12756
			ofsExtra408k = 12768
			ofsUses401k = 12780
			ofsUsesSIMPLE = 12781
			ofsUsesR401k = 12782
			ofsUsesIRA = 12783
			ofsUsesRIRA = 12784
			ofsUses403b = 12785
			ofsUsesR403b = 12786
			ofsUses457b = 12787
			ofsUses408k = 12788
			ofsVacationAmount = 12789
			ofsSickAmount = 12801
			ofsExtVacAccrualMethod = 12813
			ofsExtSickAccrualMethod = 12817
			ofsExtraMEDFSA = 12821
			ofsExtraDEPJOINTFSA = 12833
			ofsExtraDEPFSA = 12845
			ofsExtraADOPTFSA = 12857
			ofsLastVacAccrualDate = 12869
			ofsLastSickAccrualDate = 12873
			ofsDEPFSAStatus = 12877
			ofsVacationAccrualCap = 12881
			ofsSickTimeAccrualCap = 12893
			' Version 17 appends the HR fields after SickTimeAccrualCap (12893 + 12 = 12905). For
			' version 16 they are set to -1 by the version 17 block below.
			If (m_FileVersion >= 17) Then
				ofsNickname = 12905
				ofsPhoneWork = 12921
				ofsPhoneMobile = 12942
				ofsEMailHome = 12963
				ofsEthnicOrigin = 13028
				ofsMaritalStatus = 13030
				ofsEmergencyName = 13032
				ofsEmergencyRelationship = 13048
				ofsEmergencyPhone1 = 13064
				ofsEmergencyPhone2 = 13085
				ofsEmploymentStatus = 13106
				ofsJobTitle = 13108
				ofsJobCode = 13149
				ofsSupervisorGUID = 13170
				ofsDivision = 13186
				ofsLocation = 13237
				ofsDepartment = 13288
				ofsI9VerificationStatus = 13339
				ofsI9VerificationDate = 13341
				ofsNextReviewDate = 13345
				ofsPhotoGUID = 13349
			End If
		ElseIf (m_FileVersion >= 14) Then
			ofsEmployeeID = 0
			ofsIndex = 21
			ofsGUID = 25
			ofsName = 41
			ofsAddress1 = 81
			ofsAddress2 = 112
			ofsCity = 143
			ofsState = 164
			ofsZipcode = 167
			ofsCountry = 180
			ofsSSN = 196
			ofsInactive = 208
			ofsEmployeeType = 209
			ofsCustomField = 218
			ofsPayrollUnused = 423
			ofsPayrollEE = 435
			ofsPayrollER = 795
			ofsPayrollWeeks = 915
			ofsPayrollHoursLevel = 917
			ofsPayrollPayLevel = 1157
			ofsPayrollHistory = 1397
			ofsPension = 9189
			ofsPayFrequency = 9190
			ofsDeferred = 9192
			' 9193 + 31*46 = 10619, the start of the ER block, matching the 0-to-30 EE index used
			' from 14.
			ofsEECalc = 9193
			ofsERCalc = 10619
			ofsW2IDState = 11079
			ofsW2IDLocal = 11082
			ofsStateFilingStatus = 11091
			ofsLocalFilingStatus = 11093
			ofsFederalFilingStatus = 11095
			ofsFederalAllowances = 11097
			ofsStateAllowances = 11099
			ofsLocalAllowances = 11101
			ofsAddlFederalWH = 11103
			ofsAddlStateWH = 11115
			ofsAddlLocalWH = 11127
			ofsPayType = 11139
			ofsDateHired = 11141
			ofsDateTerminated = 11145
			ofsTelephone = 11149
			ofsPayRate = 11170
			ofsSalesRep = 11410
			ofsIsEmployee = 11411
			ofsAcctData = 11412
			ofsPayMethod = 11512
			ofsHoursPerPayPeriod = 11514
			ofsHourlyBillingRate = 11526
			ofsETimeEmpID = 11538
			ofsETimeBadgeNum = 11546
			ofsETimeDept = 11556
			ofsETimePayClass = 11577
			ofsETimeHomeTimeClock = 11593
			ofsETimeProfile = 11609
			ofsSpecialAllowance1 = 11625
			ofsSpecialAllowance2 = 11627
			ofsExtra401k = 11629
			ofsExtraSpecial1 = 11641
			ofsExtraSpecial2 = 11653
			ofsEMail = 11665
			ofsDirectDepositActive = 11730
			ofsDirDep = 11731
			ofsLastName = 12003
			ofsFirstName = 12024
			ofsMiddleInitial = 12040
			ofsLastUpdateCounter = 12042
		ElseIf (m_FileVersion >= 13) Then
			ofsEmployeeID = 0
			ofsIndex = 21
			ofsGUID = 25
			ofsName = 41
			ofsAddress1 = 81
			ofsAddress2 = 112
			ofsCity = 143
			ofsState = 164
			ofsZipcode = 167
			ofsCountry = 180
			ofsSSN = 196
			ofsInactive = 208
			ofsEmployeeType = 209
			ofsPayrollUnused = 218
			ofsPayrollEE = 230
			ofsPayrollER = 590
			ofsPayrollWeeks = 710
			ofsPayrollHoursLevel = 712
			ofsPayrollPayLevel = 952
			ofsPayrollHistory = 1192
			ofsPension = 8984
			ofsPayFrequency = 8985
			ofsDeferred = 8987
			ofsEECalc = 9034
			ofsERCalc = 10414
			ofsW2IDState = 10874
			ofsW2IDLocal = 10877
			ofsStateFilingStatus = 10887
			ofsLocalFilingStatus = 10889
			ofsFederalFilingStatus = 10891
			ofsFederalAllowances = 10893
			ofsStateAllowances = 10895
			ofsLocalAllowances = 10897
			ofsAddlFederalWH = 10899
			ofsAddlStateWH = 10911
			ofsAddlLocalWH = 10923
			ofsPayType = 10935
			ofsDateHired = 10937
			ofsDateTerminated = 10941
			ofsTelephone = 10945
			ofsPayRate = 10966
			ofsCustomField = 11206
			ofsSalesRep = 11411
			ofsIsEmployee = 11412
			ofsAcctData = 11413
			ofsPayMethod = 11513
			ofsHoursPerPayPeriod = 11515
			ofsHourlyBillingRate = 11527
			ofsETimeEmpID = 11539
			ofsETimeBadgeNum = 11547
			ofsETimeDept = 11557
			ofsETimePayClass = 11578
			ofsETimeHomeTimeClock = 11594
			ofsETimeProfile = 11610
			ofsSpecialAllowance1 = 11626
			ofsSpecialAllowance2 = 11628
			ofsExtra401k = 11630
			ofsExtraSpecial1 = 11642
			ofsExtraSpecial2 = 11654
			ofsEMail = 11666
			ofsDirectDepositActive = 11731
			ofsDirDep = 11732
			ofsLastName = 12004
			ofsFirstName = 12025
			ofsMiddleInitial = 12041
		ElseIf (m_FileVersion >= 11) Then
			ofsEmployeeID = 0
			ofsIndex = 21
			ofsGUID = 25
			ofsName = 41
			ofsAddress1 = 81
			ofsAddress2 = 112
			ofsCity = 143
			ofsState = 164
			ofsZipcode = 167
			ofsCountry = 180
			ofsSSN = 196
			ofsInactive = 208
			ofsEmployeeType = 209
			ofsPayrollUnused = 218
			ofsPayrollEE = 226
			ofsPayrollER = 466
			ofsPayrollWeeks = 546
			ofsPayrollHoursLevel = 548
			ofsPayrollPayLevel = 708
			ofsPayrollHistory = 868
			ofsPension = 6068
			ofsPayFrequency = 6069
			ofsDeferred = 6071
			ofsEECalc = 6104
			ofsERCalc = 7064
			ofsW2IDState = 7384
			ofsW2IDLocal = 7387
			ofsStateFilingStatus = 7397
			ofsLocalFilingStatus = 7399
			ofsFederalFilingStatus = 7401
			ofsFederalAllowances = 7403
			ofsStateAllowances = 7405
			ofsLocalAllowances = 7407
			ofsAddlFederalWH = 7409
			ofsAddlStateWH = 7417
			ofsAddlLocalWH = 7425
			ofsPayType = 7433
			ofsDateHired = 7435
			ofsDateTerminated = 7439
			ofsTelephone = 7443
			ofsPayRate = 7464
			ofsCustomField = 7624
			ofsSalesRep = 7829
			ofsIsEmployee = 7830
			ofsAcctData = 7831
			ofsPayMethod = 7931
			ofsHoursPerPayPeriod = 7933
			ofsHourlyBillingRate = 7941
			ofsETimeEmpID = 7949
			ofsETimeBadgeNum = 7957
			ofsETimeDept = 7967
			ofsETimePayClass = 7988
			ofsETimeHomeTimeClock = 8004
			ofsETimeProfile = 8020
			ofsSpecialAllowance1 = 8036
			ofsSpecialAllowance2 = 8038
			ofsExtra401k = 8040
			ofsExtraSpecial1 = 8048
			ofsExtraSpecial2 = 8056
			ofsEMail = 8064
			ofsDirectDepositActive = 8129
			ofsDirDep = 8130
			ofsLastName = 8386
			ofsFirstName = 8407
			ofsMiddleInitial = 8423
		ElseIf (m_FileVersion >= 9) Then
			ofsEmployeeID = 0
			ofsIndex = -1
			ofsName = 21
			ofsAddress1 = 61
			ofsAddress2 = 92
			ofsCity = 123
			ofsState = 144
			ofsZipcode = 147
			ofsCountry = 160
			ofsSSN = 176
			ofsInactive = 188
			ofsEmployeeType = 189
			ofsPayrollUnused = 198
			ofsPayrollEE = 206
			ofsPayrollER = 446
			ofsPayrollWeeks = 526
			ofsPayrollHoursLevel = 528
			ofsPayrollPayLevel = 688
			ofsPayrollHistory = 848
			ofsPension = 6048
			ofsPayFrequency = 6049
			ofsDeferred = 6051
			ofsEECalc = 6108
			ofsERCalc = 7788
			ofsW2IDState = 8348
			ofsW2IDLocal = 8351
			ofsStateFilingStatus = 8361
			ofsLocalFilingStatus = 8363
			ofsFederalFilingStatus = 8365
			ofsFederalAllowances = 8367
			ofsStateAllowances = 8369
			ofsLocalAllowances = 8371
			ofsAddlFederalWH = 8373
			ofsAddlStateWH = 8381
			ofsAddlLocalWH = 8389
			ofsPayType = 8397
			ofsDateHired = 8399
			ofsDateTerminated = 8405
			ofsTelephone = 8411
			ofsPayRate = 8432
			ofsCustomField = 8592
			ofsSalesRep = 8797
			ofsIsEmployee = 8798
			ofsAcctData = 8799
			ofsPayMethod = 9139
			ofsHoursPerPayPeriod = 9141
			ofsHourlyBillingRate = 9149
			ofsETimeEmpID = 9157
			ofsETimeBadgeNum = 9165
			ofsETimeDept = 9175
			ofsETimePayClass = 9196
			ofsETimeHomeTimeClock = 9212
			ofsETimeProfile = 9228
			ofsSpecialAllowance1 = 9244
			ofsSpecialAllowance2 = 9246
			ofsExtra401k = 9248
			ofsExtraSpecial1 = 9256
			ofsExtraSpecial2 = 9264
			ofsEMail = 9272
			' 9338 + 4*60 = 9578: the four 60-byte pre-11 direct-deposit slots end where GUID
			' begins.
			If (m_FileVersion >= 10) Then
				ofsDirectDepositActive = 9337
				ofsDirDep = 9338
				ofsGUID = 9578
				ofsLastName = 9594
				ofsFirstName = 9615
				ofsMiddleInitial = 9631
			End If
		Else
			ofsEmployeeID = 0
			ofsIndex = -1
			ofsName = 21
			ofsAddress1 = 52
			ofsAddress2 = 83
			ofsCity = 114
			ofsState = 135
			ofsZipcode = 138
			ofsCountry = 151
			ofsSSN = 167
			ofsInactive = 179
			ofsEmployeeType = 180
			ofsPayrollUnused = 189
			ofsPayrollEE = 197
			ofsPayrollER = 437
			ofsPayrollWeeks = 517
			ofsPayrollHoursLevel = 519
			ofsPayrollPayLevel = 679
			ofsPayrollHistory = 839
			ofsPension = 6039
			ofsPayFrequency = 6040
			ofsDeferred = 6042
			ofsEECalc = 6099
			ofsERCalc = 7779
			ofsW2IDState = 8339
			ofsW2IDLocal = 8342
			ofsStateFilingStatus = 8352
			ofsLocalFilingStatus = 8354
			ofsFederalFilingStatus = 8356
			ofsFederalAllowances = 8358
			ofsStateAllowances = 8360
			ofsLocalAllowances = 8362
			ofsAddlFederalWH = 8364
			ofsAddlStateWH = 8372
			ofsAddlLocalWH = 8380
			ofsPayType = 8388
			ofsDateHired = 8390
			ofsDateTerminated = 8394
			ofsDateLastRaise = 8398
			ofsTelephone = 8402
			ofsPayRate = 8423
			ofsCustomField = 8583
			ofsSalesRep = 8788
			ofsIsEmployee = 8789
			ofsAcctData = 8790
			ofsPayMethod = 9110
			ofsHoursPerPayPeriod = 9112
			ofsHourlyBillingRate = 9120
			ofsETimeEmpID = 9128
			ofsETimeBadgeNum = 9136
			ofsETimeDept = 9146
			ofsETimePayClass = 9167
			ofsETimeHomeTimeClock = 9183
			ofsETimeProfile = 9199
			ofsSpecialAllowance1 = 9215
			ofsSpecialAllowance2 = 9217
			ofsExtra401k = 9219
			ofsExtraSpecial1 = 9227
			ofsExtraSpecial2 = 9235
			ofsEMail = -1
		End If
		' Only the version 26 layout places these; the older branches leave them unset, and at 0
		' they would read and overwrite EmployeeID.
		If (m_FileVersion < 26) Then
			ofsSpecialAllowance3 = -1
			ofsSpecialAllowance4 = -1
			ofsSpecialAllowance5 = -1
			ofsExtraSpecial3 = -1
			ofsExtraSpecial4 = -1
			ofsExtraSpecial5 = -1
			ofsStateDependents = -1
			ofsLocalDependents = -1
			ofsFedUseHigherWH = -1
			ofsFedDependentAmt = -1
			ofsFedOtherIncomeAmt = -1
			ofsFedDeductionAmt = -1
			ofsBasedOnTaxDate = -1
			ofsSyncSageHR = -1
		End If
		' Fields first placed at version 17.
		If (m_FileVersion < 17) Then
			ofsNickname = -1
			ofsPhoneWork = -1
			ofsPhoneMobile = -1
			ofsEMailHome = -1
			ofsEthnicOrigin = -1
			ofsMaritalStatus = -1
			ofsEmergencyName = -1
			ofsEmergencyRelationship = -1
			ofsEmergencyPhone1 = -1
			ofsEmergencyPhone2 = -1
			ofsEmploymentStatus = -1
			ofsJobTitle = -1
			ofsJobCode = -1
			ofsSupervisorGUID = -1
			ofsDivision = -1
			ofsLocation = -1
			ofsDepartment = -1
			ofsI9VerificationStatus = -1
			ofsI9VerificationDate = -1
			ofsNextReviewDate = -1
			ofsPhotoGUID = -1
		End If
		' Fields first placed at version 16.
		If (m_FileVersion < 16) Then
			ofsSuffix = -1
			ofsBirthDate = -1
			ofsGender = -1
			ofsIsMedInsAvail = -1
			ofsRehireDate = -1
			ofsIsW2ViaEmail = -1
			ofsExtraSIMPLE = -1
			ofsExtraR401k = -1
			ofsExtraIRA = -1
			ofsExtraRIRA = -1
			ofsExtra403b = -1
			ofsExtraR403b = -1
			ofsExtra457b = -1
			ofsExtra408k = -1
			ofsUses401k = -1
			ofsUsesSIMPLE = -1
			ofsUsesR401k = -1
			ofsUsesIRA = -1
			ofsUsesRIRA = -1
			ofsUses403b = -1
			ofsUsesR403b = -1
			ofsUses457b = -1
			ofsUses408k = -1
			ofsVacationAmount = -1
			ofsSickAmount = -1
			ofsExtVacAccrualMethod = -1
			ofsExtSickAccrualMethod = -1
			ofsExtraMEDFSA = -1
			ofsExtraDEPJOINTFSA = -1
			ofsExtraDEPFSA = -1
			ofsExtraADOPTFSA = -1
			ofsLastVacAccrualDate = -1
			ofsLastSickAccrualDate = -1
			ofsDEPFSAStatus = -1
			ofsVacationAccrualCap = -1
			ofsSickTimeAccrualCap = -1
		End If
		' LastUpdateCounter is first placed at version 14.
		If (m_FileVersion < 14) Then
			ofsLastUpdateCounter = -1
		End If
		' Direct deposit, GUID and the split name fields first appear at version 10.
		If (m_FileVersion < 10) Then
			ofsDirectDepositActive = -2
			ofsDirDep = -10000 'to prevent it inadvertently from messing with deduction fields
			ofsGUID = -1
			ofsLastName = -1
			ofsFirstName = -1
			ofsMiddleInitial = -1
		End If
		' DateLastRaise has a place only in the layout below version 9.
		If (m_FileVersion >= 9) Then
			ofsDateLastRaise = -1
		End If
		' The width of every GetNumeric amount: 20 from 19, 12 from 13, 8 before. Neighbouring
		' offsets step by it, as AddlFederalWH to AddlStateWH shows: 510 to 530, 11724 to 11736,
		' 7409 to 7417.
		If (m_FileVersion >= 19) Then
			amountSize = 20
		ElseIf (m_FileVersion >= 13) Then
			amountSize = 12
		Else
			amountSize = 8
		End If
		' From 11 an account-data slot is a 1-byte flag plus a 4-byte Integer; before 11 it is 17
		' bytes, and 8799 + 20*17 = 9139 is PayMethod at version 9.
		If (m_FileVersion >= 11) Then
			acctDataRecordSize = 5
		Else
			acctDataRecordSize = 17
		End If
		' Within a slot come an account-type Short at 0, the routing account, the routing number,
		' a prenote-status Short, a 16-byte prenote GUID, a 4-byte date, the amount and a 4-byte
		' allocation method. Only the two string widths (18 and 10 before 26, 49 and 25 from 26)
		' and the amount width move the later fields.
		If (m_FileVersion >= 26) Then
			ddAccountType = 0
			ddRoutingAccount = 2
			ddRoutingNumber = 51
			ddPrenoteStatus = 76
			ddPrenoteGUID = 78
			ddPrenoteStatusDate = 94
			ddAmountPercentDist = 98
			ddAllocationMethod = 118
			ddRecordSize = 122
		ElseIf (m_FileVersion >= 19) Then
			ddAccountType = 0
			ddRoutingAccount = 2
			ddRoutingNumber = 20
			ddPrenoteStatus = 30
			ddPrenoteGUID = 32
			ddPrenoteStatusDate = 48
			ddAmountPercentDist = 52
			ddAllocationMethod = 72
			ddRecordSize = 76
		ElseIf (m_FileVersion >= 13) Then
			ddAccountType = 0
			ddRoutingAccount = 2
			ddRoutingNumber = 20
			ddPrenoteStatus = 30
			ddPrenoteGUID = 32
			ddPrenoteStatusDate = 48
			ddAmountPercentDist = 52
			ddAllocationMethod = 64
			ddRecordSize = 68
		ElseIf (m_FileVersion >= 11) Then
			ddAccountType = 0
			ddRoutingAccount = 2
			ddRoutingNumber = 20
			ddPrenoteStatus = 30
			ddPrenoteGUID = 32
			ddPrenoteStatusDate = 48
			ddAmountPercentDist = 52
			ddAllocationMethod = 60
			ddRecordSize = 64
		Else
			ddAccountType = 0
			ddRoutingAccount = 2
			ddRoutingNumber = 20
			ddPrenoteStatus = 30
			ddPrenoteGUID = 32
			ddPrenoteStatusDate = 48
			ddAmountPercentDist = 52
			' There is no allocation method below 11: the 60-byte slot ends with the 8-byte amount
			' at 52 + 8.
			ddAllocationMethod = -1
			ddRecordSize = 60
		End If
		' The EE and ER slots share one layout per version, except that the ER slot holds an
		' expense account index where the EE slot has its unused Integer.
		If (m_FileVersion >= 16) Then
			eeOfsUseCustom = 0
			eeOfsGLAccountIndex = 1
			eeOfsCalcOn = 5
			eeOfsCalcName = 6
			eeOfsAmount = 37
			eeOfsSpare = 49
			eeOfsAdjust = 51
			eeOfsUnused = 57
			eeRecordSize = 61
			erOfsUseCustom = 0
			erOfsLiabilityAccountIndex = 1
			erOfsCalcOn = 5
			erOfsCalcName = 6
			erOfsAmount = 37
			erOfsSpare = 49
			erOfsAdjust = 51
			erOfsExpenseAccountIndex = 57
			erRecordSize = 61
		ElseIf (m_FileVersion >= 13) Then
			eeOfsUseCustom = 0
			eeOfsGLAccountIndex = 1
			eeOfsCalcOn = 5
			eeOfsCalcName = 6
			eeOfsAmount = 22
			eeOfsSpare = 34
			eeOfsAdjust = 36
			eeOfsUnused = 42
			eeRecordSize = 46
			erOfsUseCustom = 0
			erOfsLiabilityAccountIndex = 1
			erOfsCalcOn = 5
			erOfsCalcName = 6
			erOfsAmount = 22
			erOfsSpare = 34
			erOfsAdjust = 36
			erOfsExpenseAccountIndex = 42
			erRecordSize = 46
		ElseIf (m_FileVersion >= 11) Then
			eeOfsUseCustom = 0
			eeOfsGLAccountIndex = 1
			eeOfsCalcOn = 5
			eeOfsCalcName = 6
			' For 11 and 12 there is no separate amount field, so EEAmount reads and writes the
			' name bytes at +6 instead.
			eeOfsAmount = -1
			eeOfsSpare = -1
			eeOfsAdjust = 22
			eeOfsUnused = 28
			eeRecordSize = 32
			erOfsUseCustom = 0
			erOfsLiabilityAccountIndex = 1
			erOfsCalcOn = 5
			erOfsCalcName = 6
			erOfsAmount = -1
			erOfsSpare = -1
			erOfsAdjust = 22
			erOfsExpenseAccountIndex = 28
			erRecordSize = 32
		Else
			' Below 11 there is no GL or liability index, CalcOn moves to 17, and the name moves
			' to 18.
			eeOfsUseCustom = 0
			eeOfsGLAccountIndex = -1
			eeOfsCalcOn = 17
			eeOfsCalcName = 18
			eeOfsAmount = -1
			eeOfsSpare = -1
			eeOfsAdjust = 34
			eeOfsUnused = 40
			eeRecordSize = 56
			erOfsUseCustom = 0
			erOfsLiabilityAccountIndex = -1
			erOfsCalcOn = 17
			erOfsCalcName = 18
			erOfsAmount = -1
			erOfsSpare = -1
			erOfsAdjust = 34
			erOfsExpenseAccountIndex = 40
			erRecordSize = 56
		End If
		' Offsets inside one payroll block: the unused amount, 30 EE amounts, 10 ER amounts, a
		' weeks Short, 20 hours levels and 20 pay levels. With 12-byte amounts: 12 + 360 = 372,
		' 372 + 120 = 492, 494 + 240 = 734, and 734 + 240 = 974.
		If (m_FileVersion >= 13) Then
			qtrUnused = 0
			qtrEE = 12
			qtrER = 372
			qtrWeeks = 492
			qtrHoursLevel = 494
			qtrPayLevel = 734
			qtrRecordSize = 974
		Else
			' With 8-byte amounts the same sequence gives 8, 248, 328, 330, 490 and 650.
			qtrUnused = 0
			qtrEE = 8
			qtrER = 248
			qtrWeeks = 328
			qtrHoursLevel = 330
			qtrPayLevel = 490
			qtrRecordSize = 650
		End If
		' Equals the gap from ofsName to ofsAddress1 in each layout: 41 to 87 from 16, 21 to 61 or
		' 41 to 81 for 9 to 15, and 21 to 52 below 9.
		If (m_FileVersion >= 16) Then
			nameLength = 46
		ElseIf (m_FileVersion >= 9) Then
			nameLength = 40
		Else
			nameLength = 31
		End If

	End Sub

End Class
