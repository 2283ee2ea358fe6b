''' <summary>
''' Exposes a date selector form to COM callers. The form is created with the object and reused on
''' every call. SelectedDate reads and writes the form directly, Location positions it, and
''' ShowDialog shows it modally. Dispose closes it once.
''' </summary>
<ComClass(SelectDate.ClassId, SelectDate.InterfaceId, SelectDate.EventsId)> _
Public Class SelectDate
    Implements IDisposable

#Region "COM GUIDs"
    Public Const ClassId As String = "40dcee0d-a552-4d87-b759-08464c829576"
    Public Const InterfaceId As String = "d994c065-02b8-4a49-a414-b3bb6bc6826c"
    Public Const EventsId As String = "7c47b50c-2064-4a98-8d3f-86bfb4e0cf7c"
#End Region

    Private dialog As New DateSelectorForm
    Private moveToX As Integer
    Private moveToY As Integer
    Private disposedValue As Boolean = False        ' To detect redundant calls

    Public Sub New()
        MyBase.New()
    End Sub

    Private Sub Dispose(ByVal disposing As Boolean)
        ' The flag keeps repeated Dispose calls from closing the form again.
        If Not Me.disposedValue Then
            If disposing Then
                dialog.Close()
            End If

            Me.disposedValue = True
        End If
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    Public Function ShowDialog() As Boolean
        Try
            dialog.ShowDialog()
            ' No cancel state is checked, so the result is True whenever the modal call returns
            ' without an exception. SelectedDate afterwards reports whatever the form holds.
            Return True
        Catch ex As Exception
            Err.Raise(vbObjectError + 1, , "Error in SelectDate.ShowDialog: " & ex.Message)
            Return False
        End Try
    End Function

    Public Sub Location(ByVal hWnd As Integer, ByVal left As Integer, ByVal top As Integer)
        Try
            ' left and top are passed to the form unchanged. A failure is raised as error
            ' vbObjectError + 1 with both coordinates in the message.
            dialog.SetLocation(left, top)
        Catch ex As Exception
            Err.Raise(vbObjectError + 1, , "Error in _SelectDate.Location left::" & left & ",top::" & top & ":: " & ex.Message)
        End Try
    End Sub

    Public Property SelectedDate() As Date
        Get
            Return dialog.GetSelectedDate()
        End Get
        Set(ByVal Value As Date)
            dialog.SetSelectedDate(Value)
        End Set
    End Property

    '====================================================

End Class
