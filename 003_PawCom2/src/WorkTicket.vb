' Gives typed, named access to one work-ticket record held in a shared record buffer, selected by
' the file number passed to Initialize. Every property reads or writes through the v* helper
' routines at an offset that SetPointers picks from the file's layout version, so Initialize must
' run before any property or ClearRecord is used. The record is a fixed header followed by 300
' component slots of pbComponentRecordSize bytes each, starting at pbBaseOffLocal.
Option Strict Off
Option Explicit On

''' <summary>
''' The three GUIDs expose the class to COM and must stay equal to ClassId, InterfaceId and EventsId
''' below.
''' </summary>
<ComClass("147854ca-3de5-4724-837e-8cfb8de00090", "97cca966-2296-4d30-9fce-ba12081be1d2", "4339c355-8f90-42a0-9e55-3ab6b7de720f")> _
Public Class WorkTicket

	''' <summary>
	''' pbN is the file number given to Initialize and pbV is that file's layout version; every
	''' other field is an offset within the record, set by SetPointers.
	''' </summary>
	Private pbN As Short
	Private pbV As Double
	Private pbAssemblyRevNo As Short
	Private pbClosed As Short
	Private pbDateComplete As Short
	Private pbDateNeededBy As Short
	Private pbDateStarted As Short
	Private pbEmployeeIndex As Short
	Private pbGUID As Short
	Private pbInternal1 As Short
	Private pbInternal2 As Short
	Private pbInternal3 As Short
	Private pbItemIndex As Short
	Private pbLastUpdateCounter As Short
	Private pbNote As Short
	Private pbNComponents As Short
	Private pbNRecord As Short
	Private pbNumber As Short
	Private pbQtyToBuild As Short
	Private pbRecordNumber As Short
	Private pbTotalEstHours As Short
	Private pbTrxDate As Short
	'--- local --------------------------------------------------------------
	Private pbBaseOffLocal As Short
	''' <summary>
	''' Component offsets count from the start of one slot, not the record, so each access adds
	''' pbBaseOffLocal plus the zero-based slot times pbComponentRecordSize.
	''' </summary>
	Private pbComponentIndex As Short
	Private pbComponentActualHours As Short
	Private pbComponentQuantityRequired As Short
	Private pbComponentFinished As Short
	Private pbComponentPOCreated As Short
	Private pbComponentRecordSize As Short

	Public Const ClassId As String = "147854ca-3de5-4724-837e-8cfb8de00090"

	Public Const InterfaceId As String = "97cca966-2296-4d30-9fce-ba12081be1d2"

	Public Const EventsId As String = "4339c355-8f90-42a0-9e55-3ab6b7de720f"


	Public Function Initialize(ByVal pbNumber As Short) As Boolean
		' init must be called first so the version is determined
		pbN = pbNumber
		' A negative file number returns False before the version and offsets are set, leaving
		' every offset at zero.
		If (pbN < 0) Then
			Initialize = False
			Exit Function
		End If
		' The version must be read before SetPointers, which picks every offset from it.
		pbV = pbfile(pbN).brz

		SetPointers()

		Initialize = True
	End Function


	''' <summary>
	''' Always returns 0. BlankRecord empties the buffer, then the two numeric component arrays and
	''' the two numeric header fields are written as 0 through vPut.
	''' </summary>
	Public Function ClearRecord() As Short
		'--- Empty the record buffer
		Call BlankRecord(pbN)

		'--- Component arrays -----------------------------------------------------
		Dim vi As Short
		Dim vx As Short
		' Slots 0 to 299 are the same 300 slots the component properties reach through logical
		' indexes 1 to 300.
		For vi = 0 To 299
			' Under layout version 19 the last slot, vi = 299, puts ActualHours at 381 + 24 + 299
			' * 46 = 14159, which still fits in the Short vx.
			vx = pbBaseOffLocal + pbComponentActualHours + (vi * pbComponentRecordSize)
			Call vPut(pbN, vx, 0)
			vx = pbBaseOffLocal + pbComponentQuantityRequired + (vi * pbComponentRecordSize)
			Call vPut(pbN, vx, 0)
		Next vi
		'--------------------------------------------------------------------------

		'--- Initialize defaults
		Call vPut(pbN, pbQtyToBuild, 0)
		Call vPut(pbN, pbTotalEstHours, 0)
		Return 0

	End Function

	Public Property [AssemblyRevNo]() As Integer
		Get
			Return vGetInt(pbN, pbAssemblyRevNo)
		End Get
		Set(ByVal Value As Integer)
			Call vPutInt(pbN, pbAssemblyRevNo, Value)
		End Set
	End Property

	Public Property [Closed]() As Boolean
		Get
			Return vGetB(pbN, pbClosed)
		End Get
		Set(ByVal Value As Boolean)
			Call vPutB(pbN, pbClosed, Value)
		End Set
	End Property

	Public Property [ComponentActualHours](ByVal Index As Short) As Double
		Get
			Dim vIndex As Short

			' change logical index to record index
			vIndex = vmi(1, 300, Index) - 1
			' If vmi yields 3, the slot is 2, and under version 19 the value sits at 381 + 24 + 2
			' * 46 = 497 in the record.
			Return vgr(pbN, pbBaseOffLocal + pbComponentActualHours + (vIndex * pbComponentRecordSize))
		End Get
		Set(ByVal Value As Double)
			Dim vIndex As Short

			' change logical index to record index
			vIndex = vmi(1, 300, Index) - 1
			Call vPut(pbN, pbBaseOffLocal + pbComponentActualHours + (vIndex * pbComponentRecordSize), Value)
		End Set
	End Property

	Public Property [ComponentFinished](ByVal Index As Short) As Boolean
		Get
			Dim vIndex As Short

			' change logical index to record index
			vIndex = vmi(1, 300, Index) - 1
			Return vGetB(pbN, pbBaseOffLocal + pbComponentFinished + (vIndex * pbComponentRecordSize))
		End Get
		Set(ByVal Value As Boolean)
			Dim vIndex As Short

			' change logical index to record index
			vIndex = vmi(1, 300, Index) - 1
			Call vPutB(pbN, pbBaseOffLocal + pbComponentFinished + (vIndex * pbComponentRecordSize), Value)
		End Set
	End Property

	Public Property [ComponentIndex](ByVal Index As Short) As Integer
		Get
			Dim vIndex As Short

			' change logical index to record index
			vIndex = vmi(1, 300, Index) - 1
			Return vGetInt(pbN, pbBaseOffLocal + pbComponentIndex + (vIndex * pbComponentRecordSize))
		End Get
		Set(ByVal Value As Integer)
			Dim vIndex As Short

			' change logical index to record index
			vIndex = vmi(1, 300, Index) - 1
			Call vPutInt(pbN, pbBaseOffLocal + pbComponentIndex + (vIndex * pbComponentRecordSize), Value)
		End Set
	End Property

	Public Property [ComponentPOCreated](ByVal Index As Short) As Boolean
		Get
			Dim vIndex As Short

			' change logical index to record index
			vIndex = vmi(1, 300, Index) - 1
			' Layouts older than version 12 have no PO-created flag (offset -1), so the getter
			' reports False and the setter below skips the write.
			If pbComponentPOCreated < 0 Then Return False
			Return vGetB(pbN, pbBaseOffLocal + pbComponentPOCreated + (vIndex * pbComponentRecordSize))
		End Get
		Set(ByVal Value As Boolean)
			Dim vIndex As Short

			' change logical index to record index
			vIndex = vmi(1, 300, Index) - 1
			If pbComponentPOCreated < 0 Then Exit Property
			Call vPutB(pbN, pbBaseOffLocal + pbComponentPOCreated + (vIndex * pbComponentRecordSize), Value)
		End Set
	End Property

	Public Property [ComponentQuantityRequired](ByVal Index As Short) As Double
		Get
			Dim vIndex As Short

			' change logical index to record index
			vIndex = vmi(1, 300, Index) - 1
			Return vgr(pbN, pbBaseOffLocal + pbComponentQuantityRequired + (vIndex * pbComponentRecordSize))
		End Get
		Set(ByVal Value As Double)
			Dim vIndex As Short

			' change logical index to record index
			vIndex = vmi(1, 300, Index) - 1
			Call vPut(pbN, pbBaseOffLocal + pbComponentQuantityRequired + (vIndex * pbComponentRecordSize), Value)
		End Set
	End Property

	Public Property [DateComplete]() As Date
		Get
			Return vGetD(pbN, pbDateComplete)
		End Get
		Set(ByVal Value As Date)
			Call vPutD(pbN, pbDateComplete, Value)
		End Set
	End Property

	Public Property [DateNeededBy]() As Date
		Get
			Return vGetD(pbN, pbDateNeededBy)
		End Get
		Set(ByVal Value As Date)
			Call vPutD(pbN, pbDateNeededBy, Value)
		End Set
	End Property

	Public Property [DateStarted]() As Date
		Get
			Return vGetD(pbN, pbDateStarted)
		End Get
		Set(ByVal Value As Date)
			Call vPutD(pbN, pbDateStarted, Value)
		End Set
	End Property

	Public Property [EmployeeIndex]() As Integer
		Get
			Return vGetInt(pbN, pbEmployeeIndex)
		End Get
		Set(ByVal Value As Integer)
			Call vPutInt(pbN, pbEmployeeIndex, Value)
		End Set
	End Property

	Public Property [GUID]() As String
		Get
			Return vGetS(pbN, pbGUID)
		End Get
		Set(ByVal Value As String)
			Call vPutS(pbN, pbGUID, Value)
		End Set
	End Property

	Public Property [Internal1]() As Integer
		Get
			Return vGetInt(pbN, pbInternal1)
		End Get
		Set(ByVal Value As Integer)
			Call vPutInt(pbN, pbInternal1, Value)
		End Set
	End Property

	Public Property [Internal2]() As Integer
		Get
			Return vGetInt(pbN, pbInternal2)
		End Get
		Set(ByVal Value As Integer)
			Call vPutInt(pbN, pbInternal2, Value)
		End Set
	End Property

	Public Property [Internal3]() As Integer
		Get
			Return vGetInt(pbN, pbInternal3)
		End Get
		Set(ByVal Value As Integer)
			Call vPutInt(pbN, pbInternal3, Value)
		End Set
	End Property

	Public Property [ItemIndex]() As Integer
		Get
			Return vGetInt(pbN, pbItemIndex)
		End Get
		Set(ByVal Value As Integer)
			Call vPutInt(pbN, pbItemIndex, Value)
		End Set
	End Property

	Public Property [LastUpdateCounter]() As Integer
		Get
			Return vGetInt(pbN, pbLastUpdateCounter)
		End Get
		Set(ByVal Value As Integer)
			Call vPutInt(pbN, pbLastUpdateCounter, Value)
		End Set
	End Property

	Public Property [Note]() As String
		Get
			' The width 251 matches the gap from pbNote to pbGUID, 98 to 349, in the version 19
			' layout.
			Return vgt(pbN, pbNote, 251)
		End Get
		Set(ByVal Value As String)
			Call vpt(pbN, pbNote, Value, 251)
		End Set
	End Property

	Public Property [NComponents]() As Integer
		Get
			Return vGetInt(pbN, pbNComponents)
		End Get
		Set(ByVal Value As Integer)
			Call vPutInt(pbN, pbNComponents, Value)
		End Set
	End Property

	Public Property [NRecord]() As Integer
		Get
			Return vGetInt(pbN, pbNRecord)
		End Get
		Set(ByVal Value As Integer)
			Call vPutInt(pbN, pbNRecord, Value)
		End Set
	End Property

	Public Property [Number]() As String
		Get
			' The width 21 matches the gap from pbNumber to pbRecordNumber, 16 to 37, in every
			' layout.
			Return vgt(pbN, pbNumber, 21)
		End Get
		Set(ByVal Value As String)
			Call vpt(pbN, pbNumber, Value, 21)
		End Set
	End Property

	Public Property [QtyToBuild]() As Double
		Get
			' The space for this value widens across layouts: 20 bytes from version 19 (41 to 61),
			' 12 from version 13 (41 to 53), 8 before that (41 to 49).
			Return vgr(pbN, pbQtyToBuild)
		End Get
		Set(ByVal Value As Double)
			Call vPut(pbN, pbQtyToBuild, Value)
		End Set
	End Property

	Public Property [RecordNumber]() As Integer
		Get
			Return vGetInt(pbN, pbRecordNumber)
		End Get
		Set(ByVal Value As Integer)
			Call vPutInt(pbN, pbRecordNumber, Value)
		End Set
	End Property

	Public Property [TotalEstHours]() As Double
		Get
			Return vgr(pbN, pbTotalEstHours)
		End Get
		Set(ByVal Value As Double)
			Call vPut(pbN, pbTotalEstHours, Value)
		End Set
	End Property

	Public Property [TrxDate]() As Date
		Get
			Return vGetD(pbN, pbTrxDate)
		End Get
		Set(ByVal Value As Date)
			Call vPutD(pbN, pbTrxDate, Value)
		End Set
	End Property

	''' <summary>
	''' Header offsets and slot offsets come from two separate version ladders because their
	''' thresholds differ: the header changes at 13, 14 and 19, the slot at 12, 13 and 19.
	''' </summary>
	Private Sub SetPointers()

		' set references for current file version
		If pbV >= 19 Then
			pbItemIndex = 0
			pbAssemblyRevNo = 4
			pbInternal1 = 8
			pbTrxDate = 12
			pbNumber = 16
			pbRecordNumber = 37
			pbQtyToBuild = 41
			pbEmployeeIndex = 61
			pbClosed = 65
			pbDateNeededBy = 66
			pbDateStarted = 70
			pbTotalEstHours = 74
			pbDateComplete = 94
			pbNote = 98
			pbGUID = 349
			pbNRecord = 365
			pbNComponents = 369
			pbInternal2 = 373
			pbInternal3 = 377
			pbBaseOffLocal = 381
			' The update counter sits right after the 300 slots: 381 + 300 * 46 = 14181 here and
			' 365 + 300 * 30 = 9365 for versions 14 to 18, so changing the base or the slot size
			' means moving this offset too.
			pbLastUpdateCounter = 14181
		ElseIf pbV >= 14 Then
			pbItemIndex = 0
			pbAssemblyRevNo = 4
			pbInternal1 = 8
			pbTrxDate = 12
			pbNumber = 16
			pbRecordNumber = 37
			pbQtyToBuild = 41
			pbEmployeeIndex = 53
			pbClosed = 57
			pbDateNeededBy = 58
			pbDateStarted = 62
			pbTotalEstHours = 66
			pbDateComplete = 78
			pbNote = 82
			pbGUID = 333
			pbNRecord = 349
			pbNComponents = 353
			pbInternal2 = 357
			pbInternal3 = 361
			pbBaseOffLocal = 365
			pbLastUpdateCounter = 9365
		ElseIf pbV >= 13 Then
			pbItemIndex = 0
			pbAssemblyRevNo = 4
			pbInternal1 = 8
			pbTrxDate = 12
			pbNumber = 16
			pbRecordNumber = 37
			pbQtyToBuild = 41
			pbEmployeeIndex = 53
			pbClosed = 57
			pbDateNeededBy = 58
			pbDateStarted = 62
			pbTotalEstHours = 66
			pbDateComplete = 78
			pbNote = 82
			' Layouts before version 14 carry no GUID or update counter, marked -1, and the later
			' fields move down by the GUID's 16 bytes (NRecord at 333 against 349).
			pbGUID = -1
			pbNRecord = 333
			pbNComponents = 337
			pbInternal2 = 341
			pbInternal3 = 345
			pbBaseOffLocal = 349
			pbLastUpdateCounter = -1
		Else
			pbItemIndex = 0
			pbAssemblyRevNo = 4
			pbInternal1 = 8
			pbTrxDate = 12
			pbNumber = 16
			pbRecordNumber = 37
			pbQtyToBuild = 41
			pbEmployeeIndex = 49
			pbClosed = 53
			pbDateNeededBy = 54
			pbDateStarted = 58
			pbTotalEstHours = 62
			pbDateComplete = 70
			pbNote = 74
			pbGUID = -1
			pbNRecord = 325
			pbNComponents = 329
			pbInternal2 = 333
			pbInternal3 = 337
			pbBaseOffLocal = 341
			pbLastUpdateCounter = -1
		End If
		' set array references
		If pbV >= 19 Then
			pbComponentIndex = 0
			pbComponentQuantityRequired = 4
			pbComponentActualHours = 24
			pbComponentFinished = 44
			pbComponentPOCreated = 45
			' Slot layout: index 4 bytes, two 20-byte numeric fields, then the Finished and
			' POCreated bytes, so 4 + 20 + 20 + 1 + 1 = 46.
			pbComponentRecordSize = 46
		ElseIf pbV >= 13 Then
			pbComponentIndex = 0
			pbComponentQuantityRequired = 4
			pbComponentActualHours = 16
			pbComponentFinished = 28
			pbComponentPOCreated = 29
			pbComponentRecordSize = 30
		ElseIf pbV >= 12 Then
			pbComponentIndex = 0
			pbComponentQuantityRequired = 4
			pbComponentActualHours = 12
			pbComponentFinished = 20
			pbComponentPOCreated = 21
			pbComponentRecordSize = 22
		Else
			pbComponentIndex = 0
			pbComponentQuantityRequired = 4
			pbComponentActualHours = 12
			pbComponentFinished = 20
			' With no PO-created byte the slot ends after Finished, giving 21 bytes.
			pbComponentPOCreated = -1
			pbComponentRecordSize = 21
		End If
	End Sub

End Class
