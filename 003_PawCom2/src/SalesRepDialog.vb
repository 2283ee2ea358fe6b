''' <summary>
''' Lists the company's sales reps (employees marked as sales reps: ID, name, telephone) for
''' SelectSalesRep.
''' </summary>
Friend NotInheritable Class SalesRepDialog
    Inherits RecordListDialog

    ''' <summary>
    ''' Read only by LoadRows, which runs in the Load event, so it must be set before the dialog is
    ''' shown; False lists inactive reps too.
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
        Dim o As New Employees
        Dim ret As Short = tm.btOpen(DataPath & ptf.Employee, 0)
        If ret <> bt.OK Then Exit Sub
        o.Initialize(tm.ThreadIndex)
        ret = tm.btGetFirst(0, 0)
        Do While ret = bt.OK
            ' Only employees flagged as sales reps are listed; an inactive one is skipped only
            ' when exclusion is on.
            If o.SalesRep And Not (m_excludeInactive And o.Inactive) Then AddRow(o.EmployeeID, o.EmployeeName, o.Telephone)
            ret = tm.btGetNext(0, 0)
        Loop
        tm.btClose()
    End Sub

End Class
