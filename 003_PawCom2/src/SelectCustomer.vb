''' <summary>
''' COM wrapper around one customer search form. The form is created with this object and closed by
''' Dispose.
''' </summary>
<ComClass(SelectCustomer.ClassId, SelectCustomer.InterfaceId, SelectCustomer.EventsId)> _
Public Class SelectCustomer
    Implements IDisposable

#Region "COM GUIDs"
    Public Const ClassId As String = "6918f565-19bc-45fb-ba81-6e381827b329"
    Public Const InterfaceId As String = "e03a53b2-e58b-4238-be63-bfdd93b0b25a"
    Public Const EventsId As String = "26d86c65-a456-4759-8809-bd15e3a22fdf"
#End Region

    'this will declare the customer selection form
    Private frmSelectCust As New CustomerSearchForm
    Private hWnd As Integer
    Private VersionNo As Integer
    Private disposedValue As Boolean        ' To detect redundant calls

    Public Sub New()
        MyBase.New()
    End Sub

    'the ShowDialog Function declares path and company path

    Public Function ShowDialog(ByVal CompanyPath As String) As Boolean
        Try
            Dim path As String = CompanyPath
            With path
                ' Same suffix rule as the other pickers, so a path ending in either value name is
                ' used as it is. A Nothing path throws and comes back as a COM error.
                If (.EndsWith(COMPANY_PATH_VALUE_NAME) Or .EndsWith(COMPANY_PATH_VALUE_NAME_DB)) Then
                Else
                    path &= COMPANY_PATH_VALUE_NAME
                End If
            End With
            frmSelectCust.SetDataPath((path))
            frmSelectCust.ShowDialog()
            If (frmSelectCust.IsCancelled()) Then
                Return False
            End If
            Return True 'this should return true if the customer is selected
        Catch ex As Exception
            ' Any failure is raised to the COM caller as vbObjectError + 1. The Return is never
            ' reached.
            Err.Raise(vbObjectError + 1, , "Error in SelectCustomer.ShowDialog: " & ex.Message)
            Return False
        End Try
    End Function

    ' Accepts form position coordinates

    Public Sub Location(ByVal hWnd As Integer, ByVal left As Integer, ByVal top As Integer)
        Try
            ' left and top pass straight to the form with no host window offset.
            frmSelectCust.SetLocation(left, top)

        Catch ex As Exception
            Err.Raise(vbObjectError + 1, , "Error in SelectCustomer.Location left::" & left & ",top::" & top & ":: " & ex.Message)
        End Try
    End Sub

    Public Property CustomerID() As String
        Get
            CustomerID = frmSelectCust.GetSelectedText()
        End Get
        Set(ByVal Value As String)
            'this sets the value of the customer id in the form
            frmSelectCust.SetSelectedText(Value)
        End Set
    End Property
    Public Property ExcludeInactive() As Boolean
        Get
            ExcludeInactive = frmSelectCust.IsChanged()
        End Get
        Set(ByVal Value As Boolean)
            frmSelectCust.SetChanged(Value)
        End Set
    End Property
    ''' <summary>
    ''' disposedValue is set on every call here, but the If still closes the form only once.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                frmSelectCust.Close()
            End If

        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
