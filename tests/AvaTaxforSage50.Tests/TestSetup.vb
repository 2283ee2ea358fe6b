Imports System.Reflection
Imports AvaTax_for_Sage_50

' The tests share the program's globals, the library's slot table and the licence state.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Where the program keeps its files during the tests, set before its globals first exist: the
''' settings XML and user settings (XDG folders), the service's stored documents, the local event
''' log, and the HOMEDRIVE folder Windows always provides.
''' </summary>
Friend Module Place

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath, "avatax-tests", Guid.NewGuid.ToString("N"))

    Sub New()
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Root, "config"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Root, "data"))
        Environment.SetEnvironmentVariable("AVATAX_STANDIN_STORE", Path.Combine(Root, "store"))
        Directory.CreateDirectory(Root)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ServiceData.xml"), Path.Combine(Root, "ServiceData.xml"))
        Environment.SetEnvironmentVariable("AVATAX_STANDIN_DATA", Path.Combine(Root, "ServiceData.xml"))
        Environment.SetEnvironmentVariable("MONO_EVENTLOG_TYPE", "local:" & Path.Combine(Root, "eventlog"))
        Environment.SetEnvironmentVariable("HOMEDRIVE", Directory.CreateDirectory(Path.Combine(Root, "home")).FullName)
    End Sub

    ''' <summary>
    ''' Saves the connection settings (the stand-in's account, or a wrong password) and the
    ''' selected company through the program's own routine, as the Configuration dialog does.
    ''' </summary>
    Sub Settings(Optional ByVal Password As String = "StandIn-Pass1", Optional ByVal CompanyFolder As String = "", Optional ByVal CompanyCode As String = "")
        gblAvalaraEnvironment = "Sandbox"
        gblAvalaraSecurityMethod = "UsernamePassword"
        gblAvalaraUsername = "standin@example.com"
        gblAvalaraPassword = Password
        gblAvalaraAccount = "2000100"
        gblAvalaraKey = ""
        gblEventLogging = False
        gblSage50CompanyPath = CompanyFolder
        gblSage50CompanyName = If(CompanyFolder = "", "", "Test Company")
        gblSage50CompanyCode = CompanyCode
        gblSage50CompanyID = 0
        gblNumberOfCompanyLookupRecords = If(CompanyFolder = "", 0, 1)
        ReDim gblCompanyLookup(0)
        gblCompanyLookup(0).CompanyPath = CompanyFolder
        gblCompanyLookup(0).CompanyName = gblSage50CompanyName
        gblCompanyLookup(0).CompanyCode = CompanyCode
        gblCompanyLookup(0).Selected = True
        UpdateXmlGeneralData()
        ' The client formMain makes at start.
        gblLocalClient = New LocalClient(gblSpecialName, gblPluginVersion, Environment.MachineName, Avalara.AvaTax.RestClient.AvaTaxEnvironment.Sandbox)
        gblLocalClient.WithSecurity(gblAvalaraUsername, gblAvalaraPassword)
        If CompanyCode <> "" Then GetCompanyID()
    End Sub

    Function SettingsFile() As String
        Return Directory.GetFiles(Path.Combine(Root, "config"), "*Data.xml", SearchOption.AllDirectories).Single
    End Function

    ''' <summary>Runs a body with the library registered, as only a test may do.</summary>
    Sub Licensed(ByVal Body As Action)
        PawCom2.Globals.RegisteredState = True
        Try
            Body()
        Finally
            PawCom2.Globals.RegisteredState = False
        End Try
    End Sub

    ''' <summary>Raises a control's event as a user action would (Click, Enter, Leave).</summary>
    Sub Raise(ByVal Control As Control, ByVal EventName As String)
        Control.GetType.GetMethod("On" & EventName, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {GetType(EventArgs)}, Nothing).Invoke(Control, {EventArgs.Empty})
    End Sub

    ''' <summary>Selects the row whose first column reads Text and clicks the list.</summary>
    Sub ClickRow(ByVal List As ListView, ByVal Text As String)
        List.Items.Cast(Of ListViewItem).First(Function(i) i.Text = Text).Selected = True
        Raise(List, "Click")
    End Sub

End Module

