''' <summary>
''' Exposes one payroll record, held in a shared record buffer selected by DataIndex, to COM clients
''' as typed properties whose getters and setters read or write bytes at computed positions through
''' the Get/Put helpers. Initialize must run before any property: it stores the buffer index, copies
''' that buffer's version and calls IndexSet, which fills every position field from a per-version
''' layout table; until then every position is zero. Repeated groups are addressed as a base
''' position plus an element index times a stride: 31 zero-based employee entries, 10 one-based
''' employer entries, 20 salary and 20 hours slots, 5 custom field slots and 10 status and 10 rating
''' strings. Layouts that lack a field get a negative position, and the employee-entry, federal,
''' state, status and rating accessors test for it, returning zero, False or an empty string and
''' writing nothing.
''' </summary>
<ComClass(DefaultEmployeeData3.ClassId, DefaultEmployeeData3.InterfaceId, DefaultEmployeeData3.EventsId)> _
Public Class DefaultEmployeeData3

#Region "COM GUIDs"
    ''' <summary>
    ''' ComClass takes these three constants as the class, interface and event identifiers that COM
    ''' clients bind to, so changing any of them gives the class a different COM identity.
    ''' </summary>
    Public Const ClassId As String = "ba465b0a-c71b-40b0-983c-d1fa25b10b70"
    Public Const InterfaceId As String = "006f5d9a-4c1d-43df-aa2f-074ed4d9b0ac"
    Public Const EventsId As String = "f943cf2e-b589-4eff-97cd-749e981e5bc7"
