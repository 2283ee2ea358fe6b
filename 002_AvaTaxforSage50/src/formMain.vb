Imports Avalara.AvaTax.RestClient
Imports PawCom2

Public Class formMain

    Friend WithEvents fsw As New IO.FileSystemWatcher
    Private AvataxTransactions As New List(Of TransactionModel)
    Private Processed As Boolean = False
    Private loadSettingsFromConfig As Boolean = True

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Authorize the Premium Partner 3 ply.
        Dim oReg As New PawCom2.Registration()
        oReg.sb_CheckAuthorization("YOUR_APP_ID", "YOUR_AUTHORIZATION_KEY")
        ' And show an error message if we are not.
        If oReg.IsAuthorized3P = False Then
            ' The constructor continues even when authorization fails. Only a message is shown.
            MsgBox("Could not connect to PawCom2 library for accessing Sage50 data")
        End If
        Me.Text = "AvaTax for Sage50 US Edition, V" & gblPluginVersion
        ReadXMLGeneralData()
        SetTransactionState(False)

        lblStatus.Text = ""
        lblDoubleClick.Visible = False
        buttonComputeTaxes.Enabled = False
        buttonCommitTax.Enabled = False
        GroupBoxTransaction.Visible = False

        UpdateFormData()

        Application.DoEvents()

    End Sub

    <STAThread()> _
    Friend Shared Sub Main()

        Application.Run(New formMain())

    End Sub

    Private Sub SetTransactionState(ByVal State As Boolean)
        GroupBoxTransaction.Visible = State
    End Sub

    ''' <summary>
    ''' Rebuilds the list from the global transactions and enables Compute and Commit from their
    ''' statuses.
    ''' </summary>
    Private Sub DisplayTransactions()
        Dim hasBeenCalculated As Boolean = False 'If any transaction in the list is unposted, new, or changed commit has to be disabled
        Dim hasBeenCommitted As Boolean = False

        lvTransactions.Visible = True
        Dim Amount, Tax As Double
        Amount = 0
        Tax = 0
        lvTransactions.Items.Clear()
        lvTransactions.View = View.Details
        ' The designer sets Ascending sorting, which would reorder the rows; sorting is turned off
        ' so each row's index matches its position in the data list, which the click handler
        ' relies on.
        lvTransactions.Sorting = SortOrder.None
        lvTransactions.HeaderStyle = ColumnHeaderStyle.Clickable
        lvTransactions.FullRowSelect = True

        For Each Trx As Transaction In gblTransactions
            Dim nextItem As New System.Windows.Forms.ListViewItem(Trx.MyType)
            nextItem.SubItems.Add(Trx.TrxDate)
            nextItem.SubItems.Add(Trx.Reference)
            nextItem.SubItems.Add(Trx.CustomerName)
            Amount = Trx.Amount
            Tax = Trx.Tax
            ' "Standard" formatting gives thousands separators and two decimals, so 1234.5 becomes
            ' "1,234.50".
            nextItem.SubItems.Add(Format(Amount, "Standard"))
            nextItem.SubItems.Add(Format(Tax, "Standard"))
            nextItem.SubItems.Add(Trx.MyStatus)
            nextItem.SubItems.Add(Trx.CustomerPO)
            ' The row keeps the record number so it can be matched back to the source data.
            nextItem.Tag = Trx.NRecord
            lvTransactions.Items.Add(nextItem)
            'It is also necessary to remember if a transaction has been computed and saved
            Dim trxStatus As String = Trx.MyStatus
            ' A "Changed" transaction enables both Compute and Commit, because it also matches the
            ' committed check below.
            If trxStatus = "Calculate only" Or trxStatus = "New" Or trxStatus = "Changed" Or trxStatus = "Unposted" Then
                hasBeenCalculated = True
            End If
            If trxStatus = "Saved" Or trxStatus = "Changed" Then
                hasBeenCommitted = True
            End If
        Next
        ' A single transaction becomes the selected one automatically. With several, the previous
        ' selection is left unchanged.
        If gblTransactions.Count = 1 Then
            gblSelectedTransaction = gblTransactions(0)
        End If
        buttonComputeTaxes.Enabled = hasBeenCalculated
        buttonCommitTax.Enabled = hasBeenCommitted

    End Sub


    Private Sub buttonClose_Click(sender As Object, e As EventArgs) Handles buttonClose.Click
        Me.Close()
    End Sub

    Private Sub buttonCommitTax_Click(sender As Object, e As EventArgs) Handles buttonCommitTax.Click
        lblStatus.Text = ""
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        'Recompute the tax and commit the transactions
        Dim status As String = CommitTaxes(AvataxTransactions)
        buttonCommitTax.Enabled = False
        UpdateDisplayedTransactions()
        ' This recomputes the button states from the refreshed statuses, so Commit can become
        ' enabled again after being disabled above.
        DisplayTransactions()
        lblStatus.Text = status
        Processed = True
        lblDoubleClick.Visible = True
        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub buttonServerHistory_Click(sender As Object, e As EventArgs) Handles buttonServerHistory.Click

        lblStatus.Text = ""
        Dim dlg As New frmShowServerRecords
        dlg.Owner = Me
        dlg.ShowDialog()
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' After viewing server history, the rows can't be selected again until taxes are computed
        ' or committed.
        Processed = False
        UpdateDisplayedTransactions()
        DisplayTransactions()
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub formMain_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' The form is shown before the slow network steps, so the startup label is visible while
        ' connecting.
        Me.Show()
        ' Configuration stays disabled until the client is created and the company ID is fetched;
        ' it is re-enabled after those steps.
        ToolStrip_MenuItem_Configuration.Enabled = False

        If gblSage50CompanyName = "" OrElse Not SecurityDataSpecified() Then
            LabelStartup.Visible = False    'No need to scare the user if we don't have a configured connection yet
        End If
        Application.DoEvents()

        'Set up a FileSystemWatcher on the Sage50 data directory
        If gblAutoUpdate Then
            fswPath(gblSage50CompanyPath)
        Else
            fsw.EnableRaisingEvents = False
        End If

        'Connect to the tax service
        ConnectToTaxService()

        'Ping the server to check the connection
        Dim resultOfPing As PingResultModel = Nothing
        Try

            ' If creating the client failed above, this call throws too. The user then sees this
            ' message and the one below.
            resultOfPing = gblLocalClient.Ping()
        Catch ex As Exception
            MsgBox("Ping of server failed:" & vbCrLf & ex.Message)
        End Try
        If resultOfPing Is Nothing Then
            MsgBox("Ping of server failed.  There may be a problem with your Internet connection.")
        End If

        GetCompanyID()

        ToolStrip_MenuItem_Configuration.Enabled = True 'We need everything set up before the user can look at the configuration dialog

        ' This must be read before the label is hidden below. The label was hidden during load
        ' when no company or no security data is configured, so those controls stay hidden until
        ' configuration is done.
        Dim enableButtons As Boolean = LabelStartup.Visible
        ButtonSelectJournalTransaction.Visible = enableButtons
        ToolStrip_MenuItem_SetTaxCodes.Visible = enableButtons
        groupBoxTaxServiceMethods.Visible = enableButtons
        LabelStartup.Visible = False

        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub


    Private Sub ButtonSelectJournalTransaction_Click(sender As Object, e As EventArgs) Handles ButtonSelectJournalTransaction.Click
        lblStatus.Text = ""
        lblDoubleClick.Visible = False
        'Select which transaction in the journal(s) that the Sage50 is currently
        'returning to us.  If it returns more than one, we stop and let the user
        'choose one to work with.
        Dim SelectTrx As New frmSelectTransaction
        SelectTrx.Owner = Me
        SelectTrx.ShowDialog()
        If gblFormResponse = "OK" Then 'First time selecting a transaction
            Call SetTransactionState(True)
            Processed = False
            DisplayTransactions()
        End If

    End Sub

    Private Sub buttonComputeTaxes_Click(sender As Object, e As EventArgs) Handles buttonComputeTaxes.Click
        lblStatus.Text = ""
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        'Compute the tax and  display the resulting transactions
        Dim status As String = ComputeTaxes(AvataxTransactions)
        DisplayTransactions()
        lblStatus.Text = status
        Processed = True
        lblDoubleClick.Visible = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub ToolStrip_MenuItem_SetTaxCodes_Click(sender As Object, e As EventArgs) Handles ToolStrip_MenuItem_SetTaxCodes.Click

        Dim mySetTaxCodesDialog As New frmSetTaxcodes
        mySetTaxCodesDialog.ShowDialog()

    End Sub

    Private Sub ToolStrip_MenuItem_Configuration_Click(sender As Object, e As EventArgs) Handles ToolStrip_MenuItem_Configuration.Click
        Dim dlg As New formConfiguration
        dlg.Owner = Me
        dlg.ShowDialog()
        ' The company code may have changed: its ID is looked up again.
        GetCompanyID()

        If gblSage50CompanyName = "" Then
            If SecurityDataSpecified() Then
                lblSage50Company.Text = "Click Configuration on the menu bar to select company."
            End If
        ElseIf gblSage50CompanyName <> lblSage50Company.Text Then
            lblSage50Company.Text = gblSage50CompanyName
            ButtonSelectJournalTransaction.Visible = True
            ButtonSelectJournalTransaction.Enabled = True
            ToolStrip_MenuItem_SetTaxCodes.Visible = True
            groupBoxTaxServiceMethods.Visible = True
            ReadXMLShipOptions()
            ReadXMLItemTaxCodes()
            ReadXMLCustomerEntityUseCodes()

        End If
        If gblAutoUpdate And Not fsw.EnableRaisingEvents Then
            fswPath(gblSage50CompanyPath)
        ElseIf Not gblAutoUpdate Then
            fsw.EnableRaisingEvents = False
        End If

    End Sub

    ''' <summary>
    ''' Sets the company label and button states from the loaded configuration. The code tables are
    ''' read only when a company is set.
    ''' </summary>
    Private Sub UpdateFormData()
        'Populate form fields with existing values from the config file
        If gblSage50CompanyName = "" Then
            If Not SecurityDataSpecified() Then
                Me.lblSage50Company.Text = "Click Configuration to set up connection to AvaTax server."
            Else
                Me.lblSage50Company.Text = "Click Configuration on the menu bar to select company."
            End If

            ButtonSelectJournalTransaction.Enabled = False
            groupBoxTaxServiceMethods.Visible = False
        Else
            Me.lblSage50Company.Text = gblSage50CompanyName
            ButtonSelectJournalTransaction.Enabled = True
            groupBoxTaxServiceMethods.Visible = True
            ReadXMLShipOptions()
            ReadXMLItemTaxCodes()
            ReadXMLCustomerEntityUseCodes()
        End If

    End Sub

    ''' <summary>
    ''' Watches the company's data folder; a change there runs fsw_Changed on this window's thread.
    ''' </summary>
    Friend Sub fswPath(ByVal Path As String)
        If Not IO.Directory.Exists(Path) Then Exit Sub
        fsw.Path = Path
        fsw.NotifyFilter = IO.NotifyFilters.LastWrite
        fsw.SynchronizingObject = Me
        fsw.EnableRaisingEvents = True
    End Sub

    ''' <summary>
    ''' When the journal was written after gblSage50LastTimestamp, the documents of the default
    ''' date range that are new or changed have their taxes computed, and the time is stored as the
    ''' company's new timestamp. The list shows them when ShowAutoUpdateResults is set; otherwise
    ''' the list keeps what it showed. While another window is open the change waits for the next.
    ''' </summary>
    Private Sub fsw_Changed(sender As Object, e As IO.FileSystemEventArgs) Handles fsw.Changed
        If Application.OpenForms.Count > 1 OrElse Not e.Name.ToUpper.StartsWith("JRNL") OrElse IO.File.GetLastWriteTime(e.FullPath) <= gblSage50LastTimestamp Then Exit Sub
        fsw.EnableRaisingEvents = False

        Dim StartDate, EndDate As Date
        GetDateRange(StartDate, EndDate)
        Dim Listed As List(Of Transaction) = gblTransactions
        Dim Changed As List(Of Transaction) = frmSelectTransaction.ReadTransactions(StartDate, EndDate, "All")
        If Changed IsNot Nothing Then
            gblTransactions = Changed.FindAll(Function(t) t.MyStatus = "New" Or t.MyStatus = "Changed" Or t.MyStatus = "Unposted" Or t.MyStatus = "Calculate only")
            Dim Computed As New List(Of TransactionModel)
            Dim Result As String = ComputeTaxes(Computed)
            ' Taken after the tax is written, so that writing it counts as no change.
            gblSage50LastTimestamp = Now
            gblCompanyLookup(gblCompanySelectedIndex).LastTimestamp = gblSage50LastTimestamp
            UpdateXmlGeneralData()
            If gblShowAutoUpdateResults = CStr(True) AndAlso gblTransactions.Count > 0 Then
                AvataxTransactions = Computed
                SetTransactionState(True)
                DisplayTransactions()
                lblStatus.Text = "Auto update: " & Result
                Processed = True
                lblDoubleClick.Visible = True
            Else
                gblTransactions = Listed
            End If
        End If
        fsw.EnableRaisingEvents = True
    End Sub

    Private Sub lvTransactions_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles lvTransactions.ItemSelectionChanged
        'Need to prevent user selection of transactions prior to processing
        If Not Processed Then   'Turn off reselection of items as it is being selected
            ' Before compute or commit, any row the user selects is immediately deselected, so no
            ' details dialog can open on unprocessed data.
            If e.IsSelected Then e.Item.Selected = False
        End If
    End Sub

    Private Sub lvTransactions_Click(sender As Object, e As EventArgs) Handles lvTransactions.Click
        If Processed Then   'Allow selection of items for processed data
            If lvTransactions.SelectedItems.Count > 0 Then
                ' This index is only valid while the list is unsorted and filled in the same order
                ' as the transaction list.
                Dim index As Integer = lvTransactions.SelectedIndices(0) 'The selected lv item should be the same index as the data in the tranlist
                Try
                    Dim dlg As New formShowTransaction(AvataxTransactions(index))
                    dlg.ShowDialog()
                Catch ex As Exception
                    'Nothing went wrong, the request was just cancelled by the user
                End Try

            End If
        End If
    End Sub

End Class