''' <summary>
''' A company made by the accounting program's stand-in and registered for the pickers: two items,
''' two customers and two ship methods.
''' </summary>
Public NotInheritable Class SalesCompany

    Public ReadOnly Name As String = "AvaTax Test " & Guid.NewGuid.ToString("N").Substring(0, 8)
    Public ReadOnly Folder As String = Path.Combine(Place.Root, Name)

    Public Sub New()
        AccountingProgram.Company.Create(Folder)
        AccountingProgram.Company.Register(Folder, Name)
        Licensed(Sub()
                     Insert("COMPANY.DAT", New PawCom2.CompanyInformation, {"CompanyName", Name})
                     Insert("LINEITEM.DAT", New PawCom2.LineItems, {"ItemID", "I1"}, {"ItemID", "I2"})
                     Insert("CUSTOMER.DAT", New PawCom2.Customers, {"CustomerID", "C1", "Index", 1}, {"CustomerID", "C2", "Index", 2})
                     Dim b As New PawCom2.Btrieve
                     Assert.Equal(0S, b.btOpen(Folder & "\GENERAL.DAT", 0))
                     Dim ship As New PawCom2.DefaultShipMethod
                     ship.Initialize(b.ThreadIndex)
                     ship.ClearRecord()
                     ship.Description(1) = "Courier"
                     ship.Description(2) = "Ground"
                     Assert.Equal(0S, b.btInsert(0))
                     b.btClose()
                 End Sub)
    End Sub

    ''' <summary>Inserts one record a field list (name, value, name, value...) through the record class.</summary>
    Public Sub Insert(ByVal File As String, ByVal Record As Object, ByVal ParamArray Records()() As Object)
        Dim b As New PawCom2.Btrieve
        Assert.Equal(0S, b.btOpen(Folder & "\" & File, 0))
        Record.Initialize(b.ThreadIndex)
        For Each fields As Object() In Records
            Record.ClearRecord()
            For f As Integer = 0 To fields.Length - 1 Step 2
                CallByName(Record, fields(f), CallType.Let, fields(f + 1))
            Next
            Assert.Equal(0S, b.btInsert(0))
        Next
        b.btClose()
    End Sub

End Class

''' <summary>
''' Shows a form modally while a timer works the steps, in order, on the dialogs as they come up.
''' Message boxes, and error dialogs no step waits for, are noted in Messages and closed.
''' </summary>
Friend Module Ui

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly Steps As New List(Of KeyValuePair(Of Type, Action(Of Form)))
    Private failure As Exception
    Private started As Date

    Sub [When](Of T As Form)(ByVal Act As Action(Of T))
        Steps.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) Act(DirectCast(f, T))))
    End Sub

    Sub Run(ByVal Make As Func(Of Form))
        Messages.Clear()
        failure = Nothing
        started = Now
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, AddressOf Tick
            timer.Start()
            Using f As Form = Make()
                f.ShowDialog()
            End Using
        End Using
        Dim left As Integer = Steps.Count
        Steps.Clear()
        If failure IsNot Nothing Then Throw New Exception("In a dialog", failure)
        Assert.True(left = 0, left & " dialog steps never ran; messages: " & String.Join(" | ", Messages))
    End Sub

    ''' <summary>True while the form's Load handler is still on the stack (a message box it shows is pumping).</summary>
    Private Function Loading(ByVal f As Form) As Boolean
        Return New Diagnostics.StackTrace().GetFrames.Any(Function(s) s.GetMethod.DeclaringType Is f.GetType AndAlso s.GetMethod.Name.EndsWith("_Load"))
    End Function

    Private Sub Tick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).Reverse.ToList
            If Not f.Visible Then Continue For
            If (Now - started).TotalSeconds > 60 Then
                failure = If(failure, New TimeoutException("Dialogs still open: " & f.GetType.Name))
                f.Close()
            ElseIf Steps.Count > 0 AndAlso Steps(0).Key Is f.GetType AndAlso Not Loading(f) Then
                Dim act As Action(Of Form) = Steps(0).Value
                Steps.RemoveAt(0)
                ' Run outside the tick, so the timer keeps ticking in the dialogs the step opens.
                f.BeginInvoke(New MethodInvoker(Sub()
                                                    Try
                                                        act(f)
                                                    Catch ex As Exception
                                                        failure = If(failure, ex)
                                                        f.Close()
                                                    End Try
                                                End Sub))
            ElseIf f.GetType.Name = "MessageBoxForm" Then
                Dim text As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                Messages.Add(If(text Is Nothing, f.Text, CStr(text.GetValue(f))))
                f.Close()
            ElseIf TypeOf f Is frmAvaTaxError Then
                Messages.Add(DirectCast(f, frmAvaTaxError).LabelTitle.Text)
                f.Close()
            Else
                Continue For
            End If
            Return
        Next
    End Sub

End Module
