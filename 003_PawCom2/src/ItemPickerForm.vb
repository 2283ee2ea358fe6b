''' <summary>
''' ItemPickerForm Class
''' </summary>
Friend NotInheritable Class ItemPickerForm

#Region "Private Vars"
    '----------------------------------------------------------------------------
    'PRIVATE VARIABLES
    '----------------------------------------------------------------------------
    Private bt As New PublicDefinitions.BtrieveStatus
    Private ptf As New PublicDefinitions.DataFileNames
    ''' <summary>
    ''' Backing array for the virtual list view. RetrieveVirtualItem hands out these entries by
    ''' index, and every search, arrow-key move and OK press indexes into it.
    ''' </summary>
    Private m_items() As ListViewItem = New ListViewItem() {}
    ''' <summary>
    ''' Has two roles. Before the form loads it holds the text that seeds the initial search. After
    ''' OK it holds the chosen item's ID, or the typed search text when nothing is selected.
    ''' </summary>
    Private m_selValue As String = String.Empty
    ''' <summary>
    ''' Has two roles. It is the confirmed flag read by IsConfirmed, and during Load a True value
    ''' also drops inactive items from the list.
    ''' </summary>
    Private m_restoreValue As Boolean = False
    ''' <summary>
    ''' Position kept so that Load can reapply it after the form is created.
    ''' </summary>
    Private m_Left As Integer = 0
    Private m_Top As Integer = 0
    Private m_bNoSelection As Boolean = False 'Indicates user hit Esc
    ''' <summary>
    ''' Folder prefix joined directly to the line-item file name when the database is opened.
    ''' </summary>
    Private m_LineItemsPath As String = String.Empty
    ''' <summary>
    ''' Index of the current item. Searches start from it, and OK reads it. The value -1 means the
    ''' last search found nothing.
    ''' </summary>
    Private m_LastSelectedIndex As Integer = 0
    ''' <summary>
    ''' When True, a search matches anywhere in an item's text (Find and Find Next). When False, it
    ''' matches only at the start (typing in the list).
    ''' </summary>
    Private m_FindVisible As Boolean = False
#End Region

    Public Sub New()
        InitializeComponent()
        ' Find Next stays off until the Find dialog returns a non-empty search value.
        NextButton.Enabled = False
    End Sub

#Region "public Properties"
    '----------------------------------------------------------------------------
    'PUBLIC PROPERTY DECLARATIONS
    '----------------------------------------------------------------------------
    Public Function WasCancelled() As Boolean
        Return m_bNoSelection
    End Function

    ''' <summary>
    ''' Returns the same flag that filters inactive items during Load.
    ''' </summary>
    Public Function IsConfirmed() As Boolean
        Return m_restoreValue
    End Function

    ''' <summary>
    ''' Call this before the form loads for it to affect which items are listed.
    ''' </summary>
    Public Sub SetConfirmed(ByVal Value As Boolean)
        m_restoreValue = Value
    End Sub

    Public Function GetSelectedValue() As String
        Return m_selValue
    End Function

    ''' <summary>
    ''' A value set before the form is shown is copied into Globals.sFindValue on load and
    ''' highlighted with a prefix match.
    ''' </summary>
    Public Sub SetSelectedValue(ByVal Value As String)
        m_selValue = Value
    End Sub

    Public Function GetDataPath() As String
        Return m_LineItemsPath
    End Function

    ''' <summary>
    ''' Must be set before the form loads. No separator is added between this value and the file
    ''' name.
    ''' </summary>
    Public Sub SetDataPath(ByVal Value As String)
        m_LineItemsPath = Value
    End Sub
#End Region

#Region "Public Methods"
    '----------------------------------------------------------------------------
    'PUBLIC METHODS
    '----------------------------------------------------------------------------
    ''' <summary>
    ''' Locates the Left and Top
    ''' </summary>
    Public Sub SetFormLocation(ByVal varLeft As Integer, ByVal varTop As Integer)
        Try
            m_Left = varLeft
            m_Top = varTop
            Me.Location = New System.Drawing.Point(m_Left, m_Top)
        Catch ex As Exception
            ' Rethrows any failure as a VB error whose message carries the requested coordinates.
            Err.Raise(vbObjectError + 1, , "Method: setFormPosition (" & CStr(varLeft) & "," & CStr(varTop) & "):" & ex.Message)
        End Try
    End Sub
#End Region

