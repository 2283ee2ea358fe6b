''' <summary>
''' The caller sets the data path, hide-inactive flag, position and default account before showing
''' the form. Afterwards it reads GetSelectedAccount and IsCancelled.
''' </summary>
Friend NotInheritable Class AccountPickerForm

    ' ----- set the defaults -----
    ' ----------------------------
    Private bs As New PawCom2.PublicDefinitions.BtrieveStatus
    Private pt As New PawCom2.PublicDefinitions.DataFileNames
    ''' <summary>
    ''' Holds the default to preselect going in and the chosen account coming out. Cancel leaves it
    ''' unchanged.
    ''' </summary>
    Private msAccount As String = String.Empty
    ''' <summary>
    ''' True means inactive accounts are skipped while loading.
    ''' </summary>
    Private mbInactives As Boolean = False
    Private miX As Integer = 0
    Private miY As Integer = 0
    ''' <summary>
    ''' Set only by Cancel or Esc, so closing through Select leaves it False.
    ''' </summary>
    Private mbCancel As Boolean = False
    Private msMasterDir As String = String.Empty
    ''' <summary>
    ''' Row where the next search starts. It is -1 after a search that found nothing, and
    ''' btnSelect_Click reads that as no row chosen.
    ''' </summary>
    Private miLastFoundItem As Integer = 0
    ''' <summary>
    ''' True means FindItem matches the text anywhere in any column (Load and the Find and Next
    ''' buttons). False means type-ahead, where it must match the start of the account number.
    ''' </summary>
    Private bInitialSearch As Boolean = True

    Public Sub New()
        InitializeComponent()
        ' Next stays disabled until the Find dialog returns some text.
        Me.btnNext.Enabled = False
    End Sub

    Public Function GetSelectedAccount() As String
        ' ----------------------------------------------------------
        ' procedure:   get the chart Account
        '
        ' parameters:  none
        ' returns:  string
        ' ----------------------------------------------------------
        GetSelectedAccount = Me.msAccount
    End Function

    Public Sub SetSelectedAccount(ByVal Value As String)
        ' ----------------------------------------------------------
        ' procedure:   set the chart Account
        '
        ' parameters:  the account
        ' returns:  none
        ' ----------------------------------------------------------
        Me.msAccount = Value
    End Sub

    Public Function IsCancelled() As Boolean
        ' ----------------------------------------------------------
        ' procedure:   Cancel status
        '
        ' parameters:  none
        ' returns:  bool
        ' ----------------------------------------------------------
        IsCancelled = mbCancel
    End Function

    Public Function GetDataPath() As String
        ' ----------------------------------------------------------
        ' procedure:   get the master directory
        '
        ' parameters:  none
        ' returns:  string
        ' ----------------------------------------------------------
        GetDataPath = Me.msMasterDir
    End Function

    Public Sub SetDataPath(ByVal Value As String)
        ' ----------------------------------------------------------
        ' procedure:   set the master directory
        '
        ' parameters:  the master dir
        ' returns:  none
        ' ----------------------------------------------------------
        Me.msMasterDir = Value
    End Sub

    Public Function GetHideInactive() As Boolean
        ' ----------------------------------------------------------
        ' procedure:   inactives
        '
        ' parameters:  none
        ' returns:  bool
        ' ----------------------------------------------------------
        GetHideInactive = Me.mbInactives
    End Function

    Public Sub SetHideInactive(ByVal Value As Boolean)
        ' ----------------------------------------------------------
        ' procedure:   inactives
        '
        ' parameters:  hide the inactive accounts
        ' returns:  none
        ' ----------------------------------------------------------
        Me.mbInactives = Value
    End Sub

    Public Sub SetPosition(ByVal t As Integer, ByVal l As Integer)
        ' ----------------------------------------------------------
        ' procedure:   sets the location
        '
        ' parameters:  x, y
        ' returns:  none
        ' ----------------------------------------------------------

        Try
            ' t is the x and l is the y coordinate. They are kept because Load applies them again.
            Me.miX = t
            Me.miY = l
            Me.Location = New Point(Me.miX, Me.miY)

        Catch ex As Exception
            ' The message carries the requested coordinates along with the original error.
            Err.Raise(vbObjectError + 1, , ("SetLocation[" & t & "," & l & "]" & ex.Message))

        End Try
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        ' ----------------------------------------------------------
        ' procedure:   OK button -- select chart account and close
        '
        ' parameters:  none
        ' returns:  none
        ' ----------------------------------------------------------

        If Me.miLastFoundItem >= 0 AndAlso Me.lstAccounts.SelectedItems.Count > 0 Then
            ' After a failed search, miLastFoundItem is -1 and the search label text is returned
            ' instead of a list row.
            Me.msAccount = Me.lstAccounts.SelectedItems.Item(0).Text()
        Else
            msAccount = Me.lblSearch.Text()
        End If

        Me.Close()

    End Sub

    Private Sub AccountPickerForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ----------------------------------------------------------
        ' procedure:   watch the on-load event
        '
        ' parameters:  none
        ' returns:  none
        ' ----------------------------------------------------------
        Dim cZ As New Btrieve
        Dim cC As PawCom2.Chart
        Dim lvi As ListViewItem
        Dim iResp As Short
        Dim iLines As Integer
        Dim idx As Integer


        ' ----- prepare listview
        ' ------------------------
        Me.lstAccounts.Items.Clear()
        Me.lstAccounts.View = View.Details
        ' Sorting stays off while loading and is set to Ascending once after the loop, so the list
        ' is sorted a single time. From then on every row index used by FindItem is in sorted
        ' order.
        Me.lstAccounts.Sorting = SortOrder.None

        Me.lblSearch.Text = String.Empty

        ' ----- bring in all the accounts
        ' -----------------------------
        Try
            ' The file path is the master directory joined directly to the chart file name.
            iResp = cZ.btOpen((Me.msMasterDir & pt.Chart), -2)
        Catch ex As Exception
            Err.Raise(vbObjectError + 1, , ("frmPickAccount::Load" & ex.Message))
            cZ = Nothing
            Return
        End Try

        If (iResp = bs.OK) Then
            cC = New PawCom2.Chart()
            cC.Initialize(cZ.ThreadIndex)

            ' ----- walk through the entire table
            ' ---------------------------------
            iResp = cZ.btStepFirst(0)
            ' Any status other than OK, including end of file, ends the walk.
            Do While (iResp = bs.OK)

                ' ----- if INACTIVE, bypass
                ' -------------------------------------------------
                If Not ((Me.mbInactives = True) And (cC.Inactive() = True)) Then
                    ' ----- add to list
                    ' ---------------------
                    lvi = New ListViewItem(cC.AccountID)
                    ' FindItem reads SubItems 1 and 2, so the description and type must stay in
                    ' this order.
                    lvi.SubItems.Add(cC.AccountDescription)
                    lvi.SubItems.Add(cC.AccountTypeDescription(cC.AccountType))
                    Me.lstAccounts.Items.Add(lvi)
                End If

                iResp = cZ.btStepNext(0)
            Loop

            ' ----- wrap it up
            ' -----------------------
            cC = Nothing
            ' The file is closed before the list is used, and the close status is not checked.
            iResp = cZ.btClose()

            ' ----- hide the column titles
            ' ------------------------------
            Me.lstAccounts.HeaderStyle = ColumnHeaderStyle.None
            Me.lstAccounts.Sorting = SortOrder.Ascending
            Me.lstAccounts.FullRowSelect = True

            ' ----- select the default?
            ' --------------------------------
            iLines = Me.lstAccounts.Items.Count()

            If (iLines > 0) Then
                ' FindItemWithText matches items that begin with the text, so "1" can land on
                ' "100". A missing or unmatched default selects the first row.
                If (Me.msAccount = String.Empty) Then
                    idx = 0
                Else
                    Dim item As ListViewItem = Me.lstAccounts.FindItemWithText(Me.msAccount)
                    If (item Is Nothing) Then
                        idx = 0
                    Else
                        idx = item.Index
                    End If
                End If
                Me.lstAccounts.Items.Item(idx).Selected = True

                ' ----- show the default
                ' -----------------------
                Me.lstAccounts.Items.Item(idx).EnsureVisible()
            End If

            ' Swaps the designer's white icon for image 0 once the list is loaded.
            Me.btnSelect.Image = Me.imlAccounts.Images.Item(0)

            ' ----- position the screen
            ' -------------------------
            Me.Location = New Point(Me.miX, Me.miY)

            ' The shared search text is seeded with the default account, then located by a
            ' contains-search, because bInitialSearch is still True here. Typed keys later append
            ' to this same text.
            Globals.bll = Me.msAccount
            If (Globals.bll <> String.Empty) Then
                Me.FindItem()
            End If

            ' ----- ok?
            ' --------
            Me.bInitialSearch = False

        End If

        cZ = Nothing

    End Sub
    Private Sub lstAccounts_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAccounts.DoubleClick
        ' ----------------------------------------------------------
        ' procedure:   watch the double-clicks
        ' description: if listview doubleclicked
        '
        ' parameters:  none
        ' returns:  none
        ' ----------------------------------------------------------

        ' ----- treat doubleclicks the same as pressing OK
        ' -----------------------------------------------
        Me.btnSelect_Click(sender, e)


    End Sub
    Private Sub lstAccounts_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstAccounts.KeyDown
        ' ----------------------------------------------------------
        ' procedure:   watch the keydown
        ' description: if listview
        '
        ' parameters:  none
        ' returns:  none
        ' ----------------------------------------------------------

        If ((e.KeyCode = Keys.ShiftKey) Or (e.KeyCode = Keys.CapsLock)) Then
            e.SuppressKeyPress = False
        ElseIf (e.KeyCode = Keys.Up) Then
            ' Arrow keys move the start row within bounds and clear the typed text, so the next
            ' keystroke begins a new prefix search from the new row.
            If (Me.miLastFoundItem > 0) Then Me.miLastFoundItem -= 1
            Me.lblSearch.Text = String.Empty
            Globals.bll = String.Empty

        ElseIf (e.KeyCode = Keys.Down) Then
            If (Me.miLastFoundItem < Me.lstAccounts.Items.Count - 1) Then Me.miLastFoundItem += 1
            Me.lblSearch.Text = String.Empty
            Globals.bll = String.Empty
        End If

    End Sub
    Private Sub lstAccounts_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lstAccounts.KeyPress
        ' ----------------------------------------------------------
        ' procedure:   watch the keypress
        ' description: if listview
        '
        ' parameters:  none
        ' returns:  none
        ' ----------------------------------------------------------

        If (Asc(e.KeyChar) = 13) Then
            e.Handled = True

            ' ----- treat ENTER the same as pressing OK
            ' -----------------------------------------------
            Me.btnSelect_Click(sender, e)
        ElseIf (Asc(e.KeyChar) = 27) Then
            ' ----- treat ESC as CANCEL
            ' -------------------------
            e.Handled = True

            Me.btnCancel_Click(sender, e)

        ElseIf (Asc(e.KeyChar) = 8) Then

            ' Backspace shortens the text and restarts the search from the top row.
            If (Globals.bll.Length > 1) Then
                Globals.bll = Globals.bll.Substring(0, Globals.bll.Length - 1)
                Me.lblSearch.Text = Globals.bll
                Me.miLastFoundItem = 0

                Me.FindItem()
            Else
                ' With the text now empty, FindItem clears the selection and sets miLastFoundItem
                ' to -1.
                If (Globals.bll.Length = 1) Then
                    Globals.bll = String.Empty
                    Me.lblSearch.Text = Globals.bll
                    Me.FindItem()
                End If
            End If

        Else
            ' The search continues from the current row, so the row already found stays selected
            ' while it still matches the longer text.
            Globals.bll &= e.KeyChar()
            Me.lblSearch.Text = Globals.bll
            ' ----- look-up the string
            ' -------------------------

            Me.FindItem()

        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' ----------------------------------------------------------
        ' procedure:   cancel changes
        '
        ' parameters:  none
        ' returns:  none
        ' ----------------------------------------------------------

        ' ----- YUP, we got the cancel signal
        mbCancel = True
        Me.Close()
    End Sub

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        ' ----------------------------------------------------------
        ' procedure:   Holds the passed-expression
        ' description: Holds the passed-expression
        '
        ' parameters:  none
        ' returns:  none
        ' ----------------------------------------------------------
        Dim frm As frmFind

        frm = New frmFind

        ' ----- disable the background buttons
        ' ------------------------------
        Me.btnSelect.Enabled = False
        Me.btnCancel.Enabled = False
        Me.btnFind.Enabled = False

        ' ----- get the new expression
        ' ------------------------------
        frm.ShowDialog()
        frm.Dispose()

        ' ----- enable the background buttons
        ' ------------------------------
        Me.btnSelect.Enabled = True
        Me.btnCancel.Enabled = True
        Me.btnFind.Enabled = True

        ' The Find dialog's result is read back from the shared search text. Empty text leaves
        ' Next disabled.
        If (Globals.bll <> String.Empty) Then

            Me.lblSearch.Text = String.Empty

            Me.btnNext.Enabled = True
            ' Contains-matching applies only to this one search, and type-ahead goes back to
            ' prefix matching afterwards.
            Me.bInitialSearch = True
            Me.FindItem()
            Me.bInitialSearch = False

        Else
            Me.btnNext.Enabled = False
        End If

    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' ----------------------------------------------------------
        ' procedure:   FIND the next occurance of this find
        '
        ' parameters:  none
        ' returns:  none
        ' ----------------------------------------------------------

        ' ----- look for the next occurance of this
        ' ------------------------------------------------------
        Me.bInitialSearch = True
        ' The search starts one past the last hit and wraps to 0. After a failed search, -1
        ' becomes 0.
        Me.miLastFoundItem += 1
        If (Me.miLastFoundItem >= Me.lstAccounts.Items.Count) Then Me.miLastFoundItem = 0
        Me.FindItem()
        Me.bInitialSearch = False

    End Sub

    Private Sub FindItem()
        ' ----------------------------------------------------------
        ' procedure:   LOOK for the Expression and select it!
        ' description: EXPRESSION:
        '               STARTING ROW
        '
        ' parameters:  none
        ' returns:  none
        ' ----------------------------------------------------------
        Dim iRow As Integer = Me.miLastFoundItem
        Dim iI As Integer
        Dim sToSearch As String
        Dim sFind As String
        Dim bFoundItem As Boolean


        ' ----- anythin' to find?
        ' -----------------------------
        sFind = Globals.bll.ToUpper()

        ' ----- set the defaults
        ' -----------------------
        bFoundItem = False
        If (sFind.Length > 0) Then

            ' ----- fix the starting row
            ' -------------------------
            If (iRow < 0) Then iRow = 0

            ' Visits every row exactly once, starting at iRow and wrapping, so the current row is
            ' tested first and a search always ends. With 5 rows and a start of 3, the order is 3,
            ' 4, 0, 1, 2.
            For iI = 1 To Me.lstAccounts.Items.Count
                ' ----- check the find strings
                ' ----------------------------------------------
                sToSearch = Me.lstAccounts.Items.Item(iRow).Text.ToUpper()
                ' The "|" separator keeps a match from spanning two columns unless the search text
                ' itself holds "|". StartsWith therefore only ever tests the account column.
                sToSearch &= "|" & Me.lstAccounts.Items.Item(iRow).SubItems.Item(1).Text.ToUpper()
                sToSearch &= "|" & Me.lstAccounts.Items.Item(iRow).SubItems.Item(2).Text.ToUpper()

                ' ----- check the user-setting
                ' -----------------------------
                If (Me.bInitialSearch = True) Then
                    ' ----- INITIAL search - use the pieces
                    ' ----------------------
                    If (sToSearch.Contains(sFind) = True) Then
                        ' ----- USE this item!!!!!
                        ' -------------------------
                        bFoundItem = True
                    End If

                Else
                    ' ----- go to the starts with
                    ' -------------------------
                    If (sToSearch.StartsWith(sFind) = True) Then
                        ' ----- USE this item!!!!!
                        ' -------------------------
                        bFoundItem = True
                    End If

                End If

                If (bFoundItem = True) Then
                    ' ----- YAY! Found it!
                    '       Unselect everything
                    '       else
                    ' --------------------------
                    Me.lstAccounts.SelectedIndices.Clear()
                    Me.lstAccounts.Items.Item(iRow).EnsureVisible()
                    Me.lstAccounts.Items.Item(iRow).Selected = True
                    ' Keeps the hit highlighted while focus is on a button.
                    Me.lstAccounts.HideSelection = False
                    Me.lstAccounts.Items.Item(iRow).Focused = True
                    Me.miLastFoundItem = iRow
                    bFoundItem = True

                    Exit For
                End If

                ' ----- go to the next item
                ' -------------------------
                iRow += 1
                If (iRow >= Me.lstAccounts.Items.Count) Then iRow = 0
            Next

        End If

        If (bFoundItem = False) Then
            ' ----- if NOT found, UNSELECT ALL
            ' -----------------------------
            Me.lstAccounts.SelectedIndices.Clear()
            ' Tells btnSelect_Click that no row was found.
            Me.miLastFoundItem = -1

        End If

    End Sub

    Private Sub lstAccounts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstAccounts.SelectedIndexChanged
        ' ----------------------------------------------------------
        ' procedure:   catch the user changing the selected 
        '               index or clicking on a line
        '
        ' parameters:  none
        ' returns:  none
        ' ----------------------------------------------------------

        ' ----- reset the last-found
        ' ---------------------------
        Try
            ' Clicks move the search start to the clicked row. When the selection empties, Item(0)
            ' throws and the previous row is kept.
            Me.miLastFoundItem = Me.lstAccounts.SelectedIndices.Item(0)

        Catch ex As Exception
            ' ----- Do NOT notify
            ' -----------------
        End Try


    End Sub
End Class
