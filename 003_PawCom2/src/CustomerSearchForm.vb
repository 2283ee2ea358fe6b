Imports PawCom2.PublicDefinitions

''' <summary>
''' Part of PawCom
'''
''' Provides a small window to allow a user to type a customer and receive
''' messages back.
''' </summary>
Friend NotInheritable Class CustomerSearchForm
    ' ============================================================================
    ' Data Storage Structures
    ' ============================================================================
    '
    ' The following data is inteneded to be included in the larger code
    '
    Dim pData As BtrieveStatus = New BtrieveStatus
    Dim pPaths As DataFileNames = New DataFileNames

    ' ============================================================================
    ' Member Variables.

    Dim items() As ListViewItem
    Private m_strCustomerID As String = String.Empty
    Private m_bCancel As Boolean = False
    Private m_nXPos As Integer = 0
    Private m_nYPos As Integer = 0
    'the boolean value may be overkill, but it makes the flow cleaner
    'earlier we defaulted to "CANCEL", but note we have to track ESCAPE vs CANCEL here!
    Private m_bHitEscape As Boolean = False
    Private m_strDataPath As String = String.Empty
    Private m_intSelected As Integer = 0
    Private m_bIsPartialSelection As Boolean = True

    Public Sub New()
        InitializeComponent()
        ' Next stays disabled until a Find returns search text.
        btnNext.Enabled = False
    End Sub

    ''' ============================================================================
    ''' Properties
    '''
    Public Function IsCancelled() As Boolean
        ' True only after the cancel button or Escape; closing by Select or Enter leaves it False.
        Return m_bHitEscape
    End Function

    Public Function IsChanged() As Boolean
        ' Returns only what SetChanged stored; nothing else in this form writes this flag.
        Return m_bCancel
    End Function

    Public Sub SetChanged(ByVal bCancel As Boolean)
        m_bCancel = bCancel
    End Sub

    Public Function GetSelectedText() As String
        Return m_strCustomerID
    End Function

    ''' <summary>
    ''' Set before showing to seed the first search; cancelling does not clear it, so it is returned
    ''' unchanged.
    ''' </summary>
    Public Sub SetSelectedText(ByVal strCustomerID As String)
        m_strCustomerID = strCustomerID
    End Sub

    Public Function GetDataPath() As String
        Return m_strDataPath
    End Function

    Public Sub SetDataPath(ByVal strDataPath As String)
        m_strDataPath = strDataPath
    End Sub

    ''' <summary>
    ''' Handles setting the control's location on the active screen.
    ''' </summary>
    Public Sub SetLocation(ByVal x As Integer, ByVal y As Integer)
        Try
            m_nXPos = x
            m_nYPos = y
            ' Load applies the stored position again, so calling this before the form is shown
            ' still takes effect.
            Me.Location = New System.Drawing.Point(m_nXPos, m_nYPos)
        Catch ex As Exception
            Err.Raise(vbObjectError + 1, , ".Location() - Error Processing" & "X = " & x & " Y = " & y _
                & vbCrLf & ex.Message)
        End Try
    End Sub

    ' ============================================================================
    ' Target Selection Events
    '
    ''' <summary>
    ''' Used by select button, "double click" event for a selection of a choice
    ''' Handles the delaration of a selection event.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        ' The returned ID may be typed text rather than a listed ID when the last search found no
        ' row.
        If (items IsNot Nothing AndAlso m_intSelected >= 0 AndAlso m_intSelected < items.Length) Then 'not blank and nothing skipped to
            m_strCustomerID = items(m_intSelected).Text
        Else
            m_strCustomerID = lblSearch.Text
        End If
        Me.Close()
    End Sub

    ''' ============================================================================
    ''' Load of Initial Values, etc..
    ''' <summary>
    ''' Handles the loading of the lookup table and any default setup needed to allow
    ''' users to find a customer record of choice.
    ''' </summary>
    Private Sub CustomerSearchForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' These are local to this function (where it's used)... No other location
        ' should need these...
        '
        Dim btrTable As New Btrieve
        Dim TotalCustomers As Integer
        Dim cust As New Customers
        ' Plain concatenation, so any path separator must already end the data path.
        Dim file As String = m_strDataPath & pPaths.Customer
        Dim rv As Short = btrTable.btOpen(file, 0)

        ' Avoid opening a file if we can't actually open it...
        '
        If (rv <> pData.OK) Then
            ' On failure Load stops here: items is never allocated and the stored position is not
            ' applied.
            Exit Sub
        End If

        ' Load ItemData Object
        '
        cust.Initialize(btrTable.ThreadIndex)

        ' Setup Lookup Pointer
        '
        rv = btrTable.btGetFirst(0, 0)

        ' This clears the designer's "--" placeholder, because the select button can return this
        ' label's text as the customer ID.
        lblSearch.Text = String.Empty

        TotalCustomers = btrTable.NumberOfRecords

        ' This gives indices 0 to TotalCustomers - 1, e.g. 250 records give 0..249; zero records
        ' give an empty array.
        ReDim items(TotalCustomers - 1 - 0)
        For idx As Integer = 0 To TotalCustomers - 1
            Try
                ' Move data into local variables...
                '
                items(idx) = New ListViewItem
                items(idx).Text = cust.CustomerID
                Dim subitem1 As New ListViewItem.ListViewSubItem
                Dim subitem2 As New ListViewItem.ListViewSubItem
                subitem1.Text = cust.CustomerBillToName
                subitem2.Text = cust.Telephone1

                items(idx).SubItems.Add(subitem1)
                items(idx).SubItems.Add(subitem2)
                items(idx).Tag = cust.Inactive

                ' Populate the table...
                '

                If idx < TotalCustomers - 1 Then
                    ' The next record is fetched only while another row remains, so the last pass
                    ' does not call btGetNext again.
                    rv = btrTable.btGetNext(0, 0)
                End If
            Catch ex As Exception
                m_strCustomerID = String.Empty
                ' A failure on any row clears the chosen ID and raises out of Load, so rows after
                ' it are not filled.
                Err.Raise(vbObjectError + 1, "CustomerLookup", "Unable to Detect Product Description" & vbCrLf & ex.Message)
            End Try
        Next
        ' Prepare the light-weight table, once the rows are there to show
        '
        ' With ExcludeInactive set (kept in m_bCancel), inactive customers are left out.
        If m_bCancel Then items = Array.FindAll(items, Function(row) Not CBool(row.Tag))
        lstCustomers.VirtualListSize = items.Length
        ' End of Preparing Customer Lookup.

        ' Cleanup
        '
        btrTable.btClose()
        btrTable = Nothing
        cust = Nothing

        ' Set Local Buttons
        '
        btnSelect.Image = imlButtons.Images(0)

        ' Set Local Point Location (visible window)
        '
        ' This is the PawCom3 Set Location Call
        '
        Me.Location = New System.Drawing.Point(m_nXPos, m_nYPos)

        ' These values return the last up/down list search that allows the user to
        ' change selections by pressing/holding up/down arrows for each record
        ' that match's a specific string as they type a name.
        '
        Globals.gs = m_strCustomerID
        ' Start in prefix mode so an ID passed in through SetSelectedText is found by its leading
        ' characters.
        m_bIsPartialSelection = False
        If (Globals.gs <> String.Empty) Then
            Search()
        End If
    End Sub

    ''' ============================================================================
    ''' Display/Window events
    '''
    Private Sub lstCustomers_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCustomers.DoubleClick
        btnSelect_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Handles the up/down arrows, which move the selection and clear the typed search.
    ''' </summary>
    Private Sub CheckArrowKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstCustomers.KeyDown
        If e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.Capital Then
            e.SuppressKeyPress = False
        ElseIf e.KeyCode = Keys.Up Then
            If m_intSelected > 0 Then
                m_intSelected = m_intSelected - 1
            End If
            ' An arrow key ends the typed search, so the next character starts a new prefix.
            lblSearch.Text = String.Empty
            Globals.gs = String.Empty
        ElseIf e.KeyCode = Keys.Down Then
            If m_intSelected < items.Length - 1 Then
                m_intSelected = m_intSelected + 1
            End If
            lblSearch.Text = String.Empty
            Globals.gs = String.Empty
        End If
    End Sub

    ' ============================================================================
    ' Target Selection Events
    '
    ''' <summary>
    ''' Handles the ability to allow an enter key to select a highlighted selection item.
    ''' </summary>
    Private Sub CheckEnterKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lstCustomers.KeyPress
        'make sure we cancel the KeyPress (so no sound is emitted)
        e.Handled = True
        If Asc(e.KeyChar) = 13 Then
            'same action on this form, not really a CANCEL, but certainly "ok" (accepts partial)
            btnSelect_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 27 Then
            btnCancel_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 8 Then                  'handles the destructive backspace!
            If (Globals.gs.Length > 1) Then
                Globals.gs = Globals.gs.Substring(0, Globals.gs.Length - 1)
                lblSearch.Text = Globals.gs
                ' Restart from the top, because a shorter prefix may match rows above the current
                ' one.
                m_intSelected = 0
                Search()
            ElseIf (Globals.gs.Length = 1) Then     'clear-it
                Globals.gs = String.Empty
                lblSearch.Text = Globals.gs
                ' Searching with an empty string always clears the selection and sets the index to
                ' -1.
                Search()
            End If
        Else
            ' Each typed character extends the shared search text; the search continues from the
            ' current row.
            Globals.gs = Globals.gs + e.KeyChar
            lblSearch.Text = Globals.gs
            Search()
        End If
    End Sub

    ''' <summary>
    ''' Handles cancel in a nice function so other functions can leverage
    ''' cancel without causing an issue.  (e.g., ESC + CNCL)
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_bHitEscape = True
        Me.Close()
    End Sub

    ''' ============================================================================
    ''' Button Click Events
    '''
    ''' <summary>
    ''' Handles using F6 to modify a customer record or handles the 
    ''' case when the user types an alphabetic.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Dim findForm As frmFind = New frmFind

        ' Disable F6, F8, and Cancel While Form Active
        '
        btnSelect.Enabled = False
        btnCancel.Enabled = False
        'find form is really a "new&mod-all-in-one" routine with
        btnFind.Enabled = False
        'pre-set for find as part of the new process
        'use the .1 find routine NOT 1.2.0 version
        findForm.ShowDialog()
        findForm.Dispose()
        'Enable F6,F8, and Cancel After Form Closes
        '
        btnSelect.Enabled = True
        btnCancel.Enabled = True
        btnFind.Enabled = True

        ' Globals.gs is read back after the dialog closes; Next is enabled only when it holds
        ' search text.
        If Globals.gs <> String.Empty Then
            lblSearch.Text = String.Empty
            btnNext.Enabled = True
            ' Find and Next match anywhere in the row; the mode is reset afterwards so typed keys
            ' go back to prefix matching.
            m_bIsPartialSelection = True
            Search()
            m_bIsPartialSelection = False
        Else
            btnNext.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Handles setting the multi key selection to a selection in which the user is
    ''' most likely focused on (by last keystroke).
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' This starts one row past the current match so the same row is not found again, and wraps
        ' to 0 after the last row.
        m_bIsPartialSelection = True
        m_intSelected += 1
        If m_intSelected >= items.Length Then m_intSelected = 0
        Search()
        m_bIsPartialSelection = False
    End Sub

    ''' <summary>
    ''' Implements a type-a-head lookup table associated with each record in the form,
    ''' loops through each record and highlights a matching record (constant matching
    ''' 3x records that are displayed in the visual columns (ghost fields do not participate
    ''' in the lookup table's matching algorithm).
    ''' </summary>
    Private Sub Search()
        ' Rows are matched as "ID|NAME|PHONE" in upper case, so a prefix search can only match
        ' from the ID, while Contains can match any column. The bar keeps fields apart, so ID "AB"
        ' and name "CD" never match "ABCD".
        Dim fFound As Boolean
        Dim nSelect As Integer = m_intSelected
        Dim lpTest As String = Globals.gs.ToUpper
        fFound = False

        If lpTest.Length > 0 Then
            ' A failed search leaves -1, so the next scan starts from the top.
            If nSelect < 0 Then nSelect = 0
            ' Every row is tested at most once, starting at the current row and wrapping past the
            ' end, so a row that still matches stays selected as more letters are typed.
            For maxCount As Integer = 0 To items.Length - 1
                Dim lpItem As String = items(nSelect).Text.ToUpper
                lpItem = lpItem & "|" & items(nSelect).SubItems(1).Text.ToUpper
                lpItem = lpItem & "|" & items(nSelect).SubItems(2).Text.ToUpper
                If (m_bIsPartialSelection) Then
                    If lpItem.Contains(lpTest) Then
                        fFound = True
                    End If
                Else
                    If lpItem.StartsWith(lpTest) Then
                        fFound = True
                    End If
                End If
                If fFound Then
                    Try
                        lstCustomers.SelectedIndices.Clear()
                        lstCustomers.Items(nSelect).EnsureVisible()
                        lstCustomers.Items(nSelect).Selected = True
                        lstCustomers.HideSelection = False
                        lstCustomers.Items(nSelect).Focused = True
                        m_intSelected = nSelect
                    Catch ex As Exception
                        Err.Raise(vbObjectError + 1, , "Problem setting selected items, list view.  " & ex.Message)
                    End Try
                    Exit For
                Else
                    nSelect = nSelect + 1
                    If nSelect >= items.Length Then nSelect = 0
                End If
            Next
        End If
        If (Not fFound) Then
            lstCustomers.SelectedIndices.Clear()
            ' -1 means no row matched; the select button then returns the typed text in lblSearch,
            ' which may not be any listed customer.
            m_intSelected = -1
        End If
    End Sub

    Private Sub GetNewItemNeeded(ByVal sender As System.Object, ByVal e As RetrieveVirtualItemEventArgs) Handles lstCustomers.RetrieveVirtualItem
        Try
            ' Virtual mode asks for rows by index; items is sized from the same count as
            ' VirtualListSize, so each index has a row.
            e.Item = items(e.ItemIndex)
        Catch ex As Exception
            Err.Raise(vbObjectError + 1, "GetNewItemNeeded()", "Unable to Detect Retrieve Virtual Item, Search Item Error in Procedure" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub OnIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCustomers.SelectedIndexChanged
        Try
            ' SelectedIndices is empty when nothing is selected; the error is swallowed and the
            ' last index is kept.
            m_intSelected = lstCustomers.SelectedIndices(0)
        Catch
            ' if no selection, whines error.
        End Try
    End Sub
End Class
