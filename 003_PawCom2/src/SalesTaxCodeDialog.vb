''' <summary>
''' Lists the company's sales tax codes (code and description) for SelectSalesTaxCode.
''' </summary>
Friend NotInheritable Class SalesTaxCodeDialog
    Inherits RecordListDialog

    Protected Overrides Sub LoadRows(ByVal DataPath As String)
        Dim tm As New Btrieve
        Dim o As New TaxCodeRecord
        Dim ret As Short = tm.btOpen(DataPath & ptf.SalesTaxCode, 0)
        If ret <> bt.OK Then Exit Sub
        o.Initialize(tm.ThreadIndex)
        ret = tm.btGetFirst(0, 0)
        Do While ret = bt.OK
            AddRow(o.SalesTaxCode, o.Description, String.Empty)
            ret = tm.btGetNext(0, 0)
        Loop
        tm.btClose()
    End Sub

End Class
