' Stand-in for the licensing component MWSecurity_New (its Register form). It is not the real
' component: it always refuses. Nothing is ever registered or authorized, and no trial days or
' runs are left, whatever the caller sets.
Namespace MWSecurity_New

    Public Class Register
        Inherits Form

        Public Property SoftwareName As String = String.Empty
        Public Property RegFilePath As String = String.Empty
        Public Property HideFilePath As String = String.Empty
        Public Property TrialPeriodDays As Integer
        Public Property DLLPeriodDays As Integer
        Public Property DLLRuns As Integer
        Public Property InitialTrialDays As Integer
        Public Property InitialTrialRuns As Integer
        Public Property Identifier As String = String.Empty
        Public Property VendorContactText As String = String.Empty

        Public Sub New()
            Text = "Registration"
            Dim message As New Label With {.Dock = DockStyle.Fill, .TextAlign = Drawing.ContentAlignment.MiddleCenter,
                                           .Text = "This copy is not registered."}
            Controls.Add(message)
        End Sub

        ''' <summary>Runs left in the trial: none.</summary>
        Public Property TrialRuns As Integer
            Get
                Return 0
            End Get
            Set(value As Integer)
            End Set
        End Property

        Public ReadOnly Property Registered As Boolean
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property IsAuthorized3P As Boolean
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property DaysLeft As Integer
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property FingerPrint As String
            Get
                Return String.Empty
            End Get
        End Property

        ''' <summary>Asks for an authorization; the answer is always no.</summary>
        Public Sub sb_CheckAuthorization(ByVal CompanyName As String, ByVal Key As String)
        End Sub

    End Class

End Namespace
