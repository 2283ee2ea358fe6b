''' <summary>
''' The list dialog behind VendorDialog, SalesRepDialog and SalesTaxCodeDialog: one row per
''' record with its ID first, type-ahead and Find over the rows, and the chosen row's ID as the
''' result. Each dialog fills the rows from its own data file.
''' </summary>
Friend MustInherit Class RecordListDialog

#Region "Private Vars"
    Protected bt As New PublicDefinitions.BtrieveStatus
    Protected ptf As New PublicDefinitions.DataFileNames
    Private m_selValue As String = String.Empty
    Private m_Left As Integer = 0
    Private m_Top As Integer = 0
    Private m_bNoSelection As Boolean = False 'Indicates user hit Esc
    Private m_DataPath As String = String.Empty
#End Region

    Public Sub New()
        InitializeComponent()
        NextButton.Enabled = False
    End Sub

#Region "public Properties"
    Public Function WasCancelled() As Boolean
        ' This is set only by Cancel or Esc.
        Return m_bNoSelection
    End Function

    Public Function GetSelectedValue() As String
        Return m_selValue
    End Function

    Public Sub SetSelectedValue(ByVal Value As String)
        m_selValue = Value
    End Sub

    ''' <summary>
    ''' The company folder; the file name is joined to it directly.
    ''' </summary>
    Public Sub SetDataPath(ByVal Value As String)
        m_DataPath = Value
    End Sub

    Public Sub SetFormLocation(ByVal varLeft As Integer, ByVal varTop As Integer)
        m_Left = varLeft
        m_Top = varTop
        Me.Location = New System.Drawing.Point(m_Left, m_Top)
    End Sub
#End Region

    ''' <summary>
    ''' Adds a row for each record of the dialog's file in the company folder.
    ''' </summary>
    Protected MustOverride Sub LoadRows(ByVal DataPath As String)

    Protected Sub AddRow(ByVal ID As String, ByVal Text1 As String, ByVal Text2 As String)
        ItemListView.Items.Add(New ListViewItem(New String() {ID, Text1, Text2}))
    End Sub

#Region "Event Handlers"
    Private Sub RecordListDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ItemListView.Items.Clear()
        LoadRows(m_DataPath)
        SearchLabel.Text = String.Empty
        Me.Location = New System.Drawing.Point(m_Left, m_Top)
        ' A value set before showing is looked up as typed text.
        Globals.sFindValue = m_selValue
        Highlight(0, False)
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click, ItemListView.DoubleClick
        ' With no row selected, whatever was typed becomes the result.
        If ItemListView.SelectedItems.Count > 0 Then
            m_selValue = ItemListView.SelectedItems(0).Text
        Else
            m_selValue = SearchLabel.Text
        End If
        Me.Close()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        m_bNoSelection = True
        Me.Close()
    End Sub

    Private Sub FindButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindButton.Click
        Dim oForm As New frmFind
        oForm.ShowDialog()
        SearchLabel.Text = String.Empty
        ' Find Next stays disabled until the find dialog returns text.
        NextButton.Enabled = (Globals.sFindValue <> String.Empty)
        If NextButton.Enabled Then Highlight(CurrentRow, True)
    End Sub

    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        Highlight(CurrentRow + 1, True)
    End Sub

    Private Sub ItemListView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ItemListView.KeyDown
        ' An arrow key ends the typed search, so the next character starts a new one.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
            SearchLabel.Text = String.Empty
            Globals.sFindValue = String.Empty
        End If
    End Sub

    Private Sub ItemListView_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ItemListView.KeyPress
        e.Handled = True
        ' 13 is Enter, 27 is Esc and 8 is Backspace; any other character extends the search.
        If Asc(e.KeyChar) = 13 Then
            OkButton_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 27 Then
            CancelButton_Click(sender, e)
        Else
            If Asc(e.KeyChar) = 8 Then
                If Globals.sFindValue.Length > 0 Then Globals.sFindValue = Globals.sFindValue.Substring(0, Globals.sFindValue.Length - 1)
            Else
                Globals.sFindValue &= e.KeyChar
            End If
            SearchLabel.Text = Globals.sFindValue
            Highlight(CurrentRow, False)
        End If
    End Sub
#End Region

#Region "Private Subs and Functions"
    Private Function CurrentRow() As Integer
        If ItemListView.SelectedIndices.Count = 0 Then Return 0
        Return ItemListView.SelectedIndices(0)
    End Function

    ''' <summary>
    ''' Selects the first row from Start on, wrapping at the end, that starts with the search text,
    ''' or with Anywhere holds it in any column. With no match no row is selected.
    ''' </summary>
    Private Sub Highlight(ByVal Start As Integer, ByVal Anywhere As Boolean)
        Dim sSearchText As String = Globals.sFindValue.ToUpper
        Dim count As Integer = ItemListView.Items.Count
        ItemListView.SelectedIndices.Clear()
        If sSearchText.Length = 0 Then Exit Sub
        For a As Integer = 0 To count - 1
            Dim row As ListViewItem = ItemListView.Items((Start + a) Mod count)
            Dim SearchThis As String = (row.Text & "*" & row.SubItems(1).Text & "*" & row.SubItems(2).Text).ToUpper
            If SearchThis.StartsWith(sSearchText) Or (Anywhere And SearchThis.Contains(sSearchText)) Then
                row.Selected = True
                row.Focused = True
                row.EnsureVisible()
                Exit Sub
            End If
        Next
    End Sub
#End Region

End Class
