''' <summary>
''' Wraps an employee lookup form for COM callers, and one form instance lives as long as the
''' object. ShowDialog completes the company path, gives it to the form, shows the form modally and
''' returns False only when the form reports cancellation. EmployeeID and ExcludeInactive forward
''' straight to the form's getters and setters, so they can be set before the dialog and read after
''' it. Dispose closes the form at most once.
''' </summary>
<ComClass(SelectEmployee.ClassId, SelectEmployee.InterfaceId, SelectEmployee.EventsId)> _
Public Class SelectEmployee
    Implements IDisposable

#Region "COM GUIDs"
    Public Const ClassId As String = "b46f8eec-f860-4d5c-a6b4-d4a15744116a"
    Public Const InterfaceId As String = "5aa7146e-f8cd-46df-9c9f-69f32df4e652"
    Public Const EventsId As String = "b80111f6-503b-41c1-9a0d-1b10329678db"
#End Region

    Private frmSelectEmp As New EmployeeLookupForm
    Private moveToX As Integer
    Private moveToY As Integer
    Private disposedValue As Boolean = False        ' To detect redundant calls

    Public Sub New()
        MyBase.New()
    End Sub

    Private Sub Dispose(ByVal disposing As Boolean)
        ' Once the first Dispose has run, this flag makes any further call do nothing.
        If Not Me.disposedValue Then
            If disposing Then
                frmSelectEmp.Close()
            End If

            Me.disposedValue = True
        End If
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    Public Function ShowDialog(ByVal CompanyPath As String) As Boolean
        Try
            Dim path As String = CompanyPath
            With path
                ' For example, a path ending in COMPANY_PATH_VALUE_NAME or
                ' COMPANY_PATH_VALUE_NAME_DB passes through unchanged, while a plain folder path
                ' gets COMPANY_PATH_VALUE_NAME added. A Nothing path throws and becomes the error
                ' raised below.
                If (.EndsWith(COMPANY_PATH_VALUE_NAME) Or .EndsWith(COMPANY_PATH_VALUE_NAME_DB)) Then
                Else
                    path &= COMPANY_PATH_VALUE_NAME
                End If
            End With
            frmSelectEmp.SetDataPath((path))
            frmSelectEmp.ShowDialog()
            If (frmSelectEmp.IsCancelled()) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            ' Exceptions from path handling or from the form reach the COM caller as error
            ' vbObjectError + 1.
            Err.Raise(vbObjectError + 1, , "Error in SelectEmployee.ShowDialog: " & ex.Message)
            Return False
        End Try
    End Function

    '----------------------------------------------------------------

    Public Sub Location(ByVal hWnd As Integer, ByVal left As Integer, ByVal top As Integer)
        Try
            frmSelectEmp.SetLocation(left, top)
        Catch ex As Exception
            Err.Raise(vbObjectError + 1, , "Error in SelectEmployee.Location left::" & left & ",top::" & top & ":: " & ex.Message)
        End Try
    End Sub

    Public Property EmployeeID() As String
        Get
            Return frmSelectEmp.GetSelectedValue()
        End Get
        Set(ByVal value As String)
            frmSelectEmp.SetSelectedValue(value)
        End Set
    End Property

    Public Property ExcludeInactive() As Boolean
        Get
            ' ExcludeInactive is stored through the form's KeepOpen accessors, not through a
            ' separately named setting.
            Return frmSelectEmp.GetKeepOpen()
        End Get
        Set(ByVal Value As Boolean)
            frmSelectEmp.SetKeepOpen(Value)
        End Set
    End Property
End Class
