' Lets the user pick an AvaTax tax code for the item that gblSelectedItemTaxCode points to in
' gblItemTaxCodes. The list holds a blank row plus each of the gblNumberOfAvaTaxTaxCodeRecords
' loaded codes, sorted ascending, and the item's current code is preselected. OK, Enter and
' double-click all go through CloseForm, which stores the chosen code with trailing spaces trimmed
' and then calls UpdateXmlItemTaxCodes. Cancel closes without saving. SelectedItem keeps the
' preselected row so that VisibleChanged can scroll it into view.
Imports System.Data.Odbc

Public Class frmItemTaxCode

    Private SelectedItem As Integer

    Private Sub frmItemTaxCode_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim itemTaxCode As String

        Me.labelItemID.Text = gblItemTaxCodes(CInt(gblSelectedItemTaxCode)).ItemID
        itemTaxCode = gblItemTaxCodes(CInt(gblSelectedItemTaxCode)).TaxCode

        ' A value of -1 means no row matched, so nothing is preselected or scrolled to.
        SelectedItem = -1
        lvItemTaxCode.Items.Clear()
        lvItemTaxCode.View = View.Details
        lvItemTaxCode.Sorting = SortOrder.None
        ' The blank row lets the user choose no code. Its empty text sorts it to the top.
        Dim BlankRecord As New ListViewItem("")
        lvItemTaxCode.Items.Add(BlankRecord)

        For index As Integer = 0 To gblNumberOfAvaTaxTaxCodeRecords - 1
            Dim record As New ListViewItem(gblAvaTaxTaxCodes(index).TaxCode)
            record.SubItems.Add(gblAvaTaxTaxCodes(index).Description)
            lvItemTaxCode.Items.Add(record)
        Next
        lvItemTaxCode.HeaderStyle = ColumnHeaderStyle.None
        lvItemTaxCode.FullRowSelect = True
        lvItemTaxCode.Sorting = SortOrder.Ascending
        ' The item's code is found once the rows are sorted; an item with no code gets the blank row.
        For row As Integer = lvItemTaxCode.Items.Count - 1 To 0 Step -1
            ' Because the scan runs from the bottom up, the last assignment wins and the lowest
            ' matching row is kept when codes repeat.
            If lvItemTaxCode.Items(row).Text = itemTaxCode Then SelectedItem = row
        Next
        If SelectedItem >= 0 Then
            lvItemTaxCode.Items(SelectedItem).Selected = True
            lvItemTaxCode.Select()
        End If
        lvItemTaxCode.Focus()
    End Sub

    Private Sub buttonOK_Click(sender As Object, e As EventArgs) Handles buttonOK.Click

        CloseForm()

    End Sub


    Private Sub buttonCancel_Click(sender As Object, e As EventArgs) Handles buttonCancel.Click

        Me.Close()

    End Sub


    Private Sub lvItemTaxCode_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lvItemTaxCode.KeyPress
        ' Character 13 is the carriage return sent by the Enter key.
        If Asc(e.KeyChar) = 13 Then
            CloseForm()
        End If
    End Sub

    Private Sub CloseForm()
        Dim SelectItem As String

        SelectItem = ""

        Try
            ' With nothing selected, SelectedItems(0) throws. The empty Catch then skips the save,
            ' and the form closes unchanged.
            SelectItem = lvItemTaxCode.SelectedItems(0).Text

            gblItemTaxCodes(CInt(gblSelectedItemTaxCode)).TaxCode = SelectItem.TrimEnd()

            UpdateXmlItemTaxCodes()

        Catch ex As Exception

        End Try

        Me.Close()
    End Sub

    Private Sub frmItemTaxCode_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        Try
            If SelectedItem >= 0 Then
                ' Any error while scrolling is ignored so that showing or hiding the form never
                ' fails.
                lvItemTaxCode.Items(SelectedItem).EnsureVisible()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lvItemTaxCode_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lvItemTaxCode.MouseDoubleClick
        CloseForm()
    End Sub
End Class
