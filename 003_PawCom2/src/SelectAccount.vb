''' <summary>
''' Wraps an account picker form for COM callers. One form instance is created with the object and
''' kept for its whole life. ShowDialog completes the company path, hands it to the form, shows the
''' form modally and reports whether it was cancelled. AccountID and ExcludeInactive read and write
''' the form's state directly, so values set before ShowDialog are what the form opens with, and
''' AccountID read after a True result gives the form's selection. Dispose closes the form once.
''' </summary>
<ComClass(SelectAccount.ClassId, SelectAccount.InterfaceId, SelectAccount.EventsId)> _
Public Class SelectAccount
    Implements IDisposable

#Region "COM GUIDs"
    Public Const ClassId As String = "8e0f0e4b-8b44-4e54-b5c2-78a602c71076"
    Public Const InterfaceId As String = "cb4c51ee-ab48-439d-86dd-b050b29371ff"
    Public Const EventsId As String = "24eeeb08-00c6-4b72-9684-2272d4cae1ec"
#End Region

    Private frmSelectAcct As New AccountPickerForm
    Private hWnd As Integer
    Private VersionNo As Integer
    Private disposedValue As Boolean = False        ' To detect redundant calls

    Public Sub New()
        MyBase.New()
    End Sub

    Private Sub Dispose(ByVal disposing As Boolean)
        ' disposedValue makes a second Dispose a no-op, so the form is closed at most once.
        If Not Me.disposedValue Then
            If disposing Then
                frmSelectAcct.Close()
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

    'Will display the form returning true if the account is selected and false if the
    'form is cancelled
    Public Function ShowDialog(ByVal CompanyPath As String) As Boolean
        Try
            Dim path As String = CompanyPath
            With path
                ' A path that already ends in either constant is used as is; any other path, such
                ' as a bare company folder, gets COMPANY_PATH_VALUE_NAME appended. A Nothing path
                ' throws here and ends up in the Catch.
                If (.EndsWith(COMPANY_PATH_VALUE_NAME) Or .EndsWith(COMPANY_PATH_VALUE_NAME_DB)) Then
                Else
                    path &= COMPANY_PATH_VALUE_NAME
                End If
            End With
            frmSelectAcct.SetDataPath(path)
            frmSelectAcct.ShowDialog()
            If (frmSelectAcct.IsCancelled()) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            ' Any failure, including one from the form, reaches the COM caller as error
            ' vbObjectError + 1 with the original message appended.
            Err.Raise(vbObjectError + 1, , "Error in SelectAccount.ShowDialog: " & ex.Message)
            Return False
        End Try
    End Function

    Public Sub Location(ByVal hWnd As Integer, ByVal left As Integer, ByVal top As Integer)
        Try
            frmSelectAcct.SetPosition(left, top)
        Catch ex As Exception
            Err.Raise(vbObjectError + 1, , "Error in SelectAccount.Location left::" & left & ",top::" & top & ":: " & ex.Message)
        End Try
    End Sub

    Public Property AccountID() As String
        Get
            Return frmSelectAcct.GetSelectedAccount()
        End Get
        Set(ByVal Value As String)
            frmSelectAcct.SetSelectedAccount(Value)
        End Set
    End Property

    Public Property ExcludeInactive() As Boolean
        Get
            Return frmSelectAcct.GetHideInactive()
        End Get
        Set(ByVal Value As Boolean)
            frmSelectAcct.SetHideInactive(Value)
        End Set
    End Property

End Class
