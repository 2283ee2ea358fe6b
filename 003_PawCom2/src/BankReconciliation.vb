Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
<ComClass(BankReconciliation.ClassId, BankReconciliation.InterfaceId, BankReconciliation.EventsId)> _
Public Class BankReconciliation
	'
	'    Bank Account Record
	'

	Public Const ClassId As String = "671f527a-3038-4cf2-ac7e-4ab8380631f9"
	Public Const InterfaceId As String = "5c4c1df1-8f2a-4da4-9ff2-cb0926e8130d"
	Public Const EventsId As String = "b09ca369-5edf-49da-b3a7-f3d0d5440367"
	
	Dim BankNumber As Short
	Dim UseVersion As Double
	
	' Version-specific field offsets
	Dim AccountIndex As Short
	Dim GuidIndex As Short
	Dim UpdateCounterIndex As Short
	
	' Version-specific offsets to start of groups
	Dim EndingBalanceGroupOffset As Short
	Dim StatementDateGroupOffset As Short
	
	' Version-specific nuber of bytes per element
	Dim EndingBalanceByteLength As Short

	Public Sub New()
		MyBase.New()
	End Sub
	
	''' <summary>
	''' Must be called before any property is used, since every offset comes from SetVersionData. A
	''' negative bank number returns False and leaves the offsets unset.
	''' </summary>
	Public Function Initialize(ByVal pbNumber As Short) As Boolean
		BankNumber = pbNumber
		If BankNumber < 0 Then
			Initialize = False
			Exit Function
		End If
		UseVersion = Banks(BankNumber).DataVersion
		SetVersionData()
		Initialize = True
	End Function
	
	Public Function ClearRecord() As Short
		' Clear the record
		br_Clear(BankNumber)
		' We have to set the fields whose clear values are non-zero
		Dim ArrayIndex As Short
		For ArrayIndex = 0 To 41
			br_SetEndingBalance(BankNumber, EndingBalanceGroupOffset + (ArrayIndex * EndingBalanceByteLength), 0)
		Next ArrayIndex
		ClearRecord = 0
	End Function
	
	
	'    Return the account index, whether it's an integer or a short
	
	Public Property BankAccountIndex() As Integer
		Get
			BankAccountIndex = br_GetIndexField(BankNumber, AccountIndex)
		End Get
		Set(ByVal Value As Integer)
			br_SetIndexField(BankNumber, AccountIndex, Value)
		End Set
	End Property
	
	Public Property BankStatementDate(ByVal Index As Short) As Date
		Get
			' We return the value for the group member, with the nth array value in
			'    the group.
			Dim ArrayIndex As Short
			' Indexes 0 to 41 cover the 42 group members.
			ArrayIndex = CheckArrayIndex(0, 41, Index)
			BankStatementDate = br_GetDate(BankNumber, StatementDateGroupOffset + (ArrayIndex * 4S))
		End Get
		Set(ByVal Value As Date)
			' We set the value for the group member, with the nth array value in
			'    the group.
			Dim ArrayIndex As Short
			ArrayIndex = CheckArrayIndex(0, 41, Index)
			br_SetDate(BankNumber, StatementDateGroupOffset + (ArrayIndex * 4S), Value)
		End Set
	End Property
	
	Public Property EndingBalance(ByVal Index As Short) As Double
		Get
			' We return the value for the group member, with the nth array value in
			'    the group.
			Dim ArrayIndex As Short
			ArrayIndex = CheckArrayIndex(0, 41, Index)
			' The step between members depends on the version: 8, 12 or 20 bytes.
			EndingBalance = br_GetMoneyField(BankNumber, EndingBalanceGroupOffset + (ArrayIndex * EndingBalanceByteLength))
		End Get
		Set(ByVal Value As Double)
			' We set the value for the group member, with the nth array value in
			'    the group.
			Dim ArrayIndex As Short
			ArrayIndex = CheckArrayIndex(0, 41, Index)
			br_SetEndingBalance(BankNumber, EndingBalanceGroupOffset + (ArrayIndex * EndingBalanceByteLength), Value)
		End Set
	End Property
	
	Public Property GUID() As String
		Get
			GUID = br_GetTextField(BankNumber, GuidIndex)
		End Get
		Set(ByVal Value As String)
			br_SetTextField(BankNumber, GuidIndex, Value)
		End Set
	End Property
	
	Public Property LastUpdateCounter() As Integer
		Get
			LastUpdateCounter = br_GetIndexField(BankNumber, UpdateCounterIndex)
		End Get
		Set(ByVal Value As Integer)
			br_SetIndexField(BankNumber, UpdateCounterIndex, Value)
		End Set
	End Property
	
	Protected Sub SetVersionData()
		' Offsets follow each data version's record layout. Each group holds 42 members, so the
		' update counter sits right after the ending balances: for versions 14 to 18, 188 + 42 *
		' 12 = 692; for 19 and later, 188 + 42 * 20 = 1028.
		If UseVersion >= 11 Then
			AccountIndex = 0
			If UseVersion >= 14 Then
				GuidIndex = 4
				' The 42 statement dates take 4 bytes each, so the balances start 168 bytes later:
				' 20 + 168 = 188. Older layouts follow the same rule: 4 + 168 = 172 and 16 + 168 =
				' 184.
				StatementDateGroupOffset = 20
				EndingBalanceGroupOffset = 188
				If UseVersion >= 19 Then
					UpdateCounterIndex = 1028
				Else
					UpdateCounterIndex = 692
				End If
			Else
				' -1 is kept for fields this version's record does not have.
				GuidIndex = -1
				StatementDateGroupOffset = 4
				EndingBalanceGroupOffset = 172
				If UseVersion >= 13 Then
					UpdateCounterIndex = 676
				Else
					UpdateCounterIndex = 508
				End If
			End If
		Else
			AccountIndex = -1
			GuidIndex = -1
			StatementDateGroupOffset = 16
			EndingBalanceGroupOffset = 184
			UpdateCounterIndex = -1
		End If
		If UseVersion >= 19 Then
			EndingBalanceByteLength = 20
		ElseIf UseVersion >= 13 Then 
			EndingBalanceByteLength = 12
		Else
			EndingBalanceByteLength = 8
		End If
	End Sub
End Class
