Imports Avalara.AvaTax.RestClient

Public Class frmAvaTaxCompanyCodes

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        ' Retrieve Sage 50 Company Code and ID from selected item in the list.
        Try

            ' With no row selected, Item(0) throws and the Catch leaves both globals unchanged;
            ' the form closes either way.
            gblSage50CompanyCode = ListView_CompanyCode.SelectedItems.Item(0).Text
            ' SubItems(3) is the company ID column filled in the Load handler, where the item text
            ' counts as subitem 0.
            gblSage50CompanyID = CInt(ListView_CompanyCode.SelectedItems.Item(0).SubItems(3).Text)

        Catch ex As Exception : End Try

        Me.Close()

    End Sub

    Private Sub frmAvaTaxCompanyCodes_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Cursor = Cursors.WaitCursor

        ' The service returns companies ordered by company code, and Sorting None below keeps that
        ' order.
        Dim Models As List(Of CompanyModel) = gblLocalClient.QueryCompanies(Nothing, Nothing, Nothing, osAddressAddr1, "companyCode ASC").value.ToList

        With ListView_CompanyCode

            ' Make list visible
            .Visible = True

            ' Clear
            .Items.Clear()

            ' Set view
            .View = View.Details

            ' Sort order for columns
            .Sorting = SortOrder.None

            ' Set Header style
            .HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Clickable

            ' User can select entire row
            .FullRowSelect = True

            ' Load items into listview
            For Each Model As CompanyModel In Models

                Dim Item As New ListViewItem(Model.companyCode.ToString)
                Item.SubItems.Add(Model.name.ToString)                  ' Column 1
                Item.SubItems.Add(Model.accountId.ToString)             ' Column 2
                Item.SubItems.Add(Model.id.ToString)                    ' Column 3
                Dim Status As String = ""
                If Model.isActive Then Status = "ACTIVE" Else Status = "INACTIVE"
                ' Gives, for example, "ACTIVE  DEFAULT" with two spaces.
                If Model.isDefault Then Status &= "  DEFAULT"
                Item.SubItems.Add(Status)                               ' Column 4
                .Items.Add(Item)

            Next


        End With

        Me.Cursor = Cursors.Default

    End Sub

End Class
