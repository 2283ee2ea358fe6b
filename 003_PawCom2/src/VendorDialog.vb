''' <summary>
''' Lists the company's vendors (ID and name) for SelectVendor.
''' </summary>
Friend NotInheritable Class VendorDialog
    Inherits RecordListDialog

    ''' <summary>
    ''' Read only by LoadRows during Load, so set it before showing the dialog; False keeps inactive
    ''' vendors in the list.
    ''' </summary>
    Private m_excludeInactive As Boolean = False

    Public Function GetExcludeInactive() As Boolean
        Return m_excludeInactive
    End Function

    Public Sub SetExcludeInactive(ByVal Value As Boolean)
        m_excludeInactive = Value
    End Sub

    Protected Overrides Sub LoadRows(ByVal DataPath As String)
        Dim tm As New Btrieve
        Dim o As New Vendors
        Dim ret As Short = tm.btOpen(DataPath & ptf.Vendor, 0)
        ' If the vendor file fails to open, the list stays empty, and OK then returns whatever was
        ' typed.
        If ret <> bt.OK Then Exit Sub
        o.Initialize(tm.ThreadIndex)
        ret = tm.btGetFirst(0, 0)
        Do While ret = bt.OK
            If Not (m_excludeInactive And o.Inactive) Then AddRow(o.VendorID, o.VendorName, String.Empty)
            ret = tm.btGetNext(0, 0)
        Loop
        tm.btClose()
    End Sub

End Class
