' Wraps a Register form from MWSecurity_New so COM clients can check and show the product's
' registration and trial status. The constructor creates the form and, when it has no SoftwareName
' yet, copies product, file path, trial and key settings from module-level globals into it.
' sb_CheckAuthorization stores the company name in gsCompanyName before handing the check to the
' form, and TestSecurity later uses that name to choose between stopping with a message and
' falling back to the registration and trial checks. The remaining properties read state from the
' form, from RegisteredState and DemoState, or from Application.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports MWSecurity_New.MWSecurity_New

<ComClass(Registration.ClassId, Registration.InterfaceId, Registration.EventsId)> _
Public Class Registration

#Region "COM GUIDs"
    'these GUIDs provide the COM identity for this class 
    'and its COM interfaces.If you change them, existing 
    'clients will no longer be able to access the class,
    Public Const ClassId As String = "6b9bf8f8-ed0e-4d9a-b3a5-2719fae14461"
    Public Const InterfaceId As String = "4d90f9e4-c2d1-4397-965d-590a986280ec"
    Public Const EventsId As String = "1a6c73ed-938b-4f09-89a3-f7ef574183b5"
#End Region

#Region "Class Variable Declarations"
    ''' <summary>
    ''' Single Register form created in New; every member reads or shows this same instance.
    ''' </summary>
    Private frmReg As MWSecurity_New.MWSecurity_New.Register
#End Region

    Public Sub New()
        Dim sMessage As String
        sMessage = "pcm201.Registration( ).New"
        ' Any exception while creating or filling the form is reported through Display with
        ' sMessage as its source and is not rethrown, so construction still completes.
        Try
            frmReg = New Register

            ' Settings are copied only when the form's SoftwareName is empty, so a form that
            ' already has one keeps its own values; InitialTrialDays and InitialTrialRuns start
            ' equal to the trial period and run count.
            If frmReg.SoftwareName = String.Empty Then
                frmReg.SoftwareName = g_sProduct
                frmReg.RegFilePath = g_sRegFile
                frmReg.HideFilePath = g_sHideFile
                frmReg.TrialPeriodDays = g_iTrialPeriodDays
                frmReg.TrialRuns = g_iTrialRuns
                frmReg.DLLPeriodDays = g_iDLLPeriodDays
                frmReg.DLLRuns = g_iDLLRuns
                frmReg.InitialTrialDays = g_iTrialPeriodDays
                frmReg.InitialTrialRuns = g_iTrialRuns
                frmReg.Identifier = g_sDLLKey
                frmReg.VendorContactText = gsVendorContactText
            End If

        Catch Exception As Exception
            Display(sMessage, Exception.Message, SettingsHelper.AppSettings.bDisplayMessages, Exception.ToString, String.Empty)
        End Try
    End Sub

    ''' <summary>
    ''' gsCompanyName is set before the form's check runs and stays set for later TestSecurity
    ''' calls, where a non-empty name changes the outcome.
    ''' </summary>
    Public Sub sb_CheckAuthorization(ByVal sCompanyName As String, ByVal sDLL_Key As String)
        gsCompanyName = sCompanyName
        frmReg.sb_CheckAuthorization(sCompanyName, sDLL_Key)
    End Sub

    Public Sub ShowRegistrationForm()
        ' When RegisteredState is already True the dialog is never shown.
        If RegisteredState Then Exit Sub

        frmReg.ShowDialog()
    End Sub

    Public ReadOnly Property Registered() As Boolean
        Get
            ' Pending window messages are processed before the state is read; RegisteredState
            ' takes priority, and only when it is False is the form's Registered value returned.
            System.Windows.Forms.Application.DoEvents()
            If RegisteredState Then Return True
            Return frmReg.Registered
        End Get
    End Property

    Public ReadOnly Property TestSecurity() As Boolean
        Get
            Dim bAns As Boolean
            Dim sMessage As String

            sMessage = "pcm2.Registration.TestSecurity"

            bAns = False

            ' Order of checks when the form is not authorized by IsAuthorized3P: a non-empty
            ' company name shows a message and gives False; otherwise registered gives True, then
            ' DaysLeft above zero gives True, and only at zero or below is the dialog shown.
            ' Example: no company name, not registered, DaysLeft 0, user registers in the dialog,
            ' result True.
            Try
                If Not frmReg.IsAuthorized3P Then
                    If gsCompanyName <> String.Empty Then
                        MessageBox.Show(g_sProduct & " has not been authorized for your company - ", "Security Check", MessageBoxButtons.OK)
                        bAns = False
                    Else
                        If frmReg.Registered Or RegisteredState Then
                            bAns = True
                        Else
                            If frmReg.DaysLeft > 0 Then
                                bAns = True
                            Else
                                frmReg.ShowDialog()
                                ' After the dialog RegisteredState is not consulted again; only
                                ' the form's own Registered and DaysLeft decide.
                                If frmReg.Registered Or frmReg.DaysLeft > 0 Then
                                    bAns = True
                                Else
                                    bAns = False
                                End If
                            End If
                        End If
                    End If
                Else
                    bAns = True
                End If
            Catch Exception As Exception
                ' On an exception bAns keeps whatever value it had when the exception was raised,
                ' False if no branch set it, and that same value is both returned here and
                ' assigned in Finally.
                Display(sMessage, Exception.Message, SettingsHelper.AppSettings.bDisplayMessages, Exception.ToString, String.Empty)
                Return bAns
            Finally
                TestSecurity = bAns
            End Try
        End Get
    End Property

    Public ReadOnly Property IsDemo() As Boolean
        Get
            Return DemoState
        End Get
    End Property

    Public ReadOnly Property ProductName() As String
        Get
            Return frmReg.SoftwareName
        End Get
    End Property

    Public ReadOnly Property FingerPrint() As String
        Get
            Return frmReg.FingerPrint
        End Get
    End Property

    Public ReadOnly Property IsAuthorized3P() As Boolean
        Get
            Return frmReg.IsAuthorized3P
        End Get
    End Property

    Public ReadOnly Property ProductVersion() As String
        Get
            Return Application.ProductVersion
        End Get
    End Property

    Public ReadOnly Property DaysLeft() As Integer
        Get
            Return frmReg.DaysLeft
        End Get
    End Property

    Public ReadOnly Property RunsLeft() As Integer
        Get
            ' Reports the form's TrialRuns value directly.
            Return frmReg.TrialRuns
        End Get
    End Property

End Class
