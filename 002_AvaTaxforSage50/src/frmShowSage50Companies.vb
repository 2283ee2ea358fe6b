Imports Microsoft.Win32

''' <summary>
''' Controls and layout for this form are set in its Designer partial class.
''' The Find dialog of frmSelectSage50Company: lists the companies opened before (gblCompanyLookup)
''' and, on request, the further companies the accounting program's open history names. OK sets
''' gblCompanyPath, gblCompanyName and gblCompanyVersion from the selected row.
''' </summary>
Public Class frmSelectPeachtreeDatabase

    Private ptf As New PawCom2.PublicDefinitions.ptf

    ''' <summary>
    ''' Fills the list from the first gblNumberOfCompanyLookupRecords entries of gblCompanyLookup
    ''' and selects the first row, so OK works without a click whenever any company is listed; with
    ''' a count of zero the list stays empty and the label reads 0.
    ''' </summary>
    Private Sub frmSelectPeachtreeDatabase_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "Find Sage50 Company"
        Company.Text = "Company"
        Path.Text = "Path"
        Version.Text = "Version"
        ToolStripStatusLabel1.Text = ""
        lblAdditional.Visible = False

        lvPreviousCompanies.Items.Clear()
        For i As Integer = 0 To gblNumberOfCompanyLookupRecords - 1
            AddCompany(gblCompanyLookup(i).CompanyName, gblCompanyLookup(i).CompanyPath, gblCompanyLookup(i).CompanyVersion)
        Next
        lblPrevious.Text = "Previously Opened Companies Found: " & lvPreviousCompanies.Items.Count
        If lvPreviousCompanies.Items.Count > 0 Then lvPreviousCompanies.Items(0).Selected = True
    End Sub

    ''' <summary>
    ''' Column order matters: item text is the name, subitem 1 the path and subitem 2 the version,
    ''' and IsListed and btnExit_Click read them by these indexes.
    ''' </summary>
    Private Sub AddCompany(Name As String, CompanyPath As String, CompanyVersion As String)
        Dim itm As New ListViewItem(Name)
        itm.SubItems.Add(CompanyPath)
        itm.SubItems.Add(CompanyVersion)
        lvPreviousCompanies.Items.Add(itm)
    End Sub

    ''' <summary>
    ''' Adds the company folders named in HKCU Software\Peachtree\Version\&lt;version&gt;\Open
    ''' History that are not listed yet and hold a company whose information file opens.
    ''' </summary>
    Private Sub btnAdditionalCompanies_Click(sender As Object, e As EventArgs) Handles btnAdditionalCompanies.Click
        ' Counts only folders actually added, not every history value read.
        Dim found As Integer = 0
        Me.Cursor = Cursors.WaitCursor
        Dim versionKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Peachtree\Version")
        If versionKey IsNot Nothing Then
            For Each ver As String In versionKey.GetSubKeyNames
                Dim historyKey As RegistryKey = versionKey.OpenSubKey(ver & "\Open History")
                ' A version without an Open History key is skipped rather than treated as an
                ' error.
                If historyKey Is Nothing Then Continue For
                For Each entry As String In historyKey.GetSubKeyNames
                    Dim entryKey As RegistryKey = historyKey.OpenSubKey(entry)
                    If entryKey Is Nothing Then Continue For
                    For Each valName As String In entryKey.GetValueNames
                        Dim folder As String = entryKey.GetValue(valName).ToString
                        ' A value names a file in the company folder, as GetPath in
                        ' frmSelectSage50Company reads it.
                        If folder.LastIndexOf("\"c) > 0 Then folder = folder.Remove(folder.LastIndexOf("\"c))
                        ' IsListed runs first, so a folder already shown, including one added
                        ' earlier in this same click, is not opened again, and AndAlso skips
                        ' AddFoundCompany for it; for example, "C:\Data\Co\file.dat" was cut above
                        ' to "C:\Data\Co" before this check.
                        If IsListed(folder) = False AndAlso AddFoundCompany(folder) Then found += 1
                    Next
                    entryKey.Close()
                Next
                historyKey.Close()
            Next
            versionKey.Close()
        End If
        lblAdditional.Text = "Additional Companies Found: " & found
        lblAdditional.Visible = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Function IsListed(CompanyPath As String) As Boolean
        For Each itm As ListViewItem In lvPreviousCompanies.Items
            ' The match ignores case and trailing backslashes, so "C:\Co\" and "c:\co" count as
            ' the same folder.
            If itm.SubItems(1).Text.TrimEnd("\"c).ToUpper = CompanyPath.TrimEnd("\"c).ToUpper Then Return True
        Next
        Return False
    End Function

    Private Function AddFoundCompany(CompanyPath As String) As Boolean
        ' All three files must be present before Btrieve is asked to open anything; if one is
        ' missing, nothing is added and the caller does not count it.
        If Not (IO.File.Exists(CompanyPath & "\" & ptf.CompanyInformation) AndAlso IO.File.Exists(CompanyPath & "\" & ptf.General) AndAlso IO.File.Exists(CompanyPath & "\VERSION.TXT")) Then Return False
        Dim btr As New PawCom2.Btrieve
        ' A nonzero status means the open failed, so the folder is rejected without reading a
        ' name.
        If btr.btOpen(CompanyPath & "\" & ptf.CompanyInformation, -2) <> 0 Then Return False
        Dim compinfo As New PawCom2.CompanyInformation
        ' compinfo is tied to the open file's ThreadIndex before btStepFirst reads the first
        ' record, and CompanyName is taken from it afterwards.
        compinfo.Initialize(btr.ThreadIndex)
        btr.btStepFirst(0)
        Dim flavor As String = ""
        Dim ver As Double = 0
        ' VersionInfo fills flavor by reference, and flavor is what the Version column shows.
        VersionInfo(CompanyPath, flavor, ver)
        AddCompany(compinfo.CompanyName, CompanyPath, flavor)
        btr.btClose()
        Return True
    End Function

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        ' Without a selection the dialog stays open and only the status bar changes.
        If lvPreviousCompanies.SelectedItems.Count = 0 Then
            ToolStripStatusLabel1.Text = "Select a company first."
            Exit Sub
        End If
        Dim itm As ListViewItem = lvPreviousCompanies.SelectedItems(0)
        gblCompanyName = itm.Text
        gblCompanyPath = itm.SubItems(1).Text
        gblCompanyVersion = itm.SubItems(2).Text
        ' The globals are set before DialogResult closes the modal form, so the caller can read
        ' them once OK is returned.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Cancel leaves gblCompanyName, gblCompanyPath and gblCompanyVersion as they were.
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
