''' <summary>
''' Exposes a single SalesTaxCodeDialog, created with the object and reused for every call, through
''' a COM-visible class so a COM client can have the user pick a sales tax code. Callers may
''' position the dialog with Location and preset SalesTaxCode, then call ShowDialog with a company
''' path and read SalesTaxCode afterwards. Exceptions inside ShowDialog or Location are raised as
''' COM errors numbered vbObjectError + 1, and Dispose closes the dialog once.
''' </summary>
<ComClass(SelectSalesTaxCode.ClassId, SelectSalesTaxCode.InterfaceId, SelectSalesTaxCode.EventsId)> _
Public Class SelectSalesTaxCode
    Implements IDisposable

#Region "COM GUIDs"
    Public Const ClassId As String = "7c1dd527-1960-40c5-b9f6-158ccf402666"
    Public Const InterfaceId As String = "512b49df-a3ff-4394-bc83-180deee24289"
    Public Const EventsId As String = "96e1dda8-e839-4bfe-9288-9eaa3eed11db"
#End Region


#Region "Private Variables"
    Private mFrm As New SalesTaxCodeDialog
    Private mLeft As Integer
    Private mTop As Integer
    Private mDisposed As Boolean = False
#End Region


#Region "IDisposable Support"
    ''' <summary>
    ''' This is the only caller of Dispose(Boolean) here, and it always passes True, so the dialog
    ''' is closed on the first call.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' mDisposed stops the dialog from being closed twice.
    ''' </summary>
    Private Sub Dispose(ByVal disposing As Boolean)
        If Not mDisposed Then
            If disposing Then
                mFrm.Close()
            End If
            mDisposed = True
        End If
    End Sub
#End Region

#Region "Public Interface"
    Public Function ShowDialog(ByVal CompanyPath As String) As Boolean

        Try
            Dim s As String = CompanyPath
            ' Both EndsWith tests run under Or. A path already ending in either resolved suffix is
            ' left alone, and otherwise the first suffix is appended.
            If s.EndsWith(StringResolver.GetString(1733381880)) Or s.EndsWith(StringResolver.GetString(1733380291)) Then
                ' do nothing
            Else
                s &= StringResolver.GetString(1733381880)
            End If

            ' The path must be set before the modal call, because ShowDialog blocks until the
            ' dialog closes.
            mFrm.SetDataPath(s)
            mFrm.ShowDialog()

            ' A non-cancelled dialog yields True, and the chosen code is then available through
            ' SalesTaxCode.
            If mFrm.WasCancelled() Then
                ShowDialog = False
            Else
                ShowDialog = True
            End If

        Catch ex As Exception
            ' The COM error text is a resolved prefix followed by the original exception message.
            Err.Raise(vbObjectError + 1, , StringResolver.GetString(1733376236) & ex.Message)
            ShowDialog = False
        End Try

    End Function

    'use this to just set the location of the form
    'call before showmodal and the
    Public Sub Location(ByVal hWnd As Integer, ByVal left As Integer, ByVal top As Integer)

        Try
            'Jump right to it....
            mFrm.SetFormLocation(left, top)
        Catch ex As Exception
            ' The left and top values are embedded between resolved pieces of text in the error
            ' message.
            Err.Raise(vbObjectError + 1, , StringResolver.GetString(1733376213) & left & StringResolver.GetString(1733376527) & top & StringResolver.GetString(1733376535) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Passes straight to the dialog's selected value, so a value set before ShowDialog is present
    ''' when the dialog opens.
    ''' </summary>
    Public Property SalesTaxCode() As String
        Get
            Return mFrm.GetSelectedValue()
        End Get
        Set(ByVal value As String)
            mFrm.SetSelectedValue(value)
        End Set
    End Property

#End Region

End Class
