' Shows the employee file as a virtual list to pick from, with type-ahead search, a find dialog
' and a find-next button, and hands the chosen employee ID back through accessor methods. Callers
' set the data path, an optional preset ID, the keep-open flag and the location before the form
' loads. Load then reads every employee record into an array of rows, drops inactive ones if
' asked, and searches for the preset ID. Typing, Find and Next all keep the search text in
' Globals.bll and call DoSelection, which scans the rows from CollectionIndex with wrap-around and
' moves the selection.
Partial Class EmployeeLookupForm
    Private BtrieveCodes As New PawCom2.PublicDefinitions.BtrieveStatus
    Private DataFiles As New PawCom2.PublicDefinitions.DataFileNames
    ''' <summary>
    ''' Backing rows for the virtual EmployeeList: the ID is the item text, the name and first
    ''' address line are subitems 1 and 2, and the inactive flag is kept in Tag.
    ''' </summary>
    Private EmployeeListLVI() As ListViewItem
    Private EmployeeID As String = String.Empty
    ''' <summary>
    ''' Load also reads this, so it must be set before the form loads for the inactive filter to
    ''' apply.
    ''' </summary>
    Private CancelChg As Boolean = False
    ''' <summary>
    ''' Stored by SetLocation and applied again at the end of Load.
    ''' </summary>
    Private ResultLeft As Int32 = 0
    Private ResultTop As Int32 = 0
    Private Canceled As Boolean = False
    Private DataPath As String = String.Empty
    ''' <summary>
    ''' Row in EmployeeListLVI that DoSelection starts scanning from; it is -1 after a search that
    ''' found nothing.
    ''' </summary>
    Private CollectionIndex As Int32 = 0
    ''' <summary>
    ''' Picks DoSelection's match rule: True (Find, Next) matches the search text anywhere in the
    ''' row, False (typing, Load) only at its start.
    ''' </summary>
    Private BusyFlag As Boolean = False

    ''' <summary>
    ''' Next stays disabled until a Find returns search text.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        NextButton.Enabled = False
    End Sub

    Public Function IsCancelled() As Boolean
        ' True only after Cancel or Escape closed the form.
        Return Canceled
    End Function

    Public Function GetKeepOpen() As Boolean
        Return CancelChg
    End Function

    Public Sub SetKeepOpen(ByVal Value As Boolean)
        CancelChg = Value
    End Sub

    Public Function GetSelectedValue() As String
        ' Before loading, this is the preset ID that Load searches for; after OK it is the chosen
        ' ID.
        Return EmployeeID
    End Function

    Public Sub SetSelectedValue(ByVal Value As String)
        EmployeeID = Value
    End Sub

    Public Function GetDataPath() As String
        Return DataPath
    End Function

    Public Sub SetDataPath(ByVal Value As String)
        ' Joined in front of the employee file name when Load opens it, so it must be set before
        ' the form loads.
        DataPath = Value
    End Sub

    Public Sub SetLocation(ByVal Temp_Left As Int32, ByVal Temp_Top As Int32)
        Try
            ResultLeft = Temp_Left
            ResultTop = Temp_Top
            Location = New Point(ResultLeft, ResultTop)
        Catch ex As Exception
            ' Any failure is re-raised as a VB error that carries both coordinates.
            Err.Raise(vbObjectError + 1, , "There was a problem while setting results for popup Form (" & Temp_Left & ", " & Temp_Top & "): " & ex.Message)
        End Try
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ' With a valid row the row's ID is returned; after a failed search (index -1) the typed
        ' search text is returned instead.
        If CollectionIndex >= 0 AndAlso EmployeeListLVI IsNot Nothing AndAlso CollectionIndex < EmployeeListLVI.Length Then
            EmployeeID = EmployeeListLVI(CollectionIndex).Text
        Else
            EmployeeID = SearchLabel.Text
        End If
        Close()
    End Sub

    Private Sub EmployeeLookupForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Employee_btr As New Btrieve
        Dim Employee_ptb As New Employees
        Dim rc As Short
        Dim AllRecs As Int32
        Dim EmpListItem As ListViewItem.ListViewSubItem
        Dim AddressListItem As ListViewItem.ListViewSubItem

        ' If the file cannot be opened, the list stays empty and the form shows no rows.
        rc = Employee_btr.btOpen(DataPath & DataFiles.Employee, 0)
        If rc <> BtrieveCodes.OK Then
            Exit Sub
        End If

        Employee_ptb.Initialize(Employee_btr.ThreadIndex)
        ' The loop reads Employee_ptb's fields and only then advances, so each row takes the
        ' record that is current at that point.
        rc = Employee_btr.btGetFirst(0, 0)

        SearchLabel.Text = String.Empty
        AllRecs = Employee_btr.NumberOfRecords
        ' With zero records this makes an empty array, and the loop below does not run.
        ReDim EmployeeListLVI(AllRecs - 1)

        For RecordIndex As Int32 = 0 To AllRecs - 1
            Try
                EmployeeListLVI(RecordIndex) = New ListViewItem()
                EmployeeListLVI(RecordIndex).Text = Employee_ptb.EmployeeID
                EmpListItem = New ListViewItem.ListViewSubItem
                AddressListItem = New ListViewItem.ListViewSubItem
                EmpListItem.Text = Employee_ptb.EmployeeName
                AddressListItem.Text = Employee_ptb.Address1
                EmployeeListLVI(RecordIndex).SubItems.Add(EmpListItem)
                EmployeeListLVI(RecordIndex).SubItems.Add(AddressListItem)
                EmployeeListLVI(RecordIndex).Tag = Employee_ptb.Inactive

                ' The last row does not advance, so exactly AllRecs reads follow btGetFirst.
                If RecordIndex < AllRecs - 1 Then
                    rc = Employee_btr.btGetNext(0, 0)
                End If
            Catch ex As Exception
                EmployeeID = String.Empty
                Err.Raise(vbObjectError + 1, "frmPopupForm", "There was a problem while filling in the employee information in the popup Form" & ex.Message)
            End Try
        Next RecordIndex
        ' VirtualListSize must equal the array length, because RetrieveVirtualItem indexes the
        ' array by row number; it is set once the rows are there to show.
        ' With ExcludeInactive set (kept in CancelChg), inactive employees are left out.
        If CancelChg Then EmployeeListLVI = Array.FindAll(EmployeeListLVI, Function(row) Not CBool(row.Tag))
        EmployeeList.VirtualListSize = EmployeeListLVI.Length

        Employee_btr.btClose()
        Employee_btr = Nothing
        Employee_ptb = Nothing
        OkButton.Image = ButtonImages.Images.Item(0)
        Location = New Point(ResultLeft, ResultTop)
        ' The preset ID becomes the search text, so with BusyFlag False the first row whose ID
        ' starts with it gets selected; for example "E10" selects "E1002".
        Globals.bll = EmployeeID
        BusyFlag = False
        If Not (Globals.bll = String.Empty) Then
            DoSelection()
        End If
    End Sub

    Private Sub EmployeeList_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmployeeList.DoubleClick

        OkButton_Click(sender, e)

    End Sub

    Private Sub EmployeeList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EmployeeList.KeyDown
        ' Shift and Caps Lock still reach KeyPress; Up and Down move the scan start and clear the
        ' search, so the next character typed starts a new prefix search from the row just moved
        ' to.
        If e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.CapsLock Then
            e.SuppressKeyPress = False
        ElseIf e.KeyCode = Keys.Up Then
            If CollectionIndex > 0 Then
                CollectionIndex -= 1
            End If
            SearchLabel.Text = String.Empty
            Globals.bll = String.Empty
        ElseIf e.KeyCode = Keys.Down Then
            If CollectionIndex < EmployeeListLVI.Length - 1 Then
                CollectionIndex += 1
            End If
            SearchLabel.Text = String.Empty
            Globals.bll = String.Empty
        End If
    End Sub

    Private Sub EmployeeList_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles EmployeeList.KeyPress
        ' Marking every key handled keeps the ListView from running its own type-ahead alongside
        ' DoSelection.
        e.Handled = True
        If Asc(e.KeyChar) = Keys.Enter Then
            OkButton_Click(sender, e)
        ElseIf Asc(e.KeyChar) = Keys.Escape Then
            CancelButton_Click(sender, e)
        ElseIf Asc(e.KeyChar) = Keys.Back Then
            ' Deleting a character when more remain restarts the scan from row 0. Deleting the
            ' last one leaves an empty search, which clears the selection.
            If Globals.bll.Length > 1 Then
                Globals.bll = Globals.bll.Substring(0, Globals.bll.Length - 1)
                SearchLabel.Text = Globals.bll
                CollectionIndex = 0
                DoSelection()
            ElseIf Globals.bll.Length = 1 Then
                Globals.bll = String.Empty
                SearchLabel.Text = String.Empty
                DoSelection()
            End If
        Else
            ' A new character keeps the start row, so the row already selected stays selected
            ' while it still matches; typing "S" then "M" goes on from the "S" match.
            Globals.bll &= e.KeyChar
            SearchLabel.Text = Globals.bll
            DoSelection()
        End If
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Canceled = True
        Close()
    End Sub

    Private Sub FindButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindButton.Click
        Dim Find_frm As New frmFind
        OkButton.Enabled = False
        CancelButton.Enabled = False
        FindButton.Enabled = False
        ' The buttons are disabled during the dialog; a non-empty Globals.bll after it closes is
        ' searched as a substring.
        Find_frm.ShowDialog()
        Find_frm.Dispose()
        OkButton.Enabled = True
        CancelButton.Enabled = True
        FindButton.Enabled = True
        If Globals.bll <> String.Empty Then
            SearchLabel.Text = String.Empty
            NextButton.Enabled = True
            BusyFlag = True
            Call DoSelection()
            BusyFlag = False
        Else
            NextButton.Enabled = False
        End If
    End Sub

    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        BusyFlag = True
        ' Stepping one past the current match stops Next from finding the same row again; from -1
        ' it starts at row 0.
        CollectionIndex += 1
        If CollectionIndex >= EmployeeListLVI.Length Then
            CollectionIndex = 0
        End If
        DoSelection()
        BusyFlag = False
    End Sub

    Private Sub DoSelection()
        Dim SubItemsFound As Boolean
        Dim ListTemp As Int32
        Dim CmpStrg As String
        Dim RowStrg As String

        ListTemp = CollectionIndex
        CmpStrg = Globals.bll.ToUpper
        SubItemsFound = False

        If CmpStrg.Length > 0 Then      'if we have a search string

            ' A failed search leaves -1, so the scan starts again at row 0.
            If ListTemp < 0 Then ListTemp = 0
            ' Each row is tested once, starting at ListTemp and wrapping; with 5 rows and a start
            ' of 3 the order is 3, 4, 0, 1, 2.
            For ItemCount As Int32 = 0 To EmployeeListLVI.Length - 1
                'ALL items will have all 3 fields compared
                RowStrg = EmployeeListLVI(ListTemp).Text.ToUpper
                ' The row is compared as "ID|NAME|ADDRESS" in upper case, so prefix mode tests
                ' only the ID's start, while substring mode also reaches the name and the address.
                RowStrg = RowStrg & "|" & EmployeeListLVI(ListTemp).SubItems.Item(1).Text.ToUpper
                RowStrg = RowStrg & "|" & EmployeeListLVI(ListTemp).SubItems.Item(2).Text.ToUpper
                If BusyFlag Then
                    If RowStrg.Contains(CmpStrg) Then
                        SubItemsFound = True
                    End If
                Else
                    If RowStrg.StartsWith(CmpStrg) Then
                        SubItemsFound = True
                    End If
                End If
                If SubItemsFound = True Then
                    'this item has the string in either the first column as well as the 2 subitem columns.
                    Try
                        EmployeeList.SelectedIndices.Clear()
                        EmployeeList.Items(ListTemp).EnsureVisible()
                        EmployeeList.Items(ListTemp).Selected = True
                        ' Keeps the highlight visible when focus leaves the list.
                        EmployeeList.HideSelection = False
                        EmployeeList.Items(ListTemp).Focused = True
                        CollectionIndex = ListTemp
                    Catch ex As Exception
                        Err.Raise(vbObjectError + 1, , "There was an error while selecting values from the existing list" & ex.Message)
                    End Try
                    Exit For
                Else
                    ListTemp += 1
                    If ListTemp >= EmployeeListLVI.Length Then
                        ListTemp = 0
                    End If
                End If
            Next
        End If
        ' An empty search, or one that matches nothing, clears the selection.
        If SubItemsFound = False Then
            EmployeeList.SelectedIndices.Clear()
            CollectionIndex = -1
        End If
    End Sub

    Private Sub EmployeeList_RetrieveVirtualItem(ByVal sender As Object, ByVal e As System.Windows.Forms.RetrieveVirtualItemEventArgs) Handles EmployeeList.RetrieveVirtualItem

        Try
            ' In virtual mode the ListView asks for each row by index, and this hands back the
            ' array entry with that index.
            e.Item = EmployeeListLVI(e.ItemIndex)
        Catch ex As Exception
            Err.Raise(vbObjectError + 1, "EmployeeList", "There was a problem while displaying employee values in  the employee list." & ex.Message)
        End Try
    End Sub

    Private Sub EmployeeList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmployeeList.SelectedIndexChanged
        Try
            ' Item(0) throws when nothing is selected; the empty Catch then leaves CollectionIndex
            ' unchanged.
            CollectionIndex = EmployeeList.SelectedIndices.Item(0)
        Catch
        End Try
    End Sub
End Class
