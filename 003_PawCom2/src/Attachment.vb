''' <summary>
''' These GUIDs must match the constants below and stay fixed, since COM clients bind by them.
''' </summary>
<Global.Microsoft.VisualBasic.ComClass("e525927f-7821-459b-bdf0-e8e75b2d5a2e", "6ccba64c-f71b-4240-88d1-3c9587c3757e", "328b5e59-d42b-4944-82ba-d0a243176ddd")> _
Public Class Attachment

    Public Const ClassId As String = "e525927f-7821-459b-bdf0-e8e75b2d5a2e"
    Public Const InterfaceId As String = "6ccba64c-f71b-4240-88d1-3c9587c3757e"
    Public Const EventsId As String = "328b5e59-d42b-4944-82ba-d0a243176ddd"

#Region "Constructor"

    Sub New()
        MyBase.New()
    End Sub

#End Region

#Region "Interface Functions"

    ''' <summary>
    ''' Initializes the PawBase with a Paw. This should be done only
    ''' immediately after the construction.
    ''' </summary>
    ''' <param name="pbNumber">A pointer to a PawBase object.</param>
    ''' <returns>True if successful, false if an invalid pbNumber was provided.</returns>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean

        ' The number is kept even when it is negative and False is returned.
        pbPawBase = pbNumber
        If pbPawBase < 0 Then Return False
        pbVersion = pb(pbPawBase).Version

        SetVersionData()

        Return True
    End Function

    ''' <summary>
    ''' Clears the data in the PawBase and initializes the default values.
    ''' </summary>
    ''' <returns>Always returns 0</returns>
    Public Function ClearRecord() As Short
        ClearData(pbPawBase)


        Return 0
    End Function

#End Region

#Region "Class Constants and Variables"

    'The "pb" Number which is tied to us.
    Private pbPawBase As Short
    Private pbVersion As Double

#End Region

#Region "Interface Properties"

    '----------------------------------------------------------------------
    'Property: BundleGUID
    '----------------------------------------------------------------------
    Public Property BundleGUID() As String
        Get
            Return GetGuidField(pbPawBase, piBundleGUID)
        End Get
        Set(ByVal value As String)
            SetGuidField(pbPawBase, piBundleGUID, value)
        End Set
    End Property

    'Field Accessors for piBundleGUID
    Private piBundleGUID As Short

    '----------------------------------------------------------------------
    'Property: Filename
    '----------------------------------------------------------------------
    Public Property Filename() As String
        Get
            ' The same 256 is used to read and to write. It fills offsets 32 to 287, up to
            ' OriginalSize.
            Return GetStringField(pbPawBase, piFilename, 256)
        End Get
        Set(ByVal value As String)
            SetStringField(pbPawBase, piFilename, value, 256)
        End Set
    End Property

    'Field Accessors for piFilename
    Private piFilename As Short

    '----------------------------------------------------------------------
    'Property: GUID
    '----------------------------------------------------------------------
    Public Property GUID() As String
        Get
            Return GetGuidField(pbPawBase, piGUID)
        End Get
        Set(ByVal value As String)
            SetGuidField(pbPawBase, piGUID, value)
        End Set
    End Property

    'Field Accessors for piGUID
    Private piGUID As Short

    '----------------------------------------------------------------------
    'Property: LastModified
    '----------------------------------------------------------------------
    Public Property LastModified() As String
        Get
            ' The file holds a Long, and callers see a string. Reads convert with
            ' MilitaryDateToString and writes go back through StringToMilitaryDate.
            Return MilitaryDateToString(GetLongField(pbPawBase, piLastModified))
        End Get
        Set(ByVal value As String)
            ' The converted value is written as a Long of 8 bytes at offset 292.
            Dim tempLastModified As Long

            StringToMilitaryDate(value, tempLastModified)
            SetLongField(pbPawBase, piLastModified, tempLastModified)
        End Set
    End Property

    'Field Accessors for piLastModified
    Private piLastModified As Short

    '----------------------------------------------------------------------
    'Property: LastUpdateCounter
    '----------------------------------------------------------------------
    Public Property LastUpdateCounter() As Integer
        Get
            Return GetIntegerField(pbPawBase, piLastUpdateCounter)
        End Get
        Set(ByVal value As Integer)
            SetIntegerField(pbPawBase, piLastUpdateCounter, value)
        End Set
    End Property

    'Field Accessors for piLastUpdateCounter
    Private piLastUpdateCounter As Short

    '----------------------------------------------------------------------
    'Property: OriginalSize
    '----------------------------------------------------------------------
    Public Property OriginalSize() As Integer
        Get
            Return GetIntegerField(pbPawBase, piOriginalSize)
        End Get
        Set(ByVal value As Integer)
            SetIntegerField(pbPawBase, piOriginalSize, value)
        End Set
    End Property

    'Field Accessors for piOriginalSize
    Private piOriginalSize As Short

#End Region

#Region "Version Data"
    ' Stores version data information for every field during startup.

    Protected Sub SetVersionData()
        ' One layout serves every version: GUID 0 to 15, BundleGUID 16 to 31, Filename 32 to 287.
        piGUID = 0
        piBundleGUID = 16
        piFilename = 32
        ' OriginalSize takes 4 bytes (288 to 291) and LastModified 8 bytes (292 to 299).
        ' LastUpdateCounter then takes 4 bytes, ending the record at 304.
        piOriginalSize = 288
        piLastModified = 292
        piLastUpdateCounter = 300

    End Sub

#End Region

End Class
