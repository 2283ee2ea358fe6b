''' <summary>
''' Reads and writes one sales tax code record through the record buffer chosen by Initialize. Every
''' property uses offsets that Initialize sets from the file version, so Initialize must return True
''' before any property is used.
''' </summary>
<ComClass(TaxCodeRecord.ClassId, TaxCodeRecord.InterfaceId, TaxCodeRecord.EventsId)> _
Public Class TaxCodeRecord

#Region "COM GUIDs"
    Public Const ClassId As String = "1b5da678-daa9-414c-803a-5f7707ca7e0f"
    Public Const InterfaceId As String = "bdeb6de0-484a-4411-b265-79e0adec483d"
    Public Const EventsId As String = "2526b033-b725-47e8-84c9-6cd60f28a172"
#End Region

    Public Sub New()
        MyBase.New()
    End Sub

#Region " Dev Note "

    'All Methods and Properties of COM Class changed to PUBLIC

    '----------------------------------------------
    'Class is actually going to be public, so don't assume anything is private

#End Region

    'Version Control - Version 10
    '-----------------------------------
    'Replaced Obsolete Memo Functions
    '-----------------------------------

    'Version Control - Version 9
    '-----------------------------------
    ' Removed Old Variables
    '-----------------------------------

    'Version Control - Version 6
    '-----------------------------------
    ' Removed Sqaure Brackets for Fields
    '-----------------------------------


#Region "Select - Set - Reset"

    'Description: Initializes the Current Pointer to the Desired PB number
    'Return Value: True for Success, False for an Invalid PB number
    Public Function Initialize(ByVal pbNumber As Short) As Boolean

        'Store Values
        Me.pbNumber = pbNumber

        'Invalid Item ?
        If Me.pbNumber < 0 Then Return False

        'using paw file
        Me.curVersion = g_pb(Me.pbNumber).VERSION

        'Needs to be before any field access
        Set_FLD_Constants()

        ' Only here are the offsets set for this version. A negative number returns False earlier,
        ' but it is still stored and the offsets are left as they were.
        Return True

    End Function

    'Description: Clears the Current Record
    Public Function ClearRecord() As Short
        ' Clears the buffer for the stored pbNumber. Always returns 0.
        CLEAR_RECORD(pbNumber)
        Return 0
    End Function

#End Region


#Region "Current Record Value Get and Let functions"

    Public Property Authority(ByVal Index As Short) As String
        'Assumed Short
        Get
            'Note: Fields are accessed via parens () not brackets []
            Dim tempValue As Short
            tempValue = CompileArray(1, 5, Index)
            ' Five 9-character authority slots follow the description. A CompileArray result of 3
            ' gives 40 + 2 * 9 = 58.
            Return GET_TEXT(pbNumber, _FLD_Authority + ((tempValue - 1) * 9), 9)
        End Get
        Set(ByVal value As String)
            Dim tempValue As Short
            tempValue = CompileArray(1, 5, Index)
            PUT_TEXT(pbNumber, _FLD_Authority + ((tempValue - 1) * 9), Value, 9)
        End Set
    End Property

    'Description

    Public Property Description() As String
        Get
            Return GET_TEXT(pbNumber, _FLD_Description, 31)
        End Get
        Set(ByVal Value As String)
            PUT_TEXT(pbNumber, _FLD_Description, Value, 31)
        End Set
    End Property

    Public Property GUID() As String
        Get
            Return Get_Guid(pbNumber, _FLD_GUID)
        End Get
        Set(ByVal Value As String)
            PUT_GUID(pbNumber, _FLD_GUID, Value)
        End Set
    End Property

    'Update_Counter

    Public Property LastUpdateCounter() As Integer
        Get
            Return GET_LONG(pbNumber, _FLD_Last_Update_Counter)
        End Get
        Set(ByVal Value As Integer)
            PUT_LONG(pbNumber, _FLD_Last_Update_Counter, Value)
        End Set
    End Property

    'Properties without Array

    Public Property SalesTaxCode() As String
        Get
            Return GET_TEXT(pbNumber, _FLD_SalesTaxCode, 9)
        End Get
        Set(ByVal Value As String)
            PUT_TEXT(pbNumber, _FLD_SalesTaxCode, Value, 9)
        End Set
    End Property

    Public Property TaxFreight() As Boolean
        Get
            Return GET_BOOLEAN(pbNumber, _FLD_FreightTaxable)
        End Get
        Set(ByVal Value As Boolean)
            PUT_BOOLEAN(pbNumber, _FLD_FreightTaxable, Value)
        End Set
    End Property

#End Region


#Region "Constants"

    Private _FLD_SalesTaxCode As Short
    Private _FLD_Description As Short
    Private _FLD_Authority As Short
    Private _FLD_FreightTaxable As Short

    Private _FLD_GUID As Short
    Private _FLD_Last_Update_Counter As Short

    ''' <summary>
    ''' Set only by Initialize, and used by every field access below.
    ''' </summary>
    Private pbNumber As Short
    Private curVersion As Double

#End Region


#Region "Set Constants"

    'Set all the pointer data to the sales tax code record
    Private Sub Set_FLD_Constants()
        'Version Control and Constants

        'Common
        _FLD_SalesTaxCode = 0
        _FLD_Description = 9
        _FLD_Authority = 9 + 31
        ' Code 9 + description 31 + five authorities of 9 gives 85.
        _FLD_FreightTaxable = 9 + 31 + (5 * 9)

        'V10 Change:Moved to the end
        _FLD_GUID = -1
        ' Below version 10 both fields stay -1. From version 10 the GUID sits 2 past the freight
        ' flag at 87. From version 14 the counter follows the 16-byte GUID at 103.
        _FLD_Last_Update_Counter = -1

        If (curVersion >= 10) Then

            _FLD_GUID = _FLD_FreightTaxable + 2
        End If
        If (curVersion >= 14) Then

            _FLD_Last_Update_Counter = _FLD_GUID + 16
        End If

    End Sub

#End Region

End Class
