' Lets the user pick or type an entity/use code for the customer at gblSelectedCustomer in the
' shared gblCustomers list. Load fills a list view with a blank row, the codes returned by the
' AvaTax client and any customer-assigned code the service did not return, then preselects the
' customer's current code. OK, Enter and double-click all end in CloseForm. CloseForm prefers a
' typed custom code over the list selection, writes the code and description back to the customer
' and calls UpdateXmlCustomerEntityUseCodes. Leaving the custom code box switches the list's
' visibility.
Imports Avalara.AvaTax.RestClient

Public Class frmCustomerEntityUseCode

    Private SelectedItem As Integer

    Private Sub frmCustomerEntityUseCode_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Cursor = Cursors.WaitCursor
        Me.labelCustomerID.Text = gblCustomers(gblSelectedCustomer).CustomerID
        Dim CustomerEntityCode As String = gblCustomers(gblSelectedCustomer).EntityUseCode
        Dim CustomerEntityDescription As String

        CustomerEntityDescription = gblCustomers(gblSelectedCustomer).CodeDescription
        'http://support.sage.com/documentation/avatax/Avalara_for_Sage_50_Canada_Service_Contract_Y2016.pdf
        lvEntityUseCode.Visible = True
        tbCustomCode.Text = ""
        tbCustomDescription.Text = ""
        lvEntityUseCode.Items.Clear()
        With lvEntityUseCode
            .Items.Clear()
            .View = View.Details
            .Sorting = System.Windows.Forms.SortOrder.None
            ' The blank row lets the user choose no code. Because its text is empty, it sorts to
            ' the top once ascending sorting is turned on.
            Dim BlankRow As New System.Windows.Forms.ListViewItem("")
            BlankRow.SubItems.Add("")
            .Items.Add(BlankRow)

            Dim GetResult As FetchResult(Of EntityUseCodeModel) = Nothing
            Dim UseCodes As List(Of EntityUseCodeModel)
            Try
                ' If this call fails, the error is shown and GetResult stays Nothing. UseCodes
                ' then falls back to an empty list, so only the blank row and customer-assigned
                ' codes appear.
                GetResult = gblLocalClient.ListEntityUseCodes(Nothing, 0, 0, Nothing)
            Catch ex As AvaTaxError
                MsgBox("AvaTax error fetching Use Codes: " & ex.error.error.message & vbCrLf & ex.error.error.details(0).description)
            Catch Ex As Exception
                MsgBox("Error fetching Use Codes: " & Ex.Message)

            End Try
            If GetResult IsNot Nothing Then
                UseCodes = GetResult.value.ToList
            Else
                UseCodes = New List(Of EntityUseCodeModel)
            End If
            For Each UseCode As Avalara.AvaTax.RestClient.EntityUseCodeModel In UseCodes
                Dim ListItem As New ListViewItem(UseCode.code)
                ListItem.SubItems.Add(UseCode.name)
                .Items.Add(ListItem)
            Next

            ' Now add any additional entity exemption codes specified for customers to list.
            For CustomerNumber As Integer = 0 To gblCustomers.Count - 1
                ' Each non-empty customer code is checked only against the service codes. When
                ' there is no match, it is added with that customer's own description, so custom
                ' codes saved earlier stay selectable.
                Dim TempCustomerEntityUseCode As String = gblCustomers(CustomerNumber).EntityUseCode
                Dim CustomerEntityUseCodeFound As Boolean = False

                If TempCustomerEntityUseCode <> String.Empty Then
                    For ItemCount = 0 To UseCodes.Count - 1
                        If TempCustomerEntityUseCode = UseCodes.Item(ItemCount).code Then
                            CustomerEntityUseCodeFound = True
                            Exit For
                        End If
                    Next
                    If Not CustomerEntityUseCodeFound Then  ' Add code if not found and if it has been set for a customer
                        Dim CustomerListItem As New ListViewItem(TempCustomerEntityUseCode)
                        CustomerListItem.SubItems.Add(gblCustomers(CustomerNumber).CodeDescription)
                        .Items.Add(CustomerListItem)
                    End If
                End If
            Next

            .HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
            .FullRowSelect = True
            ' Sorting is switched to ascending only after every row is added. The match loop below
            ' then walks the rows in sorted order.
            .Sorting = SortOrder.Ascending
            For I = 0 To .Items.Count - 1
                ' Selects the first row whose code equals the customer's current code. A customer
                ' with an empty code matches the blank row.
                If .Items.Item(I).Text = CustomerEntityCode Then
                    .Items.Item(I).Selected = True
                    .Select()
                    Exit For
                End If
            Next

            .Focus()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub buttonCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buttonCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A non-empty custom code must differ from every row's text and must have a description,
    ''' otherwise the form stays open. With an empty custom code, CloseForm uses the list selection
    ''' instead.
    ''' </summary>
    Private Sub buttonOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buttonOK.Click
        ' Check custom entity/use code information if specified.
        Dim customCode As String = tbCustomCode.Text

        If customCode <> "" Then
            ' Validate
            Dim codeCount As Integer = Me.lvEntityUseCode.Items.Count
            ' index - 1 runs from 0 to Count - 1, so every row is checked, including the blank
            ' one, which can never equal a non-empty code.
            For index As Integer = 1 To codeCount      ' First entry is blank!
                If Me.lvEntityUseCode.Items.Item(index - 1).Text = customCode Then
                    ' Duplicate!
                    MsgBox("Code is already defined.  Choose another code.")
                    Return
                End If
            Next
            ' On failed validation, return
            If tbCustomDescription.Text = "" Then
                MsgBox("Please enter a description for the code")
                Return  ' Stay on menu
            End If

        End If

        Me.CloseForm()

    End Sub

    ''' <summary>
    ''' Returns without closing or changing the customer when there is no custom code and no list
    ''' row is selected.
    ''' </summary>
    Private Sub CloseForm()
        ' Use the custom entity exemption code if one is specified; otherwise use
        ' the code and description of the selected line of lvEntityUseCode.
        Dim customerEntityCode As String
        Dim customerEntityDescription As String
        customerEntityCode = ""
        customerEntityDescription = ""

        If tbCustomCode.Text <> "" Then
            customerEntityCode = tbCustomCode.Text
            customerEntityDescription = tbCustomDescription.Text
        Else
            If Me.lvEntityUseCode.SelectedItems.Count = 0 Then Return
            customerEntityCode = Me.lvEntityUseCode.SelectedItems(0).Text
            customerEntityDescription = Me.lvEntityUseCode.SelectedItems(0).SubItems(1).Text
        End If
        ' Both values go onto the shared customer entry before UpdateXmlCustomerEntityUseCodes is
        ' called, so that call sees the new code.
        gblCustomers(gblSelectedCustomer).EntityUseCode = customerEntityCode
        gblCustomers(gblSelectedCustomer).CodeDescription = customerEntityDescription

        UpdateXmlCustomerEntityUseCodes()

        Me.Close()

    End Sub

    Private Sub lvEntityUseCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lvEntityUseCode.KeyPress
        ' The Enter character has code 13, which equals Keys.Enter, so pressing Enter in the list
        ' commits the same way double-clicking does. It goes straight to CloseForm without the
        ' checks in buttonOK_Click.
        If Asc(e.KeyChar) = Keys.Enter Then
            CloseForm()
        End If
    End Sub

    Private Sub lvEntityUseCode_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvEntityUseCode.MouseDoubleClick
        Me.CloseForm()
    End Sub

    ''' <summary>
    ''' While a custom code is typed, the list is hidden and focus moves to the description box.
    ''' Clearing the code also clears the description and shows the list again, so the list
    ''' selection becomes the choice once more.
    ''' </summary>
    Private Sub tbCustomCode_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles tbCustomCode.Leave
        If tbCustomCode.Text = "" Then
            tbCustomDescription.Text = ""
            lvEntityUseCode.Visible = True
        Else
            lvEntityUseCode.Visible = False
            tbCustomDescription.Select()
        End If
    End Sub

End Class
