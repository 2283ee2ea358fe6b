''' <summary>
''' Picks the service's tax code for one ship method (gblShipOptions(gblSelectedShipOption)), the
''' way frmItemTaxCode does for an item, and writes the ship options file.
''' </summary>
Public Class frmShipOption

    Private Sub frmShipOption_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim shipTaxCode As String
        Dim selectedRecord As ListViewItem = Nothing

        Me.labelShipMethod.Text = gblShipOptions(gblSelectedShipOption).ShipMethod
        shipTaxCode = gblShipOptions(gblSelectedShipOption).TaxCode

        lvShipOption.Items.Clear()
        lvShipOption.View = View.Details
        lvShipOption.Sorting = SortOrder.None
        ' Row 0 is a blank code, so the ship method's tax code can be cleared.
        lvShipOption.Items.Add(New ListViewItem(""))

        For index As Integer = 0 To gblNumberOfAvaTaxTaxCodeRecords - 1
            Dim record As New ListViewItem(gblAvaTaxTaxCodes(index).TaxCode)
            record.SubItems.Add(gblAvaTaxTaxCodes(index).Description)
            lvShipOption.Items.Add(record)
            If gblAvaTaxTaxCodes(index).TaxCode = shipTaxCode Then
                selectedRecord = record
            End If
        Next
        lvShipOption.HeaderStyle = ColumnHeaderStyle.None
        lvShipOption.FullRowSelect = True
        If selectedRecord IsNot Nothing Then
            selectedRecord.Selected = True
            selectedRecord.EnsureVisible()
            lvShipOption.Select()
        End If
        lvShipOption.Focus()
    End Sub

    Private Sub buttonOK_Click(sender As Object, e As EventArgs) Handles buttonOK.Click
        CloseForm()
    End Sub

    Private Sub buttonCancel_Click(sender As Object, e As EventArgs) Handles buttonCancel.Click
        Me.Close()
    End Sub

    Private Sub lvShipOption_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lvShipOption.KeyPress
        ' 13 is the Enter key.
        If Asc(e.KeyChar) = 13 Then
            CloseForm()
        End If
    End Sub

    Private Sub lvShipOption_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lvShipOption.MouseDoubleClick
        CloseForm()
    End Sub

    ''' <summary>
    ''' Stores the selected code and writes the ship options out. With nothing selected the code
    ''' stays as it was.
    ''' </summary>
    Private Sub CloseForm()
        If lvShipOption.SelectedItems.Count > 0 Then
            gblShipOptions(gblSelectedShipOption).TaxCode = lvShipOption.SelectedItems(0).Text.TrimEnd()
            UpdateXmlShipOptions()
        End If
        Me.Close()
    End Sub

End Class
