''' <summary>
''' Puts a single SalesRepDialog, created with the object and reused on every call, behind a
''' COM-visible class so a COM client can have the user choose a sales rep. The expected order is
''' optional Location and property presets, then ShowDialog with a company path, then reading
''' EmployeeID. Both properties pass straight through to the dialog, so their values persist across
''' calls. Failures inside ShowDialog or Location become COM errors numbered vbObjectError + 1, and
''' Dispose closes the dialog once.
''' </summary>
<ComClass(SelectSalesRep.ClassId, SelectSalesRep.InterfaceId, SelectSalesRep.EventsId)> _
Public Class SelectSalesRep
    Implements IDisposable

#Region "COM GUIDs"
    Public Const ClassId As String = "90b8ad00-1bd9-4dab-9a3c-fbd2387105f3"
    Public Const InterfaceId As String = "0b3a43f5-e7de-4387-a583-4b6646397bdb"
    Public Const EventsId As String = "4efafd86-d449-4272-9963-119d5d27e1f7"
#End Region


#Region "Private Variables"
    Private mFrm As New SalesRepDialog
    Private mLeft As Integer
    Private mTop As Integer
    Private mDisposed As Boolean = False
#End Region


#Region "IDisposable Support"
    ''' <summary>
    ''' This is the only entry into Dispose(Boolean) in the class, and it passes True, so the dialog
    ''' is closed the first time it runs.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' mDisposed guards the close, so a second Dispose does nothing.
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
            ' Both suffix checks run because Or does not short-circuit. A path ending in either
            ' resolved suffix passes unchanged, and any other path gains the first suffix.
            If s.EndsWith(StringResolver.GetString(1733381880)) Or s.EndsWith(StringResolver.GetString(1733380291)) Then
                ' do nothing
            Else
                s &= StringResolver.GetString(1733381880)
            End If

            ' The path has to be set before the modal ShowDialog call, which returns only when the
            ' user closes the dialog.
            mFrm.SetDataPath(s)
            mFrm.ShowDialog()

            ' A dialog that was not cancelled gives True, and EmployeeID then holds the selection.
            If mFrm.WasCancelled() Then
                ShowDialog = False
            Else
                ShowDialog = True
            End If

        Catch ex As Exception
            ' Any exception is rethrown as a COM error made of a resolved prefix plus the
            ' exception message.
            Err.Raise(vbObjectError + 1, , StringResolver.GetString(1733376169) & ex.Message)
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
            ' The coordinates are spliced between resolved text pieces, so the error shows which
            ' position failed.
            Err.Raise(vbObjectError + 1, , StringResolver.GetString(1733376138) & left & StringResolver.GetString(1733376527) & top & StringResolver.GetString(1733376535) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Delegates to the dialog's selected value; setting it before ShowDialog hands the value to
    ''' the dialog before it is displayed.
    ''' </summary>
    Public Property EmployeeID() As String
        Get
            Return mFrm.GetSelectedValue()
        End Get
        Set(ByVal value As String)
            mFrm.SetSelectedValue(value)
        End Set
    End Property

    ''' <summary>
    ''' Stored on the dialog itself through GetExcludeInactive and SetExcludeInactive.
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