#Region "Event Handlers"
    '----------------------------------------------------------------------------
    'EVENT HANDLERS
    '----------------------------------------------------------------------------

    '----------------------------------------------------------------------------
    'EVENT TRIGGERED ON LOAD OF THE FORM
    '----------------------------------------------------------------------------
    Private Sub ItemPickerForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tm As New Btrieve
        Dim nRecs As Integer
        Dim o As New LineItems
        Dim ret As Short
        Dim nSubItem1 As Windows.Forms.ListViewItem.ListViewSubItem
        Dim nSubItem2 As Windows.Forms.ListViewItem.ListViewSubItem

        ''''''
        '' OPEN THE LINEITEMS DATABASE
        ''''''
        ret = tm.btOpen(m_LineItemsPath & ptf.LineItem, 0)
        ' If the file fails to open, the handler returns before the list is filled, so m_items
        ' stays empty and the virtual list size is not set.
        If ret <> bt.OK Then Exit Sub
        ''''''
        '' SET THE xpLineItems
        Call o.Initialize(tm.ThreadIndex)
        ' The loop below reads o's properties after each cursor move, so it relies on o being tied
        ' to tm through the thread index passed to Initialize.
        ret = tm.btGetFirst(0, 0)
        ''''''''''''

        SearchLabel.Text = String.Empty
        ''''''
        '' GET THE FIRST RECORD FROM THE DATABASE
        nRecs = tm.NumberOfRecords
        ' Sizes the array to the record count. For example, 3 records give indices 0 to 2. A count
        ' of 0 gives an empty array, so the loop does not run.
        ReDim m_items(nRecs - 1)


        For lIndex As Integer = 0 To nRecs - 1

            Try
                m_items(lIndex) = New ListViewItem
                m_items(lIndex).Text = o.ItemID
                nSubItem1 = New ListViewItem.ListViewSubItem
                nSubItem2 = New ListViewItem.ListViewSubItem
                nSubItem1.Text = o.ItemDescription
                nSubItem2.Text = o.ItemClassDescription
                m_items(lIndex).SubItems.Add(nSubItem1)
                m_items(lIndex).SubItems.Add(nSubItem2)
                ' The Tag holds the inactive flag so that the filter after the loop can drop those
                ' rows.
                m_items(lIndex).Tag = o.Inactive
                ' Advances only while records remain, so the cursor is never moved past the last
                ' record.
                If lIndex < nRecs - 1 Then ret = tm.btGetNext(0, 0)
            Catch ex As Exception
                m_selValue = String.Empty
                Err.Raise(vbObjectError + 1, "frmFindLineItems", "Error: " & ex.Message)
            End Try
        Next
        ''''''
        '' Set the number of records in lve, once the rows are there to show
        ' With ExcludeInactive set (kept in m_restoreValue), inactive items are left out.
        If m_restoreValue Then m_items = Array.FindAll(m_items, Function(row) Not CBool(row.Tag))
        ' Set after filtering so that the virtual size matches m_items and RetrieveVirtualItem
        ' never asks for an index past its end.
        ItemListView.VirtualListSize = m_items.Length
        tm.btClose()
        tm = Nothing
        o = Nothing

        '''''
        'SET THE DEFAULT OK BUTTON PIC
        '''''
        Me.OkButton.Image = Me.IconList.Images(0)
        ' Reapplies any position stored by SetFormLocation before the form was loaded.
        Me.Location = New System.Drawing.Point(m_Left, m_Top)

        ''''''
        'If location coming from ItemsFound then
        'start the processing as a find
        Globals.sFindValue = m_selValue
        ' Keeps the load-time highlight a prefix match rather than a substring match.
        m_FindVisible = False

        If Globals.sFindValue <> String.Empty Then
            'User typed at parent
            Call fncHilightItemListing()
        End If

    End Sub

    '----------------------------------------------------------------------------
    'EVENT TRIGGERED BY A BUTTON PRESS (CANCEL DOWN)
    '----------------------------------------------------------------------------
    Private Sub cmdCancelPress(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        ' Marks the close as a cancel so that WasCancelled returns True. m_selValue keeps whatever
        ' it held before.
        m_bNoSelection = True
        Me.Close()
    End Sub
    '----------------------------------------------------------------------------
    'EVENT TRIGGERED BY A BUTTON PRESS (FIND DOWN)
    '----------------------------------------------------------------------------
    Private Sub cmdFindPress(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindButton.Click
        ' After the modal dialog closes, the code reads the search text it leaves in
        ' Globals.sFindValue.
        Dim oForm As New frmFind

        ''''''''''''''''
        'disable the OK, cancel and find buttons while the find
        'dialog box is being displayed
        ''''''''''''''''
        Me.OkButton.Enabled = False
        Me.CancelButton.Enabled = False
        Me.FindButton.Enabled = False
        '''''''
        'Show the find dialog
        '''''''
        oForm.ShowDialog()
        oForm.Dispose()

        Me.OkButton.Enabled = True
        Me.CancelButton.Enabled = True
        Me.FindButton.Enabled = True
        '''''''''''
        'if the user hits cancel there is no value
        '''''''''''
        If Globals.sFindValue <> String.Empty Then
            'SET THE LABEL
            SearchLabel.Text = String.Empty
            NextButton.Enabled = True
            ' The substring mode is switched on only for this one search. Later typing in the list
            ' goes back to prefix matching.
            m_FindVisible = True
            fncHilightItemListing()
            m_FindVisible = False
        Else
            NextButton.Enabled = False
        End If

    End Sub

    '----------------------------------------------------------------------------
    'EVENT TRIGGERED BY A BUTTON PRESS (FIND NEXT DOWN)
    '----------------------------------------------------------------------------
    Private Sub cmdFindNextPress(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        m_FindVisible = True
        ' Steps past the current match so the search starts at the next item. For example, with 5
        ' items and the match at index 4, the index becomes 5, wraps to 0, and the search resumes
        ' from the top.
        m_LastSelectedIndex += 1
        If m_LastSelectedIndex >= m_items.Length Then
            m_LastSelectedIndex = 0
        End If
        fncHilightItemListing()
        m_FindVisible = False
    End Sub

    '----------------------------------------------------------------------------
    'EVENT TRIGGERED BY A BUTTON PRESS (OK DOWN)
    '----------------------------------------------------------------------------
    Private Sub cmdOKPress(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ' After a failed search the index is -1. In that case the raw search label text is
        ' returned in place of an item ID.
        If m_LastSelectedIndex >= 0 AndAlso m_LastSelectedIndex < m_items.Length Then
            m_selValue = m_items(m_LastSelectedIndex).Text
        Else
            m_selValue = SearchLabel.Text
        End If
        Me.Close()
    End Sub

    Private Sub ItemListView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ItemListView.DoubleClick
        ' A double-click acts exactly like pressing OK, using the last selected index.
        cmdOKPress(sender, e)
    End Sub

    Private Sub ItemListView_KeyDown(ByVal sender As Object,
    ByVal e As System.Windows.Forms.KeyEventArgs) Handles ItemListView.KeyDown
        ' Shift and Caps Lock are left unsuppressed. Up and Down move the tracked index, clamped
        ' between 0 and the last item, and clear the typed search so the next keystroke starts a
        ' fresh prefix.
        If (e.KeyCode = System.Windows.Forms.Keys.ShiftKey) _
        Or (e.KeyCode = System.Windows.Forms.Keys.Capital) Then
            e.SuppressKeyPress = False
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Up Then
            If m_LastSelectedIndex > 0 Then
                m_LastSelectedIndex = m_LastSelectedIndex - 1
            End If
            'SET THE LABEL
            SearchLabel.Text = String.Empty
            Globals.sFindValue = String.Empty

        ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
            If m_LastSelectedIndex < m_items.Length - 1 Then
                m_LastSelectedIndex = m_LastSelectedIndex + 1
            End If
            'SET THE LABEL
            SearchLabel.Text = String.Empty
            Globals.sFindValue = String.Empty

        End If
    End Sub

    Private Sub ItemListView_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ItemListView.KeyPress
        'SUPRESS THE KEYS FROM THE LIST VIEW

        e.Handled = True
        ' Marking the key as handled stops the list view's own type-ahead. Enter maps to OK and
        ' Esc maps to Cancel.
        If Asc(e.KeyChar) = 13 Then
            cmdOKPress(sender, e)
        ElseIf Asc(e.KeyChar) = 27 Then
            cmdCancelPress(sender, e)
        ElseIf Asc(e.KeyChar) = 8 Then
            ' Backspace trims one character and searches again. For example, "ABC" becomes "AB".
            If Globals.sFindValue.Length > 1 Then
                Globals.sFindValue = Globals.sFindValue.Substring(0, Globals.sFindValue.Length - 1)
                SearchLabel.Text = Globals.sFindValue
                fncHilightItemListing()
            ElseIf Globals.sFindValue.Length = 1 Then
                ' Removing the last character leaves an empty search. The highlight routine then
                ' clears the selection and sets the index to -1.
                Globals.sFindValue = String.Empty
                SearchLabel.Text = String.Empty
                fncHilightItemListing()
            End If
        Else
            ' Typed characters extend the search. Because the search starts at the current item,
            ' that item stays selected while it still matches the longer prefix.
            Globals.sFindValue = Globals.sFindValue & e.KeyChar
            SearchLabel.Text = Globals.sFindValue
            fncHilightItemListing()
        End If
    End Sub

    Private Sub ItemListView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItemListView.SelectedIndexChanged
        Try
            ' When no item is selected, Item(0) throws. The error is swallowed, so the last index
            ' stays as it was.
            m_LastSelectedIndex = ItemListView.SelectedIndices.Item(0)
        Catch
        End Try
    End Sub

#End Region

#Region "Private Subs and Functions"
    '----------------------------------------------------------------------------
    'PRIVATE SUBS AND FUNCTIONS
    '----------------------------------------------------------------------------
    Private Sub fncHilightItemListing()
        Dim bFound As Boolean
        Dim i As Integer
        Dim sSearchText As String

        ' Searches begin at the current item, so the next match at or after it wins, wrapping to
        ' the top.
        i = m_LastSelectedIndex
        sSearchText = Globals.sFindValue.ToUpper
        ''''''''''''
        '' IF THERE IS STILL A SEARCH STRING THEN
        '' FIND THE NEXT ITEM
        bFound = False

        If sSearchText.Length > 0 Then

            ' Starts a search made after a failed one (index -1) at the first item.
            If i < 0 Then i = 0
            Dim a As Integer
            ' Visits each item at most once, moving forward from i and wrapping past the end.
            For a = 0 To m_items.Length - 1
                ' Searching for a substring..
                Dim SearchThis As String
                SearchThis = m_items(i).Text.ToUpper
                ' Joins the ID, description and class description with "*" so the three columns
                ' can be matched as one string. A prefix match therefore tests mostly the ID: "AB"
                ' matches "ABC*WIDGET*TOOLS" but not "XYZ*ABRASIVE*TOOLS".
                SearchThis = SearchThis & "*" & m_items(i).SubItems(1).Text.ToUpper
                SearchThis = SearchThis & "*" & m_items(i).SubItems(2).Text.ToUpper
                'Find a match then set bfound to true
                If Me.m_FindVisible Then
                    If SearchThis.Contains(sSearchText) Then
                        bFound = True
                    End If
                Else
                    If SearchThis.StartsWith(sSearchText) Then
                        bFound = True
                    End If
                End If
                If bFound Then
                    Try
                        ' Clears the old selection before selecting the new item, then scrolls it
                        ' into view. HideSelection is turned off so the highlight shows even when
                        ' the list is not focused.
                        ItemListView.SelectedIndices.Clear()
                        ItemListView.Items.Item(i).EnsureVisible()
                        ItemListView.Items.Item(i).Selected = True
                        ItemListView.HideSelection = False
                        ItemListView.Items.Item(i).Focused = True
                        ' Records the match so that Find Next, the arrow keys and OK continue from
                        ' it.
                        m_LastSelectedIndex = i
                    Catch ex As Exception
                        Err.Raise(vbObjectError + 1, , "Error: " & ex.Message)
                    End Try
                    Exit For
                Else
                    i = i + 1
                    'IF MY NUMBER IS BIGGER THEN THE NUMBER OF ITEMS
                    'THEN WRAP AROUND THE TEXT
                    If i >= m_items.Length Then
                        i = 0
                    End If
                End If
            Next

        End If
        If bFound = False Then
            ItemListView.SelectedIndices.Clear()
            ' Clears the selection and sets the index to -1. OK then returns the search label
            ' text.
            m_LastSelectedIndex = -1
        End If
    End Sub
#End Region

    Private Sub ItemListView_RetrieveVirtualItem(ByVal sender As Object, ByVal e As System.Windows.Forms.RetrieveVirtualItemEventArgs) Handles _
        ItemListView.RetrieveVirtualItem
        Try
            ' The list asks only for indices below VirtualListSize, which Load set to the length
            ' of m_items.
            e.Item = m_items(e.ItemIndex)
        Catch ex As Exception
            Err.Raise(vbObjectError + 1, "RetrieveVirtualItem", "Error: " & ex.Message)

        End Try
    End Sub

End Class
