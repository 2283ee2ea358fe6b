''' <summary>
''' Company picker wrapper. ShowDialog takes no path here; the path is given through CompanyPath,
''' and the choice is read back through CompanyPath, CompanyName and CompanyVersion.
''' </summary>
<ComClass(SelectCompany.ClassId, SelectCompany.InterfaceId, SelectCompany.EventsId)> _
Public Class SelectCompany
    Implements IDisposable

#Region "COM GUIDs"
    Public Const ClassId As String = "83edcd34-661f-41cf-923e-ad5bc1621db7"
    Public Const InterfaceId As String = "577f66d8-5598-49b9-8d91-00e681703af1"
    Public Const EventsId As String = "765a736c-4db6-4fbc-8ee7-a97b35b5b169"
#End Region

#Region "Globals"

    Private selCo As New frmSelectCompany
    Private disposalValue As Boolean = False


#End Region

#Region "Development Notes"

    'Do not add **public variables** that were not originally in the interface.
    'You can add Private variables and additional Methods and Properties but with known
    'consequences to the design.

    'Class is actually going to be public, so don't assume anything is private

#End Region

    Public Sub New()
        MyBase.New()
    End Sub

#Region "Dispose Subs"

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' This ensures that the finalizer never run, since we've already cleaned up
        ' the object by calling dispose
        GC.SuppressFinalize(Me)
    End Sub

    Private Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposalValue Then
            If disposing Then
                ' Free managed memory if necessary
                selCo.Close()
            End If
            Me.disposalValue = True
        End If
    End Sub

#End Region

#Region "Methods / Functions"

    ' Returns short not integer
    Public Function ShowDialog() As Short
        ' Always returns 1, so the result does not show whether the user cancelled. There is no
        ' Try here, so exceptions from the form reach the caller unconverted.
        selCo.ShowDialog()
        Return 1
    End Function

    '-----------------------------------------------------------------------

    ' Accepts and assigns file path
    ' Returns file path

    Public Property CompanyPath() As String
        Get
            Return (selCo.Path)
        End Get
        Set(ByVal Value As String)
            ' Same suffix rule as the other pickers. A Nothing value throws a
            ' NullReferenceException straight to the caller, because this setter has no Try.
            Dim path As String = Value
            With path
                If (.EndsWith(COMPANY_PATH_VALUE_NAME) Or .EndsWith(COMPANY_PATH_VALUE_NAME_DB)) Then
                Else
                    path &= COMPANY_PATH_VALUE_NAME
                End If
            End With
            selCo.Path = path
        End Set
    End Property

    '-----------------------------------------------------------------------

    Public ReadOnly Property CompanyName() As String
        Get
            Return selCo.NameOfCompany
        End Get
    End Property

    '-----------------------------------------------------------------------

    Public ReadOnly Property CompanyVersion() As String
        Get
            Return selCo.CompanyVersion
        End Get
    End Property

    '-----------------------------------------------------------------------

    Public WriteOnly Property Icon() As String
        Set(ByVal Value As String)
            selCo.FormIcon = Value
        End Set
    End Property

    '-----------------------------------------------------------------------

    Public WriteOnly Property IniPath() As String
        Set(ByVal Path As String)
            selCo.IniPath = Path
        End Set
    End Property

    '-----------------------------------------------------------------------

    ' Accepts form position coordinates

    Public Sub Location(ByVal hWnd As IntPtr, ByVal left As Integer, ByVal top As Integer)
        ' Variable Declarations
        Dim leftPos As Integer
        Dim topPos As Integer
        ' Retrieve window rectangle
        Dim formRect As BtrieveNative.WindowOrigin
        ' left and top are pixel offsets from the window rectangle's left and top, not twips. For
        ' example, a window at (100, 50) with left 20 and top 30 puts the form at (120, 80).
        BtrieveNative.GetWindowRectAPI(hWnd, formRect)
        ' Scale not using twips
        leftPos = formRect.left + left
        topPos = formRect.top + top
        selCo.FormLocation(leftPos, topPos)
    End Sub

#End Region

End Class
