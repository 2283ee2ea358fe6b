''' <summary>
''' Wraps a single VendorDialog, created with the object and reused for every call, in a COM-visible
''' class so a COM client can let the user choose a vendor. A caller may set the position with
''' Location and preset VendorID or ExcludeInactive, then calls ShowDialog with a company path and
''' reads VendorID when it returns True. Properties live on the dialog, not in this class, so they
''' survive across calls. Exceptions in ShowDialog or Location turn into COM errors numbered
''' vbObjectError + 1, and Dispose closes the dialog once.
''' </summary>
<ComClass(SelectVendor.ClassId, SelectVendor.InterfaceId, SelectVendor.EventsId)> _
Public Class SelectVendor
    Implements IDisposable

#Region "COM GUIDs"
    Public Const ClassId As String = "ecb7dbb9-2b03-4425-aea2-d1ce035f2361"
    Public Const InterfaceId As String = "5e9c09c5-b926-42bd-88cd-53e88503883a"
    Public Const EventsId As String = "d1832674-7521-4090-a43a-4d05a4a86e32"
#End Region


#Region "Private Variables"
    Private mFrm As New VendorDialog
    Private mLeft As Integer
    Private mTop As Integer
    Private mDisposed As Boolean = False
#End Region


#Region "IDisposable Support"
    ''' <summary>
    ''' This is the only path into Dispose(Boolean) in the class, and it passes True, so the dialog
    ''' is closed on the first call.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' mDisposed makes any call after the first a no-op.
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
            ' Or evaluates both suffix checks. A path ending with either resolved suffix is used
            ' as it is, and any other path has the first suffix appended.
            If s.EndsWith(StringResolver.GetString(1733381880)) Or s.EndsWith(StringResolver.GetString(1733380291)) Then
                ' do nothing
            Else
                s &= StringResolver.GetString(1733381880)
            End If

            ' Setting the data path must precede the modal ShowDialog call, which blocks until the
            ' user closes the dialog.
            mFrm.SetDataPath(s)
            mFrm.ShowDialog()

            ' The result is True only if the dialog was not cancelled; VendorID then holds the
            ' choice.
            If mFrm.WasCancelled() Then
                ShowDialog = False
            Else
                ShowDialog = True
            End If

        Catch ex As Exception
            ' Any exception is turned into a COM error whose text is a resolved prefix plus the
            ' exception message.
            Err.Raise(vbObjectError + 1, , StringResolver.GetString(1733376608) & ex.Message)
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
            ' The error message embeds left and top between resolved text fragments so the
            ' coordinates can be seen.
            Err.Raise(vbObjectError + 1, , StringResolver.GetString(1733376581) & left & StringResolver.GetString(1733376527) & top & StringResolver.GetString(1733376535) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads and writes the dialog's selected value; a value set before ShowDialog is passed to the
    ''' dialog ahead of display.
    ''' </summary>
    Public Property VendorID() As String
        Get
            Return mFrm.GetSelectedValue()
        End Get
        Set(ByVal value As String)
            mFrm.SetSelectedValue(value)
        End Set
    End Property

    ''' <summary>
    ''' Kept on the dialog through GetExcludeInactive and SetExcludeInactive.
    ''' </summary>
    Public Property ExcludeInactive() As Boolean
        Get
            Return mFrm.GetExcludeInactive()
        End Get
        Set(ByVal value As Boolean)
            mFrm.SetExcludeInactive(value)
        End Set
    End Property
#End Region

End Class
