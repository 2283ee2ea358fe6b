''' <summary>
''' Wraps a job tree form for COM callers and exposes job, phase and cost index properties as
''' integers. The form is created with the object and reused for every call. ShowDialog completes
''' the company path, passes it to the form, shows the form modally and returns False when the
''' form's GetCancelled is True. The index and ExcludeInactive properties read and write the form
''' directly, so they can be primed before the dialog and read after it. Dispose closes the form
''' once.
''' </summary>
<ComClass(SelectJob.ClassId, SelectJob.InterfaceId, SelectJob.EventsId)> _
Public Class SelectJob
    Implements IDisposable

#Region "COM GUIDs"
    Public Const ClassId As String = "921da4c9-041e-41da-9b16-816166387171"
    Public Const InterfaceId As String = "69ba89e1-4f5d-477a-8fd3-7d729058c056"
    Public Const EventsId As String = "30de7aeb-7244-4ff8-943d-6e8a0684a884"
#End Region

    Private frmSelJob As New JobTreeForm
    Private moveToX As Integer
    Private moveToY As Integer
    Private disposedValue As Boolean = False        ' To detect redundant calls

    Public Sub New()
        MyBase.New()
    End Sub

    '***********************************************************

#Region " IDisposable Support "
    Private Sub Dispose(ByVal disposing As Boolean)
        ' disposedValue ensures the form is closed only on the first Dispose.
        If Not Me.disposedValue Then
            If disposing Then
                frmSelJob.Close()
            End If

            Me.disposedValue = True
        End If
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

    '***********************************************************

    'Will display the form returning true if the job is selected and false if the
    'form is cancelled

    Public Function ShowDialog(ByVal CompanyPath As String) As Boolean
        Try
            Dim path As String = CompanyPath
            With path
                ' A path that already ends in either constant is kept; otherwise
                ' COMPANY_PATH_VALUE_NAME is appended, so a folder path becomes that folder
                ' followed by the constant. A Nothing path throws here and is caught below.
                If (.EndsWith(COMPANY_PATH_VALUE_NAME) Or .EndsWith(COMPANY_PATH_VALUE_NAME_DB)) Then
                Else
                    path &= COMPANY_PATH_VALUE_NAME
                End If
            End With
            frmSelJob.SetDataPath(path)
            frmSelJob.ShowDialog()
            If (frmSelJob.GetCancelled()) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            ' Every failure surfaces to the COM caller as error vbObjectError + 1 with the
            ' original message.
            Err.Raise(vbObjectError + 1, , "Error in SelectJob.ShowDialog: " & ex.Message)
            Return False
        End Try
    End Function

    Public Sub Location(ByVal hWnd As Integer, ByVal left As Integer, ByVal top As Integer)
        Try
            ' Coordinates go to the form unchanged. A failure is raised with left and top in the
            ' message.
            frmSelJob.SetLocation(left, top)
        Catch ex As Exception
            Err.Raise(vbObjectError + 1, , "Error in SelectJob.Location left::" & left & ",top::" & top & ":: " & ex.Message)
        End Try
    End Sub

    Public Property CostIndex() As Integer
        Get
            Return frmSelJob.GetCostIndex()
        End Get
        Set(ByVal Value As Integer)
            frmSelJob.SetCostIndex(Value)
        End Set
    End Property

    Public Property ExcludeInactive() As Boolean
        Get
            Return frmSelJob.GetExcludeInactive()
        End Get
        Set(ByVal Value As Boolean)
            frmSelJob.SetExcludeInactive(Value)
        End Set
    End Property

    Public Property JobIndex() As Integer
        Get
            Return frmSelJob.GetJobIndex()
        End Get
        Set(ByVal Value As Integer)
            frmSelJob.SetJobIndex(Value)
        End Set
    End Property

    Public Property Phaseindex() As Integer
        Get
            Return frmSelJob.GetPhaseIndex()
        End Get
        Set(ByVal value As Integer)
            frmSelJob.SetPhaseIndex(value)
        End Set
    End Property

End Class
