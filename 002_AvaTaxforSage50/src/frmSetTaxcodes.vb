''' <summary>
''' Lists each address of each customer with its current sales tax code, lets the user check rows
''' and pick one code from the combo box, and writes that code back to every checked address.
''' LoadTaxCodes fills the list view and the combo box through ASR when the form loads and again
''' after each update, so the grid shows the stored values. The seventh and eighth subitems of each
''' row hold the customer index and the address position, and btnChangeTaxCodes_Click reads them
''' back to build update records. m_SortingColumn remembers the header last clicked, whose text
''' carries a two-character direction prefix.
''' </summary>
Public Class frmSetTaxcodes
    ''' <summary>
    ''' Nothing until the first header click; after that it is always a header whose text starts
    ''' with "&gt; " or "&lt; ".
    ''' </summary>
    Dim m_SortingColumn As ColumnHeader
    Dim ASR As New AccountingSoftwareRoutines

    Private Sub frmSetTaxcodes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call LoadTaxCodes()
    End Sub

    Private Sub LoadTaxCodes()
        Dim lvRowIndex As Integer
        Dim arCust As New List(Of Sage50CustomerModel)
        Dim arAdd As New List(Of Sage50AddressModel)
        Try
            arCust = ASR.GetSage50Customers()
        Catch ex As Exception
            ' If customers cannot be read, the list and combo box are left exactly as they were.
            MsgBox("LoadTaxCodes:" & vbNewLine & ex.Message)
            Return
        End Try

        With lvTaxCodes
            .Visible = True
            .Items.Clear()
            .View = View.Details
            .Sorting = SortOrder.None
            .HeaderStyle = ColumnHeaderStyle.Clickable
            .FullRowSelect = True
            .CheckBoxes = True
        End With
        For Each customer As Sage50CustomerModel In arCust
            Try
                arAdd = ASR.GetSage50CustomerAddresses(customer.Index)
            Catch ex As Exception
                MsgBox("Get Customer Addresses:" & vbNewLine & ex.Message)
                ' A failure on one customer stops the load, so rows already added for earlier
                ' customers stay and the tax code combo box is not refreshed.
                arCust = Nothing
                Return
            End Try
            ' The position restarts for each customer: a customer with three addresses gives Bill
            ' To, Ship To 1 and Ship To 2, stored as 0, 1 and 2 in the last subitem.
            lvRowIndex = 0
            For Each adr As Sage50AddressModel In arAdd
                Dim lvi As ListViewItem
                lvi = New ListViewItem(customer.CustomerID)
                lvi.SubItems.Add(adr.Name)
                lvi.SubItems.Add(adr.City)
                lvi.SubItems.Add(adr.State)
                If lvRowIndex = 0 Then
                    lvi.SubItems.Add("Bill To")
                Else
                    lvi.SubItems.Add("Ship To " & lvRowIndex)
                End If
                lvi.SubItems.Add(adr.TaxCode)
                lvi.SubItems.Add(customer.Index.ToString)
                lvi.SubItems.Add(lvRowIndex.ToString)
                lvRowIndex += 1
                lvTaxCodes.Items.Add(lvi)
            Next
        Next
        Dim slTaxCodes As New List(Of Sage50SalesTaxCodeModel)
        cbTaxCodes.Items.Clear()
        Try
            slTaxCodes = ASR.GetTaxCodes
        Catch ex As Exception
            ' The combo box was already cleared and slTaxCodes keeps its empty list, so on failure
            ' no codes are offered.
            MsgBox("Error loading tax codes:" & vbNewLine & ex.Message)
        End Try

        For Each tc As Sage50SalesTaxCodeModel In slTaxCodes
            cbTaxCodes.Items.Add(tc.SalesTaxCode)
        Next
    End Sub

    Private Sub btnCheckAll_Click(sender As Object, e As EventArgs) Handles btnCheckAll.Click
        For i As Integer = 0 To lvTaxCodes.Items.Count - 1
            lvTaxCodes.Items(i).Checked = True
        Next
    End Sub

    Private Sub btnUncheckAll_Click(sender As Object, e As EventArgs) Handles btnUncheckAll.Click
        For i As Integer = 0 To lvTaxCodes.Items.Count - 1
            lvTaxCodes.Items(i).Checked = False
        Next
    End Sub

    Private Sub btnCheckSelected_Click(sender As Object, e As EventArgs) Handles btnCheckSelected.Click
        Dim cnt2 As Integer = 0
        Dim intIndex As Integer = 0
        cnt2 = lvTaxCodes.SelectedItems.Count
        If cnt2 = 0 Then Exit Sub

        For i As Integer = 0 To cnt2 - 1
            ' Index is the row's position in Items, so the checkbox is set on that same row.
            intIndex = lvTaxCodes.SelectedItems(i).Index
            lvTaxCodes.Items(intIndex).Checked = True
        Next
    End Sub

    Private Sub btnUncheckSelected_Click(sender As Object, e As EventArgs) Handles btnUncheckSelected.Click
        Dim cnt2 As Integer = 0
        Dim intIndex As Integer = 0
        cnt2 = lvTaxCodes.SelectedItems.Count
        If cnt2 = 0 Then Exit Sub

        For i As Integer = 0 To cnt2 - 1
            intIndex = lvTaxCodes.SelectedItems(i).Index
            lvTaxCodes.Items(intIndex).Checked = False
        Next
    End Sub

    Private Sub lvTaxCodes_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvTaxCodes.ColumnClick
        Dim sorting_column As ColumnHeader = lvTaxCodes.Columns(e.Column)

        ' Determine what the last sort order was and
        ' sort order.
        Dim sort_order As SortOrder
        ' The first click on any column sorts ascending; a second click on the same column flips
        ' the direction, read back from the prefix on its text.
        If m_SortingColumn Is Nothing Then
            ' New column. Sort ascending.
            sort_order = SortOrder.Ascending
        Else
            ' See if this is the same column.
            If sorting_column.Equals(m_SortingColumn) Then
                ' Same column. Switch the sort order.
                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                ' New column. Sort ascending.
                sort_order = SortOrder.Ascending
            End If

            ' Remove the old sort indicator.
            Dim new_text As String =
                m_SortingColumn.Text.Substring(2)
            ' Dropping two characters removes the "> " or "< " prefix, which every remembered
            ' header carries.
            m_SortingColumn.Text = new_text
        End If

        ' Display the new sort order.
        m_SortingColumn = sorting_column
        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If

        ' Create a comparer.
        lvTaxCodes.ListViewItemSorter =
            New ListViewComparer(e.Column, sort_order)

        ' Sort.
        lvTaxCodes.Sort()
    End Sub

    Private Sub btnChangeTaxCodes_Click(sender As Object, e As EventArgs) Handles btnChangeTaxCodes.Click
        Dim slTaxCodes As New List(Of Sage50SalesTaxCodeModel)
        Dim toUpdate As New List(Of Sage50SalesTaxCodeUpdateModel)
        toUpdate.Clear()
        'If possible, retrieve the customer number and the tax code for the selected CHECKED rows
        For cnt As Integer = 0 To lvTaxCodes.Items.Count - 1
            ' Only checked rows count, not selected ones; every checked address gets the same
            ' combo box text, and with nothing checked an empty list is still sent.
            If lvTaxCodes.Items(cnt).Checked = True Then
                Dim suCodes As New Sage50SalesTaxCodeUpdateModel
                ' These subitems were written by LoadTaxCodes and move with their row when sorted,
                ' so they still match the right customer and address.
                suCodes.CustomerIndex = CInt(lvTaxCodes.Items(cnt).SubItems.Item(6).Text)
                suCodes.AddressIndex = CInt(lvTaxCodes.Items(cnt).SubItems.Item(7).Text)
                suCodes.SalesTaxCode = cbTaxCodes.Text
                toUpdate.Add(suCodes)
            End If
        Next
        Try
            ASR.UpdateCustomerTaxCodes(toUpdate)
        Catch ex As Exception
            MsgBox("Error updating tax codes:" & vbNewLine & ex.Message)
        End Try

        ' The list is rebuilt whether or not the update worked, so it shows the stored codes and
        ' all checks are cleared.
        Call LoadTaxCodes()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