#End Region

    'local variable to hold pbNumber
    Private DataIndex As Short
    'local variable for database's version
    Dim dVersion As Double
    ' file index variables for payroll structures
    ' PAYROLL
    Private i_CustomFields As Short
    ''' <summary>
    ''' Each i_ field holds a byte position inside the payroll record, chosen by IndexSet from the
    ''' record's version; -1 or -10000 marks a field that the version's layout does not contain.
    ''' </summary>
    Private i_DisplayLastNameFirst As Short
    Private i_EEBase As Short
    Private i_EmployeeStatus As Short
    Private i_ERBase As Short
    Private i_FederalFields1 As Short
    Private i_Guid_PR As Short
    Private i_Hours As Short
    Private i_ID_PR As Short
    Private i_LastUpdateCounter_PR As Short
    Private i_MultiCash As Short
    Private i_NextCheck As Short
    Private i_PCAIndex As Short
    Private i_PRDeductAddOrder As Short
    Private i_PRHrPayTypesOrder As Short
    Private i_PRSalPayTypesOrder As Short
    Private i_PRWizBookmark As Short
    Private i_PRWizHighBookmark As Short
    Private i_ReclassificationReq As Short
    Private i_ReviewRating As Short
    Private i_Salary As Short
    Private i_StateFields1 As Short
    ' EE Constants
    Private IEEDescription As Short
    ''' <summary>
    ''' Each IEE value is a byte offset measured from the start of one employee entry, so field f of
    ''' entry n lies at i_EEBase + n * EEFIELDS + f.
    ''' </summary>
    Private IEEMemoOnly As Short
    Private IEEGLIndex As Short
    Private IEECalc As Short
    Private IEECalcName As Short
    Private IEEAmount As Short
    Private IEEFrequency As Short
    Private IEEAdj As Short
    Private IEEEmployerLiability As Short
    Private IEERun As Short
    Private IEEContraAcount As Short
    Private IEECategory As Short
    Private IEESubcategory As Short
    Private IEESequence As Short
    Private IEEStatus As Short
    Private IEERelatedField As Short
    ''' <summary>
    ''' Size in bytes of one employee entry and therefore the stride between entries: 95 from
    ''' version 16, 60 for 13 to 15, 46 for 11 and 12, 70 below 11.
    ''' </summary>
    Private EEFIELDS As Short
    ' ER Constants
    Private IERDescription As Short
    ''' <summary>
    ''' IER values are offsets inside one employer entry, used the same way as the IEE offsets but
    ''' against i_ERBase and ERFIELDS.
    ''' </summary>
    Private IERMemoOnly As Short
    Private IERLAIndex As Short
    Private IERCalc As Short
    Private IERCalcName As Short
    Private IERAmount As Short
    Private IERFrequency As Short
    Private IERAdj As Short
    Private IEREmployerLiability As Short
    Private IERRun As Short
    Private IEREAIndex As Short
    Private IERCategory As Short
    Private IERSubcategory As Short
    Private IERSequence As Short
    Private IERStatus As Short
    Private IERRelatedField As Short
    ''' <summary>
    ''' Employer entry size; every layout in IndexSet gives it the same value as EEFIELDS.
    ''' </summary>
    Private ERFIELDS As Short
    ''' <summary>
    ''' Stride between consecutive salary slots and between consecutive hours slots: 20 bytes from
    ''' version 11, 32 bytes before it.
    ''' </summary>
    Private i_HoursCount As Short

    ''' <summary>
    ''' COM-visible classes need a public parameterless constructor; it leaves every position at
    ''' zero, so Initialize has to follow before any property is used.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ' defaultEmployeeData Initialize
    Public Function Initialize(ByVal pbNumber As Short) As Boolean
        ' make pbNumber part of this class for future reference
        DataIndex = pbNumber

        ' A negative buffer index returns False before the version is read or IndexSet runs, so
        ' the object keeps zero positions; callers have to check the result before using any
        ' property.
        If DataIndex < 0 Then
            Return False
        End If
        ' The version is copied once here, so it decides which layout IndexSet applies; if the
        ' buffer's version changes later, this object only sees it after Initialize runs again.
        dVersion = bData(DataIndex).dVersion
        'set file locations
        Call IndexSet()
        Return True
    End Function
    ''' <summary>
    ''' Blanks the whole record through BlankRecord, then explicitly writes 0.0 into every employee
    ''' amount and every employer amount so those Double fields hold numeric zeros after the reset.
    ''' </summary>
    Public Function ClearRecord() As Short
        'Blank datafile record
        Call BlankRecord(DataIndex)

        Dim cntr As Short

        'save defaults
        If i_EEBase >= 0 AndAlso IEEAmount >= 0 Then
            ' Both tests are needed: version 19 has no employee block (base -1) and layouts below
            ' 13 have no amount field (offset -1), so the loop is skipped there. Under version 16,
            ' entry 2's amount is written at 1027 + 49 + 2 * 95 = 1266.
            For cntr = 0 To 30
                Call PutDouble(DataIndex, i_EEBase + IEEAmount + (cntr * EEFIELDS), 0)
            Next cntr
        End If

        If i_ERBase >= 0 AndAlso IERAmount >= 0 Then
            ' Zero-based cntr 0 to 9 covers the ten employer entries that ERAmount numbers 1 to
            ' 10. Version 19's base of -10000 fails the test. Under version 14, the last amount is
            ' at 2885 + 34 + 9 * 60 = 3459.
            For cntr = 0 To 9
                Call PutDouble(DataIndex, i_ERBase + IERAmount + (cntr * ERFIELDS), 0)
            Next cntr
        End If
    End Function
    ' PAYROLL properties
    Public Property CustomFieldEnabled(ByVal Index As Short) As Boolean
        Get
            Dim i As Short

            i = GetIndex(1, 5, Index)

            ' Custom fields are five 18-byte slots holding a 17-byte label followed by one enable
            ' flag at slot offset 17. Index 3 under version 19 puts the flag at 1840 + 2 * 18 + 17
            ' = 1893.
            CustomFieldEnabled = GetField(DataIndex, i_CustomFields + ((i - 1) * 18) + 17)

        End Get
        Set(ByVal New_CustomFieldEnabled As Boolean)
            Dim i As Short

            i = GetIndex(1, 5, Index)

            ' Writes the flag byte at the same slot offset 17 that the getter reads, leaving the
            ' label bytes untouched.
            PutField(DataIndex, i_CustomFields + ((i - 1) * 18) + 17, New_CustomFieldEnabled)

        End Set
    End Property
    Public Property CustomFieldLabel(ByVal Index As Short) As String
        Get
            Dim i As Short

            i = GetIndex(1, 5, Index)

            ' The label occupies the first 17 bytes of its slot, so Index 3 under version 19 reads
            ' from 1876 up to the flag at 1893.
            CustomFieldLabel = GetString(DataIndex, i_CustomFields + ((i - 1) * 18), 17)

        End Get
        Set(ByVal New_CustomFieldLabel As String)
            Dim i As Short

            i = GetIndex(1, 5, Index)

            ' The width 17 matches the getter and the distance from slot start to the enable flag,
            ' so labels written here read back the same way.
            PutString(DataIndex, i_CustomFields + ((i - 1) * 18), New_CustomFieldLabel, 17)

        End Set
    End Property
    Public Property DisplayLastNameFirst() As Boolean
        Get

            ' A single flag read with no version test; every branch of IndexSet gives it a
            ' non-negative position, directly after the five custom field slots (1840 + 5 * 18 =
            ' 1930 in version 19).
            DisplayLastNameFirst = GetField(DataIndex, i_DisplayLastNameFirst)

        End Get
        Set(ByVal New_DisplayLastNameFirst As Boolean)

            PutField(DataIndex, i_DisplayLastNameFirst, New_DisplayLastNameFirst)

        End Set
    End Property
    ' PAYROLL properties (again)
    Public Property EEAdjust(ByVal Index1 As Short, ByVal Index2 As Short) As Byte
        Get
            Dim x As Short
            Dim i As Short

            ' A missing employee block returns 0 instead of computing a position from the negative
            ' base.
            If i_EEBase < 0 Then
                Return 0
            End If

            ' Index1 selects a zero-based entry from 0 to 30 and Index2 a one-based byte among six
            ' adjustment bytes. Under version 16, Index1 = 1 and Index2 = 3 give 1027 + 95 + 63 +
            ' 2 = 1187.
            x = GetIndex(0, 30, Index1) * EEFIELDS
            i = GetIndex(1, 6, Index2)

            EEAdjust = GetByte(DataIndex, i_EEBase + x + IEEAdj + (i - 1))

        End Get
        Set(ByVal New_EEAdjust As Byte)
            Dim x As Short
            Dim i As Short

            If i_EEBase >= 0 Then
                x = GetIndex(0, 30, Index1) * EEFIELDS
                i = GetIndex(1, 6, Index2)

                ' The write uses the same position arithmetic as the getter, and only when an
                ' employee block exists.
                PutByte(DataIndex, i_EEBase + x + IEEAdj + (i - 1), New_EEAdjust)
            End If

        End Set
    End Property
    Public Property EEAmount(ByVal Index As Short) As Double
        Get
            Dim x As Short
            Dim i As Short

            ' Layouts below 13 set IEEAmount to -1, so this getter tests the field offset as well
            ' as the base, the same pair of tests that ClearRecord uses.
            If i_EEBase < 0 OrElse IEEAmount < 0 Then
                Return 0
            End If

            i = GetIndex(0, 30, Index)
            x = i * EEFIELDS

            ' Entry 2 under version 16 reads at 1027 + 49 + 190 = 1266; under version 13 at 1005 +
            ' 34 + 120 = 1159.
            EEAmount = GetDouble(DataIndex, i_EEBase + IEEAmount + x)

        End Get
        Set(ByVal New_EEAmount As Double)
            Dim x As Short
            Dim i As Short

            If i_EEBase >= 0 AndAlso IEEAmount >= 0 Then
                i = GetIndex(0, 30, Index)
                x = i * EEFIELDS

                PutDouble(DataIndex, i_EEBase + IEEAmount + x, New_EEAmount)
            End If

        End Set
    End Property
    Public Property EECalc(ByVal Index As Short) As Boolean
        Get

            Dim x As Short
            Dim i As Short

            If i_EEBase < 0 Then
                ' Leaving the Get without assigning returns the Boolean default, so a record with
                ' no employee block reports False.
                Exit Property
            End If

            i = GetIndex(0, 30, Index)
            x = i * EEFIELDS

            ' The calc flag sits at entry offset 17 from version 11 on and at 29 before it; entry
            ' 0 under version 11 is byte 14 + 17 = 31.
            EECalc = GetField(DataIndex, i_EEBase + IEECalc + x)

        End Get
        Set(ByVal New_EECalc As Boolean)

            Dim x As Short
            Dim i As Short

            If i_EEBase >= 0 Then
                i = GetIndex(0, 30, Index)
                x = i * EEFIELDS

                PutField(DataIndex, i_EEBase + IEECalc + x, New_EECalc)
            End If

        End Set
    End Property
    Public Property EECalcName(ByVal Index As Short) As String
        Get
            Dim x As Short
            Dim i As Short
            Dim intLen As Short

            If i_EEBase < 0 Then
                Return String.Empty.ToString
            End If

            i = GetIndex(0, 30, Index)
            x = i * EEFIELDS

            ' Version 16 widens the calc name to 31 bytes, which is why IndexSet moves the amount
            ' from offset 34 to 49 (18 + 16 = 34 against 18 + 31 = 49).
            If dVersion >= 16 Then
                intLen = 31
            Else
                intLen = 16
            End If

            EECalcName = GetString(DataIndex, i_EEBase + IEECalcName + x, intLen)

        End Get
        Set(ByVal New_EECalcName As String)

            Dim i As Short
            Dim x As Short
            Dim intLen As Short

            If i_EEBase >= 0 Then
                i = GetIndex(0, 30, Index)
                x = i * EEFIELDS

                ' The width must match the getter's so a name written here reads back identically
                ' and stays inside the space before the amount field.
                If dVersion >= 16 Then
                    intLen = 31
                Else
                    intLen = 16
                End If

                PutString(DataIndex, i_EEBase + IEECalcName + x, New_EECalcName, intLen)
            End If

        End Set
    End Property
    Public Property EECategory(ByVal Index As Short) As Integer
        Get
            Dim x As Short
            Dim i As Short

            If i_EEBase < 0 Then
                Return 0
            End If

            i = GetIndex(0, 30, Index)
            x = i * EEFIELDS

            ' Category is a four-byte value that only version 16 and later layouts place, at
            ' offset 75; entry 4 under version 16 is at 1027 + 75 + 4 * 95 = 1482.
            EECategory = GetInt32(DataIndex, i_EEBase + IEECategory + x)

        End Get
        Set(ByVal New_EECategory As Integer)
            Dim x As Short
            Dim i As Short

            If i_EEBase >= 0 Then
                i = GetIndex(0, 30, Index)
                x = i * EEFIELDS

                PutInt32(DataIndex, i_EEBase + IEECategory + x, New_EECategory)
            End If

        End Set
    End Property
    Public Property EEContraAccountIndex(ByVal Index As Short) As Integer
        Get
            Dim x As Short
            Dim i As Short

            If i_EEBase < 0 Then
                Return 0
            End If

            i = GetIndex(0, 30, Index)
            x = i * EEFIELDS

            ' The contra account index sits at offset 71 from version 16, 56 for 13 to 15, 42 for
            ' 11 and 12, and 54 below 11.
            EEContraAccountIndex = GetInt32(DataIndex, i_EEBase + IEEContraAcount + x)

        End Get
        Set(ByVal New_EEContraAccountIndex As Integer)

            Dim x As Short
            Dim i As Short

            If i_EEBase >= 0 Then
                i = GetIndex(0, 30, Index)
                x = i * EEFIELDS

                PutInt32(DataIndex, i_EEBase + IEEContraAcount + x, New_EEContraAccountIndex)
            End If

        End Set
    End Property
    Public Property EEDescription(ByVal Index As Short) As String
        Get

            Dim x As Short
            Dim i As Short

            If i_EEBase < 0 Then
                Return String.Empty.ToString
            End If

            i = GetIndex(0, 30, Index)
            x = i * EEFIELDS

            ' Every layout starts an entry with its 12-byte description, so entry n's text begins
            ' exactly at i_EEBase + n * EEFIELDS; entry 30 under version 11 starts at 14 + 30 * 46
            ' = 1394.
            EEDescription = GetString(DataIndex, i_EEBase + IEEDescription + x, 12)

        End Get
        Set(ByVal New_EEDescription As String)

            Dim x As Short
            Dim i As Short

            If i_EEBase >= 0 Then
                i = GetIndex(0, 30, Index)
                x = i * EEFIELDS

                PutString(DataIndex, i_EEBase + IEEDescription + x, New_EEDescription, 12)
            End If

        End Set
    End Property
    Public Property EEEmployer(ByVal Index As Short) As Boolean
        Get

            Dim x As Short
            Dim i As Short

            If i_EEBase < 0 Then
                Exit Property
            End If

            i = GetIndex(0, 30, Index)
            x = i * EEFIELDS

            ' The employer-liability flag sits at offset 69, 54, 40 or 52 depending on the layout,
            ' directly after the six adjustment bytes in each one.
            EEEmployer = GetField(DataIndex, i_EEBase + IEEEmployerLiability + x)

        End Get
        Set(ByVal New_EEEmployer As Boolean)

            Dim x As Short
            Dim i As Short

            If i_EEBase >= 0 Then
                i = GetIndex(0, 30, Index)
                x = i * EEFIELDS

                PutField(DataIndex, i_EEBase + IEEEmployerLiability + x, New_EEEmployer)
            End If

        End Set
    End Property
    Public Property EEFrequency(ByVal Index As Short) As String
        Get
            Dim x As Short
            Dim i As Short

            If i_EEBase < 0 Then
                Return String.Empty.ToString
            End If

            i = GetIndex(0, 30, Index)
            x = i * EEFIELDS

            ' A two-byte frequency code at offset 61 from version 16 and 46 for versions 13 to 15,
            ' placed right after the amount's space and before the adjustment bytes.
            EEFrequency = GetString(DataIndex, i_EEBase + IEEFrequency + x, 2)

        End Get
        Set(ByVal New_EEFrequency As String)

            Dim x As Short
            Dim i As Short

            If i_EEBase >= 0 Then
                i = GetIndex(0, 30, Index)
                x = i * EEFIELDS

                PutString(DataIndex, i_EEBase + IEEFrequency + x, New_EEFrequency, 2)
            End If

        End Set
    End Property
    Public Property EEGLAccountIndex(ByVal Index As Short) As Integer
        Get
            Dim x As Short
            Dim i As Short

            If i_EEBase < 0 Then
                Return 0
            End If

            i = GetIndex(0, 30, Index)
            x = i * EEFIELDS

            ' The GL account index occupies the four bytes after the memo byte, offset 13 to 16,
            ' which is why the calc flag follows at 17 from version 11 on.
            EEGLAccountIndex = GetInt32(DataIndex, i_EEBase + IEEGLIndex + x)

        End Get
        Set(ByVal New_EEGLAccountIndex As Integer)

            Dim x As Short
            Dim i As Short

            If i_EEBase >= 0 Then
                i = GetIndex(0, 30, Index)
                x = i * EEFIELDS

                PutInt32(DataIndex, i_EEBase + IEEGLIndex + x, New_EEGLAccountIndex)
            End If
        End Set
    End Property
    Public Property EEMemo(ByVal Index As Short) As Boolean
        Get

            Dim x As Short
            Dim i As Short

            If i_EEBase < 0 Then
                Exit Property
            End If

            i = GetIndex(0, 30, Index)
            x = i * EEFIELDS

            ' The memo-only flag is the byte right after the 12-byte description in every layout.
            EEMemo = GetField(DataIndex, i_EEBase + IEEMemoOnly + x)

        End Get
        Set(ByVal New_EEMemo As Boolean)

            Dim x As Short
            Dim i As Short

            If i_EEBase >= 0 Then
                i = GetIndex(0, 30, Index)
                x = i * EEFIELDS

                PutField(DataIndex, i_EEBase + IEEMemoOnly + x, New_EEMemo)
            End If
        End Set
    End Property
    Public Property EERelatedField(ByVal Index As Short) As Integer
        Get
            Dim x As Short
            Dim i As Short

            If i_EEBase < 0 Then
                Return 0
            End If

            i = GetIndex(0, 30, Index)
            x = i * EEFIELDS

            ' Offset 91 is the last four bytes of a 95-byte version 16 entry (91 + 4 = 95).
            EERelatedField = GetInt32(DataIndex, i_EEBase + IEERelatedField + x)

        End Get
        Set(ByVal New_EERelatedField As Integer)

            Dim x As Short
            Dim i As Short

            If i_EEBase >= 0 Then
                i = GetIndex(0, 30, Index)
                x = i * EEFIELDS

                PutInt32(DataIndex, i_EEBase + IEERelatedField + x, New_EERelatedField)
            End If

        End Set
    End Property
    Public Property EERun(ByVal Index As Short) As Boolean
        Get

            Dim x As Short
            Dim i As Short

            If i_EEBase < 0 Then
                Exit Property
            End If

            i = GetIndex(0, 30, Index)
            x = i * EEFIELDS

            ' The run flag follows the employer-liability byte: offset 70, 55, 41 or 53 depending
            ' on the layout.
            EERun = GetField(DataIndex, i_EEBase + IEERun + x)

        End Get
        Set(ByVal New_EERun As Boolean)

            Dim x As Short
            Dim i As Short

            If i_EEBase >= 0 Then
                i = GetIndex(0, 30, Index)
                x = i * EEFIELDS

                PutField(DataIndex, i_EEBase + IEERun + x, New_EERun)
            End If
        End Set
    End Property
    Public Property EESequence(ByVal Index As Short) As Integer
        Get
            Dim x As Short
            Dim i As Short

            If i_EEBase < 0 Then
                Return 0
            End If

            i = GetIndex(0, 30, Index)
            x = i * EEFIELDS

            ' Sequence is a four-byte value at offset 83 in the version 16 entry layout.
            EESequence = GetInt32(DataIndex, i_EEBase + IEESequence + x)

        End Get
        Set(ByVal New_EESequence As Integer)
            Dim x As Short
            Dim i As Short

            If i_EEBase >= 0 Then
                i = GetIndex(0, 30, Index)
                x = i * EEFIELDS

                PutInt32(DataIndex, i_EEBase + IEESequence + x, New_EESequence)
            End If

        End Set
    End Property
    Public Property EEStatus(ByVal Index As Short) As Integer
        Get
            Dim x As Short
            Dim i As Short

            If i_EEBase < 0 Then
                Return 0
            End If

            i = GetIndex(0, 30, Index)
            x = i * EEFIELDS

            ' Status is a four-byte value at offset 87 in the version 16 entry layout.
            EEStatus = GetInt32(DataIndex, i_EEBase + IEEStatus + x)

        End Get
        Set(ByVal New_EEStatus As Integer)

            Dim x As Short
            Dim i As Short

            If i_EEBase >= 0 Then
                i = GetIndex(0, 30, Index)
                x = i * EEFIELDS

                PutInt32(DataIndex, i_EEBase + IEEStatus + x, New_EEStatus)
            End If

        End Set
    End Property
    Public Property EESubcategory(ByVal Index As Short) As Integer
        Get
            Dim x As Short
            Dim i As Short

            If i_EEBase < 0 Then
                Return 0
            End If

            i = GetIndex(0, 30, Index)
            x = i * EEFIELDS

            ' Subcategory is a four-byte value at offset 79, between category at 75 and sequence
            ' at 83.
            EESubcategory = GetInt32(DataIndex, i_EEBase + IEESubcategory + x)

        End Get
        Set(ByVal New_EESubcategory As Integer)
            Dim x As Short
            Dim i As Short

            If i_EEBase >= 0 Then
                i = GetIndex(0, 30, Index)
                x = i * EEFIELDS

                PutInt32(DataIndex, i_EEBase + IEESubcategory + x, New_EESubcategory)
            End If

        End Set
    End Property
    Public Property EmployeeStatus(ByVal Index As Short) As String
        Get
            Dim i As Short

            ' Only layouts from version 17 on place this block; earlier ones set -1 and the getter
            ' returns an empty string.
            If i_EmployeeStatus < 0 Then
                Return String.Empty
            End If

            i = GetIndex(1, 10, Index)

            ' Ten one-based 51-byte strings: Index 2 under version 19 starts at 2185 + 51 = 2236,
            ' and the block ends at 2185 + 510 = 2695 where ReviewRating begins.
            EmployeeStatus = GetString(DataIndex, i_EmployeeStatus + ((i - 1) * 51), 51)

        End Get
        Set(ByVal New_EmployeeStatus As String)
            Dim i As Short

            If i_EmployeeStatus >= 0 Then
                i = GetIndex(1, 10, Index)

                PutString(DataIndex, i_EmployeeStatus + ((i - 1) * 51), New_EmployeeStatus, 51)
            End If

        End Set
    End Property
    Public Property ERAdjust(ByVal Index1 As Short, ByVal Index2 As Short) As Byte
        Get
            Dim x As Short
            Dim i As Short

            ' Employer entries are numbered 1 to 10, so one is subtracted before multiplying by
            ' ERFIELDS. Under version 16, Index1 = 2 and Index2 = 6 give 3972 + 95 + 63 + 5 =
            ' 4135.
            x = (GetIndex(1, 10, Index1) - 1) * ERFIELDS
            i = GetIndex(1, 6, Index2)

            ERAdjust = GetByte(DataIndex, i_ERBase + x + IERAdj + (i - 1))

        End Get
        Set(ByVal New_ERAdjust As Byte)
            Dim x As Short
            Dim i As Short

            x = (GetIndex(1, 10, Index1) - 1) * ERFIELDS
            i = GetIndex(1, 6, Index2)

            PutByte(DataIndex, i_ERBase + x + IERAdj + (i - 1), New_ERAdjust)

        End Set
    End Property
    Public Property ERAmount(ByVal Index As Short) As Double
        Get
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            ' Index 1 under version 16 reads the amount at 3972 + 0 + 49 = 4021; Index 10 at 3972
            ' + 855 + 49 = 4876.
            ERAmount = GetDouble(DataIndex, i_ERBase + IERAmount + x)

        End Get
        Set(ByVal New_ERAmount As Double)
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            PutDouble(DataIndex, i_ERBase + IERAmount + x, New_ERAmount)

        End Set
    End Property
    Public Property ERCalc(ByVal Index As Short) As Boolean
        Get
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            ' The calc flag uses the same entry offset as the employee layout, 17 from version 11
            ' and 29 before it.
            ERCalc = GetField(DataIndex, i_ERBase + IERCalc + x)

        End Get
        Set(ByVal New_ERCalc As Boolean)
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            PutField(DataIndex, i_ERBase + IERCalc + x, New_ERCalc)

        End Set
    End Property
    Public Property ERCalcName(ByVal Index As Short) As String
        Get
            Dim x As Short
            Dim i As Short
            Dim intLen As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS
            ' The same version rule as EECalcName: 31-byte names from version 16 on, 16 bytes
            ' before.
            If dVersion >= 16 Then
                intLen = 31
            Else
                intLen = 16
            End If

            ERCalcName = GetString(DataIndex, i_ERBase + IERCalcName + x, intLen)

        End Get
        Set(ByVal New_ERCalcName As String)
            Dim x As Short
            Dim i As Short
            Dim intLen As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            If dVersion >= 16 Then
                intLen = 31
            Else
                intLen = 16
            End If

            ' The width chosen above must agree with the getter so the name round-trips and stays
            ' ahead of the amount field.
            PutString(DataIndex, i_ERBase + IERCalcName + x, New_ERCalcName, intLen)

        End Set
    End Property
    Public Property ERCategory(ByVal Index As Short) As Integer
        Get
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            ' Category exists in the version 16 employer layout at offset 75; Index 3 under
            ' version 16 is at 3972 + 190 + 75 = 4237.
            ERCategory = GetInt32(DataIndex, i_ERBase + IERCategory + x)

        End Get
        Set(ByVal New_ERCategory As Integer)
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            PutInt32(DataIndex, i_ERBase + IERCategory + x, New_ERCategory)

        End Set
    End Property
    Public Property ERDescription(ByVal Index As Short) As String
        Get
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            ' The 12-byte description starts each employer entry, so Index 1 reads directly at
            ' i_ERBase.
            ERDescription = GetString(DataIndex, i_ERBase + IERDescription + x, 12)

        End Get
        Set(ByVal New_ERDescription As String)
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            PutString(DataIndex, i_ERBase + IERDescription + x, New_ERDescription, 12)

        End Set
    End Property
    Public Property EREmployer(ByVal Index As Short) As Boolean
        Get

            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            ' The employer-liability flag uses the same entry offsets as the employee layout.
            EREmployer = GetField(DataIndex, i_ERBase + IEREmployerLiability + x)

        End Get
        Set(ByVal New_EREmployer As Boolean)
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            PutField(DataIndex, i_ERBase + IEREmployerLiability + x, New_EREmployer)

        End Set
    End Property
    Public Property ERExpenseAccountIndex(ByVal Index As Short) As Integer
        Get
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            ' Employer entries hold an expense account index at the offset where employee entries
            ' hold the contra account index (71, 56, 42 or 54).
            ERExpenseAccountIndex = GetInt32(DataIndex, i_ERBase + IEREAIndex + x)

        End Get
        Set(ByVal New_ERExpenseAccountIndex As Integer)
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            PutInt32(DataIndex, i_ERBase + IEREAIndex + x, New_ERExpenseAccountIndex)

        End Set
    End Property
    Public Property ERFrequency(ByVal Index As Short) As String
        Get
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            GetString(DataIndex, i_ERBase + IERFrequency + x, 2)

            ' The two-byte frequency code sits at offset 61 under version 16 and 46 under versions
            ' 13 to 15.
            ERFrequency = GetString(DataIndex, i_ERBase + IERFrequency + x, 2)

        End Get
        Set(ByVal New_ERFrequency As String)
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            PutString(DataIndex, i_ERBase + IERFrequency + x, New_ERFrequency, 2)

        End Set
    End Property
    Public Property ERLiabilityAccountIndex(ByVal Index As Short) As Integer
        Get
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            ' The liability account index is at offset 13 in every employer layout, including the
            ' one below version 11.
            ERLiabilityAccountIndex = GetInt32(DataIndex, i_ERBase + IERLAIndex + x)

        End Get
        Set(ByVal New_ERLiabilityAccountIndex As Integer)
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            PutInt32(DataIndex, i_ERBase + IERLAIndex + x, New_ERLiabilityAccountIndex)

        End Set
    End Property
    Public Property ERMemo(ByVal Index As Short) As Boolean
        Get

            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            ' The memo-only flag is the byte right after the 12-byte description.
            ERMemo = GetField(DataIndex, i_ERBase + IERMemoOnly + x)

        End Get
        Set(ByVal New_ERMemo As Boolean)
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            PutField(DataIndex, i_ERBase + IERMemoOnly + x, New_ERMemo)

        End Set
    End Property
    Public Property ERRelatedField(ByVal Index As Short) As Integer
        Get
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            ' Related field is a four-byte value ending the 95-byte version 16 entry at offset 91.
            ERRelatedField = GetInt32(DataIndex, i_ERBase + IERRelatedField + x)

        End Get
        Set(ByVal New_ERRelatedField As Integer)
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            PutInt32(DataIndex, i_ERBase + IERRelatedField + x, New_ERRelatedField)

        End Set
    End Property
    Public Property ERRun(ByVal Index As Short) As Boolean
        Get

            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            ' The run flag follows the employer-liability byte at offset 70, 55, 41 or 53.
            ERRun = GetField(DataIndex, i_ERBase + IERRun + x)

        End Get
        Set(ByVal New_ERRun As Boolean)

            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            PutField(DataIndex, i_ERBase + IERRun + x, New_ERRun)

        End Set
    End Property
    Public Property ERSequence(ByVal Index As Short) As Integer
        Get
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            ' Sequence is a four-byte value at offset 83 in the version 16 employer layout.
            ERSequence = GetInt32(DataIndex, i_ERBase + IERSequence + x)

        End Get
        Set(ByVal New_ERSequence As Integer)
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            PutInt32(DataIndex, i_ERBase + IERSequence + x, New_ERSequence)

        End Set
    End Property
    Public Property ERStatus(ByVal Index As Short) As Integer
        Get
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            ' Status is a four-byte value at offset 87 in the version 16 employer layout.
            ERStatus = GetInt32(DataIndex, i_ERBase + IERStatus + x)

        End Get
        Set(ByVal New_ERStatus As Integer)
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            PutInt32(DataIndex, i_ERBase + IERStatus + x, New_ERStatus)

        End Set
    End Property
    Public Property ERSubcategory(ByVal Index As Short) As Integer
        Get
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            ' Subcategory is a four-byte value at offset 79 in the version 16 employer layout.
            ERSubcategory = GetInt32(DataIndex, i_ERBase + IERSubcategory + x)

        End Get
        Set(ByVal New_ERSubcategory As Integer)
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 10, Index)
            x = (i - 1) * ERFIELDS

            PutInt32(DataIndex, i_ERBase + IERSubcategory + x, New_ERSubcategory)

        End Set
    End Property
    ' PAYROLL properties
    Public Property FederalFields(ByVal Index As Short) As Byte
        Get
            Dim i As Short

            If i_FederalFields1 = -1 Then
                Return 0
            Else
                i = GetIndex(1, 6, Index)
                ' Six one-based bytes: Index 6 under version 16 is at 1015 + 5 = 1020, the byte
                ' just before StateFields at 1021.
                FederalFields = GetByte(DataIndex, i_FederalFields1 + (i - 1))
            End If

        End Get
        Set(ByVal New_FederalFields As Byte)
            Dim i As Short

            If i_FederalFields1 >= 0 Then
                i = GetIndex(1, 6, Index)
                PutByte(DataIndex, i_FederalFields1 + (i - 1), New_FederalFields)
            End If

        End Set
    End Property
    Public Property GUID_PR() As String
        Get

            ' From version 14 the GUID starts at 2, after the two-byte ID at 0, and its 16 bytes
            ' end exactly at the update counter at 18.
            GUID_PR = GetGuid(DataIndex, i_Guid_PR)

        End Get
        Set(ByVal New_GUID_PR As String)

            PutGuid(DataIndex, i_Guid_PR, New_GUID_PR)

        End Set
    End Property
    Public Property HoursDescription(ByVal Index As Short) As String
        Get
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 20, Index)
            ' Hours slots are i_HoursCount bytes apart: Index 2 under version 19 starts at 1440 +
            ' 20 = 1460, and in a layout below 11 at 3562 + 32 = 3594.
            x = (i - 1) * i_HoursCount

            HoursDescription = GetString(DataIndex, i_Hours + x, 16)

        End Get
        Set(ByVal New_HoursDescription As String)
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 20, Index)
            x = (i - 1) * i_HoursCount

            PutString(DataIndex, i_Hours + x, New_HoursDescription, 16)

        End Set
    End Property
    Public Property HoursGLAccountIndex(ByVal Index As Short) As Integer
        Get
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 20, Index)
            x = (i - 1) * i_HoursCount

            ' The GL index follows the 16-byte description at slot offset 16; 16 + 4 = 20 fills a
            ' slot exactly from version 11 on.
            HoursGLAccountIndex = GetInt32(DataIndex, i_Hours + x + 16)

        End Get
        Set(ByVal New_HoursGLAccountIndex As Integer)
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 20, Index)
            x = (i - 1) * i_HoursCount

            PutInt32(DataIndex, i_Hours + x + 16, New_HoursGLAccountIndex)

        End Set
    End Property
    Public Property LastUpdateCounter_PR() As Integer
        Get

            ' A four-byte counter at 18 from version 14, just after the GUID; earlier layouts set
            ' -1.
            LastUpdateCounter_PR = GetInt32(DataIndex, i_LastUpdateCounter_PR)

        End Get
        Set(ByVal New_LastUpdateCounter_PR As Integer)

            PutInt32(DataIndex, i_LastUpdateCounter_PR, New_LastUpdateCounter_PR)

        End Set
    End Property
    Public Property MultiCash() As Boolean
        Get

            ' A single byte that version 16 places at 4947, right after the 21-byte NextCheck
            ' (4926 + 21) and before Salary at 4948.
            MultiCash = GetField(DataIndex, i_MultiCash)

        End Get
        Set(ByVal New_MultiCash As Boolean)

            PutField(DataIndex, i_MultiCash, New_MultiCash)

        End Set
    End Property
    Public Property NextCheck() As String
        Get

            ' A 21-byte string; under version 19 it runs from 1019 to 1039, with Salary starting
            ' at 1019 + 21 = 1040.
            NextCheck = GetString(DataIndex, i_NextCheck, 21)

        End Get
        Set(ByVal New_NextCheck As String)
            PutString(DataIndex, i_NextCheck, New_NextCheck, 21)

        End Set
    End Property
    Public ReadOnly Property NLabels() As Short
        Get
            Dim cntr As Short

            ' Counts how many of the five 18-byte slots report true from GetField at the slot's
            ' first byte, the same position where CustomFieldLabel's text starts; slot 4 under
            ' version 19 is byte 1840 + 54 = 1894.
            NLabels = 0

            For cntr = 1 To 5
                If GetField(DataIndex, i_CustomFields + ((cntr - 1) * 18)) Then
                    NLabels = NLabels + 1
                End If
            Next cntr
        End Get
    End Property
    Public Property PayrollCashAccountIndex() As Integer
        Get

            ' A four-byte index placed right after the employer block in the older layouts: under
            ' version 16, 3972 + 10 * 95 = 4922.
            PayrollCashAccountIndex = GetInt32(DataIndex, i_PCAIndex)

        End Get
        Set(ByVal New_PayrollCashAccountIndex As Integer)

            PutInt32(DataIndex, i_PCAIndex, New_PayrollCashAccountIndex)

        End Set
    End Property
    Public Property PRDeductAddOrder(ByVal Index As Short) As Short
        Get
            Dim i As Short

            ' Indexes 0 to 40, two bytes each: Index 5 under version 19 is at 1942 + 10 = 1952.
            ' Versions below 16 set the base to -10000.
            i = GetIndex(0, 40, Index)

            PRDeductAddOrder = GetInt16(DataIndex, i_PRDeductAddOrder + (i * 2))

        End Get
        Set(ByVal New_PRDeductAddOrder As Short)
            Dim i As Short

            i = GetIndex(0, 40, Index)

            PutInt16(DataIndex, i_PRDeductAddOrder + (i * 2), New_PRDeductAddOrder)

        End Set
    End Property
    Public Property PRHrPayTypesOrder(ByVal Index As Short) As Short
        Get
            Dim i As Short

            ' Twenty two-byte entries numbered 0 to 19; under version 19 they end at 2104 + 40 =
            ' 2144, where the salaried order begins.
            i = GetIndex(0, 19, Index)

            PRHrPayTypesOrder = GetInt16(DataIndex, i_PRHrPayTypesOrder + (i * 2))

        End Get
        Set(ByVal New_PRHrPayTypesOrder As Short)
            Dim i As Short

            i = GetIndex(0, 19, Index)

            PutInt16(DataIndex, i_PRHrPayTypesOrder + (i * 2), New_PRHrPayTypesOrder)

        End Set
    End Property
    Public Property PRSalPayTypesOrder(ByVal Index As Short) As Short
        Get
            Dim i As Short

            i = GetIndex(0, 19, Index)

            ' Twenty two-byte entries; under version 19 they end at 2144 + 40 = 2184, which is
            ' ReclassificationReq's byte.
            PRSalPayTypesOrder = GetInt16(DataIndex, i_PRSalPayTypesOrder + (i * 2))

        End Get
        Set(ByVal New_PRSalPayTypesOrder As Short)
            Dim i As Short

            i = GetIndex(0, 19, Index)

            PutInt16(DataIndex, i_PRSalPayTypesOrder + (i * 2), New_PRSalPayTypesOrder)

        End Set
    End Property
    Public Property PRWizBookmark() As Integer
        Get

            ' Four bytes, placed four after the high bookmark (5846 against 5842 in version 16);
            ' versions below 16 set -1.
            PRWizBookmark = GetInt32(DataIndex, i_PRWizBookmark)

        End Get
        Set(ByVal New_PRWizBookmark As Integer)

            PutInt32(DataIndex, i_PRWizBookmark, New_PRWizBookmark)

        End Set
    End Property
    Public Property PRWizHighBookmark() As Integer
        Get

            ' Four bytes directly after DisplayLastNameFirst's area (1934 in version 19, 5842 in
            ' version 16); versions below 16 set -1.
            PRWizHighBookmark = GetInt32(DataIndex, i_PRWizHighBookmark)

        End Get
        Set(ByVal New_PRWizHighBookmark As Integer)

            PutInt32(DataIndex, i_PRWizHighBookmark, New_PRWizHighBookmark)

        End Set
    End Property
    Public Property ReclassificationReq() As Boolean
        Get

            ' A single byte at 6012 under version 16, directly before the status block that
            ' versions 17 and 18 start at 6013.
            ReclassificationReq = GetField(DataIndex, i_ReclassificationReq)

        End Get
        Set(ByVal New_ReclassificationReq As Boolean)

            PutField(DataIndex, i_ReclassificationReq, New_ReclassificationReq)

        End Set
    End Property
    Public Property ReviewRating(ByVal Index As Short) As String
        Get
            Dim i As Short

            ' The test catches the -10000 that layouts without ratings use, so the getter returns
            ' an empty string for them.
            If i_ReviewRating < 0 Then
                Return String.Empty
            Else
                i = GetIndex(1, 10, Index)
                ' Ten one-based 51-byte strings: Index 10 under versions 17 and 18 starts at 6523
                ' + 9 * 51 = 6982.
                ReviewRating = GetString(DataIndex, i_ReviewRating + ((i - 1) * 51), 51)
            End If

        End Get
        Set(ByVal New_ReviewRating As String)
            Dim i As Short

            If i_ReviewRating >= 0 Then
                i = GetIndex(1, 10, Index)
                PutString(DataIndex, i_ReviewRating + ((i - 1) * 51), New_ReviewRating, 51)
            End If

        End Set
    End Property
    Public Property SalaryDescription(ByVal Index As Short) As String
        Get
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 20, Index)
            ' Salary slots share i_HoursCount as stride and sit right before the hours block:
            ' under version 19, 1040 + 20 * 20 = 1440 = i_Hours.
            x = (i - 1) * i_HoursCount

            SalaryDescription = GetString(DataIndex, i_Salary + x, 16)

        End Get
        Set(ByVal New_SalaryDescription As String)
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 20, Index)
            x = (i - 1) * i_HoursCount

            PutString(DataIndex, i_Salary + x, New_SalaryDescription, 16)

        End Set
    End Property
    Public Property SalaryGLAccountIndex(ByVal Index As Short) As Integer
        Get
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 20, Index)
            x = (i - 1) * i_HoursCount

            ' The GL index follows the 16-byte description at slot offset 16, the same slot shape
            ' the hours accessors use.
            SalaryGLAccountIndex = GetInt32(DataIndex, i_Salary + x + 16)

        End Get
        Set(ByVal New_SalaryGLAccountIndex As Integer)
            Dim x As Short
            Dim i As Short

            i = GetIndex(1, 20, Index)
            x = (i - 1) * i_HoursCount

            PutInt32(DataIndex, i_Salary + x + 16, New_SalaryGLAccountIndex)

        End Set
    End Property
    Public Property StateFields(ByVal Index As Short) As Byte
        Get
            Dim i As Short

            If i_StateFields1 = -1 Then
                Return 0
            Else
                i = GetIndex(1, 6, Index)
                ' Six one-based bytes following the federal bytes: under version 16 they run from
                ' 1021 to 1026, ending where the employee block starts at 1027.
                StateFields = GetByte(DataIndex, i_StateFields1 + (i - 1))
            End If

        End Get
        Set(ByVal New_StateFields As Byte)
            Dim i As Short

            If i_StateFields1 >= 0 Then
                i = GetIndex(1, 6, Index)
                PutByte(DataIndex, i_StateFields1 + (i - 1), New_StateFields)
            End If

        End Set
    End Property

    ' PAYROLL methods
    ' make PAYROLL file locations
    Private Sub IndexSet()

        'these variables set the locations for the Payroll file
        'NOTE: If the field doesn't exist in an older database version
        '- default the property to some location outside the record

        If dVersion >= 19 Then
            ' From version 19 the federal, state, employee, employer and multi-cash fields get
            ' negative positions and the remaining fields move down, so PCAIndex sits at 1015.
            i_ID_PR = 0
            i_Guid_PR = 2
            i_LastUpdateCounter_PR = 18
            i_PCAIndex = 1015
            i_NextCheck = 1019
            i_Salary = 1040
            i_Hours = 1440
            i_CustomFields = 1840
            i_DisplayLastNameFirst = 1930
            i_PRWizHighBookmark = 1934
            i_PRWizBookmark = 1938
            i_PRDeductAddOrder = 1942
            i_PRHrPayTypesOrder = 2104
            i_PRSalPayTypesOrder = 2144
            i_ReclassificationReq = 2184
            i_EmployeeStatus = 2185
            i_FederalFields1 = -1
            i_StateFields1 = -1
            i_EEBase = -1
            ' At -10000 the employer base stays negative after any entry offset is added, e.g.
            ' -10000 + 9 * 95 + 91 = -9054, whereas a base of -1 plus one 51-byte step would
            ' already land at byte 50.
            i_ERBase = -10000
            i_MultiCash = -1
            ' Directly after the ten 51-byte status strings: 2185 + 510 = 2695.
            i_ReviewRating = 2695
        ElseIf dVersion >= 16 Then
            ' The layout from 16 up to 19 is contiguous: 31 employee entries of 95 bytes run from
            ' 1027 to 1027 + 2945 = 3972, where the employer block starts, and 10 employer entries
            ' end at 3972 + 950 = 4922 = PCAIndex.
            i_ID_PR = 0
            i_Guid_PR = 2
            i_LastUpdateCounter_PR = 18
            i_FederalFields1 = 1015
            i_StateFields1 = 1021
            i_EEBase = 1027
            i_ERBase = 3972
            i_PCAIndex = 4922
            i_NextCheck = 4926
            i_MultiCash = 4947
            i_Salary = 4948
            i_Hours = 5348
            i_CustomFields = 5748
            i_DisplayLastNameFirst = 5838
            i_PRWizHighBookmark = 5842
            i_PRWizBookmark = 5846
            i_PRDeductAddOrder = 5850
            i_PRHrPayTypesOrder = 5932
            i_PRSalPayTypesOrder = 5972
            i_ReclassificationReq = 6012

            ' Only 17 and 18 add the status and rating blocks after ReclassificationReq; version
            ' 16 gets the negative markers the guarded accessors test for.
            If dVersion >= 17 Then
                i_EmployeeStatus = 6013
                i_ReviewRating = 6523
            Else
                i_EmployeeStatus = -1
                i_ReviewRating = -10000
            End If
        ElseIf dVersion >= 14 Then
            ' Versions 14 and 15 add the GUID and update counter, and the federal bytes move from
            ' 993 to 1013; the 20-byte shift equals the 16-byte GUID plus the 4-byte counter.
            i_ID_PR = 0
            i_Guid_PR = 2
            i_LastUpdateCounter_PR = 18
            i_FederalFields1 = 1013
            i_StateFields1 = 1019
            i_EEBase = 1025
            i_ERBase = 2885
            i_PCAIndex = 3485
            i_NextCheck = 3489
            i_MultiCash = 3510
            i_Salary = 3511
            i_Hours = 3911
            i_CustomFields = 4311
            i_DisplayLastNameFirst = 4401
            i_PRWizHighBookmark = -1
            i_PRWizBookmark = -1
            i_PRDeductAddOrder = -10000
            i_PRHrPayTypesOrder = -10000
            i_PRSalPayTypesOrder = -10000
            i_ReclassificationReq = -1
            i_EmployeeStatus = -1
            i_ReviewRating = -10000
        ElseIf dVersion >= 13 Then
            ' With 60-byte entries, 1005 + 31 * 60 = 2865 = i_ERBase and 2865 + 10 * 60 = 3465 =
            ' i_PCAIndex.
            i_ID_PR = 0
            i_Guid_PR = -1
            i_LastUpdateCounter_PR = -1
            i_FederalFields1 = 993
            i_StateFields1 = 999
            i_EEBase = 1005
            i_ERBase = 2865
            i_PCAIndex = 3465
            i_NextCheck = 3469
            i_MultiCash = 3490
            i_Salary = 3491
            i_Hours = 3891
            i_CustomFields = 4291
            i_DisplayLastNameFirst = 4381
            i_PRWizHighBookmark = -1
            i_PRWizBookmark = -1
            i_PRDeductAddOrder = -10000
            i_PRHrPayTypesOrder = -10000
            i_PRSalPayTypesOrder = -10000
            i_ReclassificationReq = -1
            i_EmployeeStatus = -1
            i_ReviewRating = -10000
        ElseIf dVersion >= 11 Then
            ' With 46-byte entries, 14 + 31 * 46 = 1440 = i_ERBase and 1440 + 10 * 46 = 1900 =
            ' i_PCAIndex.
            i_ID_PR = 0
            i_Guid_PR = -1
            i_LastUpdateCounter_PR = -1
            i_FederalFields1 = 2
            i_StateFields1 = 8
            i_EEBase = 14
            i_ERBase = 1440
            i_PCAIndex = 1900
            i_NextCheck = 1904
            i_MultiCash = 1925
            i_Salary = 1926
            i_Hours = 2326
            i_CustomFields = 2726
            i_DisplayLastNameFirst = 2816
            i_PRWizHighBookmark = -1
            i_PRWizBookmark = -1
            i_PRDeductAddOrder = -10000
            i_PRHrPayTypesOrder = -10000
            i_PRSalPayTypesOrder = -10000
            i_ReclassificationReq = -1
            i_EmployeeStatus = -1
            i_ReviewRating = -10000
        Else
            'dVersion < 11
            i_ID_PR = 0
            ' With 70-byte entries, 14 + 31 * 70 = 2184 = i_ERBase and 2184 + 700 = 2884 =
            ' i_PCAIndex; NextCheck then starts 16 bytes later at 2900, where other layouts leave
            ' 4.
            i_Guid_PR = -1
            i_LastUpdateCounter_PR = -1
            i_FederalFields1 = 2
            i_StateFields1 = 8
            i_EEBase = 14
            i_ERBase = 2184
            i_PCAIndex = 2884
            i_NextCheck = 2900
            i_MultiCash = 2921
            i_Salary = 2922
            i_Hours = 3562
            i_CustomFields = 4202
            i_DisplayLastNameFirst = 4292
            i_PRWizHighBookmark = -1
            i_PRWizBookmark = -1
            i_PRDeductAddOrder = -10000
            i_PRHrPayTypesOrder = -10000
            i_PRSalPayTypesOrder = -10000
            i_ReclassificationReq = -1
            i_EmployeeStatus = -1
            i_ReviewRating = -10000
        End If

        ' PAYROLL Constants
        '
        ' EE Constants
        If dVersion >= 16 Then
            ' From version 16 the calc name is 31 bytes (18 to 48), so the amount moves to 49, and
            ' the last four-byte field at 91 ends the 95-byte entry.
            IEEDescription = 0
            IEEMemoOnly = 12
            IEEGLIndex = 13
            IEECalc = 17
            IEECalcName = 18
            IEEAmount = 49
            IEEFrequency = 61
            IEEAdj = 63
            IEEEmployerLiability = 69
            IEERun = 70
            IEEContraAcount = 71
            IEECategory = 75
            IEESubcategory = 79
            IEESequence = 83
            IEEStatus = 87
            IEERelatedField = 91
            EEFIELDS = 95

            ' ER Constants
            IERDescription = 0
            IERMemoOnly = 12
            IERLAIndex = 13
            IERCalc = 17
            IERCalcName = 18
            IERAmount = 49
            IERFrequency = 61
            IERAdj = 63
            IEREmployerLiability = 69
            IERRun = 70
            IEREAIndex = 71
            IERCategory = 75
            IERSubcategory = 79
            IERSequence = 83
            IERStatus = 87
            IERRelatedField = 91
            ERFIELDS = 95
        ElseIf dVersion >= 13 Then
            ' Versions 13 to 15 keep a 16-byte calc name (18 to 33), so the amount starts at 34;
            ' the contra index at 56 plus four bytes ends the 60-byte entry.
            IEEDescription = 0
            IEEMemoOnly = 12
            IEEGLIndex = 13
            IEECalc = 17
            IEECalcName = 18
            IEEAmount = 34
            IEEFrequency = 46
            IEEAdj = 48
            IEEEmployerLiability = 54
            IEERun = 55
            IEEContraAcount = 56
            IEECategory = -1
            IEESubcategory = -1
            IEESequence = -1
            IEEStatus = -1
            IEERelatedField = -1
            EEFIELDS = 60

            ' ER Constants
            IERDescription = 0
            IERMemoOnly = 12
            IERLAIndex = 13
            IERCalc = 17
            IERCalcName = 18
            IERAmount = 34
            IERFrequency = 46
            IERAdj = 48
            IEREmployerLiability = 54
            IERRun = 55
            IEREAIndex = 56
            IERCategory = -1
            IERSubcategory = -1
            IERSequence = -1
            IERStatus = -1
            IERRelatedField = -1
            ERFIELDS = 60
        ElseIf dVersion >= 11 Then
            ' Versions 11 and 12 have no amount or frequency, so the adjustment bytes follow the
            ' calc name directly at 34, and the contra index at 42 plus four bytes ends the
            ' 46-byte entry.
            IEEDescription = 0
            IEEMemoOnly = 12
            IEEGLIndex = 13
            IEECalc = 17
            IEECalcName = 18
            IEEAmount = -1
            IEEFrequency = -1
            IEEAdj = 34
            IEEEmployerLiability = 40
            IEERun = 41
            IEEContraAcount = 42
            IEECategory = -1
            IEESubcategory = -1
            IEESequence = -1
            IEEStatus = -1
            EEFIELDS = 46
            IEERelatedField = -1

            ' ER Constants
            IERDescription = 0
            IERMemoOnly = 12
            IERLAIndex = 13
            IERCalc = 17
            IERCalcName = 18
            IERAmount = -1
            IERFrequency = -1
            IERAdj = 34
            IEREmployerLiability = 40
            IERRun = 41
            IEREAIndex = 42
            IERCategory = -1
            IERSubcategory = -1
            IERSequence = -1
            IERStatus = -1
            IERRelatedField = -1
            ERFIELDS = 46
        Else
            'dVersion < 11
            IEEDescription = 0
            ' Below version 11 the calc flag is at 29 and the 16-byte calc name runs from 30 to
            ' 45, putting the adjustment bytes at 46.
            IEEMemoOnly = 12
            IEEGLIndex = -1
            IEECalc = 29
            IEECalcName = 30
            IEEAmount = -1
            IEEFrequency = -1
            IEEAdj = 46
            IEEEmployerLiability = 52
            IEERun = 53
            IEEContraAcount = 54
            IEECategory = -1
            IEESubcategory = -1
            IEESequence = -1
            IEEStatus = -1
            EEFIELDS = 70
            IEERelatedField = -1

            ' ER Constants
            IERDescription = 0
            IERMemoOnly = 12
            IERLAIndex = 13
            IERCalc = 29
            IERCalcName = 30
            IERAmount = -1
            IERFrequency = -1
            IERAdj = 46
            IEREmployerLiability = 52
            IERRun = 53
            IEREAIndex = 54
            IERCategory = -1
            IERSubcategory = -1
            IERSequence = -1
            IERStatus = -1
            IERRelatedField = -1
            ERFIELDS = 70
        End If

        'Hours-Salary Fields
        If dVersion >= 11 Then
            ' From version 11 a slot is a 16-byte description plus a 4-byte GL index; the older
            ' 32-byte slot matches 20 * 32 = 640 = 3562 - 2922, the gap between i_Salary and
            ' i_Hours below version 11.
            i_HoursCount = 20
        Else
            i_HoursCount = 32
        End If
    End Sub

End Class
