''' <summary>
''' Wraps a single ItemPickerForm, created with the object and reused for every call, in a
''' COM-visible class so a COM client can let the user pick an item. A caller may place the form
''' with Location and preset ItemID or ExcludeInactive, then calls ShowDialog with a company path
''' and reads ItemID afterwards. Every property forwards straight to the form, so values carry over
''' from one dialog to the next. Exceptions in ShowDialog or Location become COM errors numbered
''' vbObjectError + 1, and Dispose closes the form once.
''' </summary>
<ComClass(SelectLineItem.ClassId, SelectLineItem.InterfaceId, SelectLineItem.EventsId)> _
Public Class SelectLineItem
    Implements IDisposable

#Region "COM GUIDs"
    Public Const ClassId As String = "5c85c0c4-a010-45d4-9f56-8e89d5f24b56"
    Public Const InterfaceId As String = "26b16cb1-95cd-4665-8438-93a5e08bc78d"
    Public Const EventsId As String = "bc931403-3bf6-47d8-91fd-57ae2564891b"
#End Region


#Region "Private Variables"
    Private mFrm As New ItemPickerForm
    Private mLeft As Integer
    Private mTop As Integer
    Private mDisposed As Boolean = False
#End Region


#Region "IDisposable Support"
    ''' <summary>
    ''' This is the only caller of Dispose(Boolean) in the class, and it always passes True, so the
    ''' form is closed on the first call.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' mDisposed makes repeated calls harmless, because the form is closed only the first time.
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
            ' Or evaluates both EndsWith checks. A path already ending in either resolved suffix
            ' is kept as it is; any other path gets the first suffix appended, so the form always
            ' receives a path with one of the two endings.
            If s.EndsWith(StringResolver.GetString(1733381880)) Or s.EndsWith(StringResolver.GetString(1733380291)) Then
                ' do nothing
            Else
                s &= StringResolver.GetString(1733381880)
            End If

            ' The data path must reach the form before the modal ShowDialog call, which blocks
            ' until the user closes the picker.
            mFrm.SetDataPath(s)
            mFrm.ShowDialog()

            ' The result is True only when the form reports it was not cancelled; the pick is then
            ' read through ItemID.
            If mFrm.WasCancelled() Then
                ShowDialog = False
            Else
                ShowDialog = True
            End If

        Catch ex As Exception
            ' Any failure in path handling or in the form is reported as a COM error whose text is
            ' a resolved prefix followed by the exception message.
            Err.Raise(vbObjectError + 1, , StringResolver.GetString(1733376866) & ex.Message)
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
            ' The message places left and top between resolved text pieces, so the failing
            ' coordinates appear in the error.
            Err.Raise(vbObjectError + 1, , StringResolver.GetString(1733376839) & left & StringResolver.GetString(1733376527) & top & StringResolver.GetString(1733376535) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads and writes the form's selected value directly; a value set before ShowDialog is on the
    ''' form when it opens.
    ''' </summary>
    Public Property ItemID() As String
        Get
            Return mFrm.GetSelectedValue()
        End Get
        Set(ByVal value As String)
            mFrm.SetSelectedValue(value)
        End Set
    End Property

    ''' <summary>
    ''' Backed by the form's IsConfirmed and SetConfirmed pair rather than by a field of this class.
    ''' </summary>
    Public Property ExcludeInactive() As Boolean
        Get
            Return mFrm.IsConfirmed()
        End Get
        Set(ByVal value As Boolean)
            mFrm.SetConfirmed(value)
        End Set
    End Property
#End Region

End Class
