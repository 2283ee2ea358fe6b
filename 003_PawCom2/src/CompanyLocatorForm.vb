' Lists company data folders in a list view and lets the user pick one. It seeds the list from
' registry entries and from UserData.ini files in the home drive root, and it can scan every ready
' fixed drive for more folders that hold the required data files. On load, gs_loadCoList fills the
' list and preselects a row: the one whose path matches blt, or, when blt is empty, the one whose
' General file was written most recently. A scan walks directories depth first through
' searchDirectory and search_reallysearchDirectory, and it stops once gs_break is set. While a
' scan runs, the b_Search button works as a stop button. Clicking a row, double-clicking it,
' confirming or closing the form copies the selected row into shared globals through
' gs_FillGlobals.
Imports System.IO

Friend Class CompanyLocatorForm
    ''' <summary>
    ''' Starts as "Root Drives" at each scan, and the scan appends "&gt;&gt;" plus the path of each
    ''' folder it recognises.
    ''' </summary>
    Dim gs_res As String
    ''' <summary>
    ''' Holds the paths in column 1 of the rows present when a scan starts, stored at indexes 1 to
    ''' gs_no_driveletters with index 0 left unused. Each visited directory is compared against
    ''' these paths case-insensitively, so folders already listed are not added again.
    ''' </summary>
    Dim gs_DrivesToSearch() As String
    ''' <summary>
    ''' Number of paths stored in gs_DrivesToSearch, and the upper bound of the comparison loop in
    ''' search_reallysearchDirectory.
    ''' </summary>
    Dim gs_no_driveletters As Short
    ''' <summary>
    ''' Counts folders added by the current scan and drives the hint text. While it is above zero,
    ''' EnableButtons(True) still leaves ScanButton disabled.
    ''' </summary>
    Dim no_search As Short
    Dim gs_count As Short
    ''' <summary>
    ''' Stop flag polled between drives, directories and files. The stop click can land mid-scan
    ''' because the scan calls Application.DoEvents.
    ''' </summary>
    Dim gs_break As Boolean
    Dim gs_file As PublicDefinitions.DataFileNames = New PublicDefinitions.DataFileNames
    ''' <summary>
    ''' Header of the last sorted column. Its text carries a "- " or "+ " prefix that records the
    ''' current sort direction.
    ''' </summary>
    Private currColumn As ColumnHeader

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Wired to ScanButton. It runs the whole scan synchronously on the UI thread under a wait
    ''' cursor.
    ''' </summary>
    Private Sub b_Search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScanButton.Click

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        searchDrives()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' ScanButton stays disabled after a scan that found anything. For example, after a scan that
    ''' adds 2 folders, EnableButtons(True) still sets it to False; any other call passes enable
    ''' through unchanged.
    ''' </summary>
    Private Sub EnableButtons(ByVal enable As Boolean)
        If enable = True And no_search > 0 Then
            ScanButton.Enabled = False
        Else
            ScanButton.Enabled = enable
        End If
    End Sub

    ''' <summary>
    ''' Wired to b_Search, whose text shows the mode. "Company Info" means a scan is running, so the
    ''' click sets gs_break and restores the text. Otherwise the click stores the selection and
    ''' closes the dialog with OK.
    ''' </summary>
    Private Sub b_CI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_Search.Click
        If b_Search.Text = "Company Info" Then
            gs_break = True
            b_Search.Text = "Search"
            Application.DoEvents()
        Else
            gs_FillGlobals()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub searchDrives()
        ' This local Integer counter starts at 0 and is incremented before each store, so the
        ' first path lands at index 1.
        Dim gs_count As Integer
        Dim diDrive As System.IO.DriveInfo
        Dim diSource As DirectoryInfo

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        no_search = 0
        EnableButtons(False)
        gs_res = "Root Drives"
        b_Search.Text = "Company Info"
        gs_break = False
        gs_no_driveletters = CShort(CompanyList.Items.Count)
        ' ReDim with the row count as upper bound yields count+1 slots. Index 0 stays unused,
        ' matching the loop that reads indexes 1 to count.
        ReDim gs_DrivesToSearch(gs_no_driveletters)
        For Each LI As ListViewItem In CompanyList.Items
            gs_count += 1
            gs_DrivesToSearch(gs_count) = LI.SubItems(1).Text
        Next
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' Only drives that are ready and of fixed type are scanned, each from its root. gs_break
        ' is checked after each drive so a stop ends the drive loop too.
        For Each diDrive In System.IO.DriveInfo.GetDrives
            If diDrive.IsReady And diDrive.DriveType = System.IO.DriveType.Fixed Then
                diSource = New System.IO.DirectoryInfo(diDrive.Name)
                searchDirectory(diSource)
                If gs_break = True Then
                    Exit For
                End If
            End If
        Next
        StatusLabel.Text = String.Empty

        Me.Cursor = System.Windows.Forms.Cursors.Default
        ' A stopped scan re-enables ScanButton even when folders were found, overriding the
        ' no_search rule in EnableButtons.
        EnableButtons(True)
        If gs_break = True Then
            ScanButton.Enabled = True
            gs_break = False
        End If
        Me.Cursor = System.Windows.Forms.Cursors.Default

        ' Restoring the text returns b_Search to its confirm role.
        b_Search.Text = "Search"


    End Sub

    ''' <summary>
    ''' Every close path, including cancel and double click, copies the current selection into the
    ''' globals. With nothing selected, the globals keep their previous values.
    ''' </summary>
    Private Sub GlobalCompanySearch_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        gs_FillGlobals()
    End Sub

    Private Sub GlobalCompanySearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Application.DoEvents()
        no_search = 0
        gs_break = False
        HintLabel.Text = String.Empty
        CountLabel.Text = String.Empty
        MinimizeBox = False
        ' bob is reset here, and only the cancel handler sets it to True.
        bob = False
        EnableButtons(False)
        ' ScanButton is held disabled while the registry and ini sources are read, then
        ' re-enabled.
        gs_loadCoList()
        EnableButtons(True)
        Me.Show()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' A single click already commits the clicked row to the globals, before any confirm.
    ''' </summary>
    Private Sub lv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompanyList.Click
        gs_FillGlobals()
    End Sub
    ''' <summary>
    ''' Toggles direction on repeated clicks of one column. The first click sorts ascending and
    ''' shows "- Name", the next shows "+ Name" and sorts descending, and the next goes back to
    ''' ascending. Clicking another column strips the two-character prefix from the old header and
    ''' sorts the new one ascending.
    ''' </summary>
    Private Sub gs_column_Sort(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles CompanyList.ColumnClick
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim clickedCol As ColumnHeader = Me.CompanyList.Columns(e.Column)
        Dim whichButton As System.Windows.Forms.SortOrder
        If currColumn Is Nothing Then
            whichButton = SortOrder.Ascending
        Else
            If clickedCol.Equals(currColumn) Then
                If currColumn.Text.StartsWith("- ") Then
                    whichButton = SortOrder.Descending
                Else
                    whichButton = SortOrder.Ascending
                End If
            Else
                whichButton = SortOrder.Ascending
            End If
            ' Substring(2) assumes the prefix is present, which holds because currColumn is only
            ' assigned after a prefix is added below.
            currColumn.Text = currColumn.Text.Substring(2)
        End If

        currColumn = clickedCol

        If whichButton = SortOrder.Ascending Then
            currColumn.Text = "- " & currColumn.Text
        Else
            currColumn.Text = "+ " & currColumn.Text
        End If
        ' A new sorter is built from the column index and the chosen order, and Sort applies it to
        ' the current rows.
        CompanyList.ListViewItemSorter = New ColumnSorter(e.Column, whichButton)
        CompanyList.Sort()
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub


    ''' <summary>
    ''' Stores the double-clicked row and closes. FormClosing then calls gs_FillGlobals again with
    ''' the same selection.
    ''' </summary>
    Private Sub lv_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompanyList.DoubleClick
        gs_FillGlobals()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Rows come from three sources in order: per-user registry subkeys, the shared NETWORK subkey,
    ''' and UserData.ini. gs_ints counts rows added and matches each row's list index, starting at
    ''' -1 so the first row is 0. gs_sel stays -1 when nothing is preselected, and odate is the
    ''' baseline that any later write time beats.
    ''' </summary>
    Private Sub gs_loadCoList()
        Dim gs_sel As Short = -1
        Dim gs_ints As Short = -1
        Dim odate As Date = #1/1/1900#
        Dim DateTime As Date
        Dim DataoCUR As Double
        Dim DataoNET As Double
        Dim DataoINI As Double
        Dim DataoSY As String
        Dim tPath As String
        Dim tbTH As String

        Dim SI As String
        Dim oIni As IniFile
        Dim df As String
        Dim rValue As Integer
        Dim gs_no_of_comps As Integer
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        StatusLabel.Text = "Checking Registry"
        ' Clear removes columns as well as rows. The order added here fixes the SubItems indexes:
        ' 1 is the path and 2 is the FY start, which gs_FillGlobals and searchDrives read.
        With CompanyList
            .Clear()
            .Columns.Add("CompanyID", 215, HorizontalAlignment.Left)
            .Columns.Add("Path", 315, HorizontalAlignment.Left)
            .Columns.Add("FY Start", 130, HorizontalAlignment.Left)
            .Columns.Add("Backup Date", 104, HorizontalAlignment.Right)
        End With

        Dim key As Microsoft.Win32.RegistryKey
        ' The key is opened read-only. If it is missing, no source is read, and the count label
        ' reports 0 companies.
        key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(My.Resources.USERS, False)
        If Not key Is Nothing Then
            'retrieve all the users
            Dim username() As String
            username = key.GetSubKeyNames
            key.Close()
            For Each sUser As String In username
                ' The length test keeps Substring(0, 9) from throwing on short names. Names with
                ' the S-1-5-21- security identifier prefix take the per-user path, and the name
                ' NETWORK in any case takes the shared path.
                If sUser.Length >= 9 Then
                    If sUser.Substring(0, 9) = "S-1-5-21-" Then
                        Try
                            Dim key0 As Microsoft.Win32.RegistryKey
                            ' Under this per-user subkey, each setup subkey has a Network key
                            ' whose value data are folder paths.
                            key0 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("_Classes\VirtualStore\Software\Pegasus\Common\SystemSetup\" & sUser, False)
                            If Not key0 Is Nothing Then
                                Dim SetupKeys() As String
                                Dim SetupKey As String
                                SetupKeys = key0.GetSubKeyNames
                                key0.Close()
                                For Each SetupKey In SetupKeys
                                    Dim key1 As Microsoft.Win32.RegistryKey
                                    key1 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("_Classes\VirtualStore\Software\Pegasus\Common\SystemSetup\" & sUser & "\" & SetupKey & "\Network", False)
                                    If Not key1 Is Nothing Then
                                        Dim SystemSetups() As String
                                        Dim SystemSetup As String
                                        SystemSetups = key1.GetValueNames
                                        For Each SystemSetup In SystemSetups
                                            Dim nb As New Btrieve
                                            Dim ci As New CompanyInformation
                                            ' FileInfo turns the value into a full path, so blt
                                            ' and the scan's skip list compare against one form. A
                                            ' path FileInfo rejects throws, and Exit For drops the
                                            ' rest of this key's values.
                                            tPath = key1.GetValue(SystemSetup).ToString

                                            Dim finfo As FileInfo
                                            Try
                                                finfo = New FileInfo(tPath)
                                                tPath = finfo.FullName
                                            Catch
                                                Exit For
                                            End Try

                                            ' A row is added only when btOpen returns 0. Folders
                                            ' whose CompanyInformation file cannot be opened are
                                            ' skipped silently.
                                            rValue = nb.btOpen((tPath & "\" & gs_file.CompanyInformation).ToString, 0)
                                            If rValue = 0 Then
                                                ' The name for the row is read from ci after
                                                ' Initialize and btStepFirst have run on the same
                                                ' open handle, so this order must be kept.
                                                ci.Initialize(nb.ThreadIndex)
                                                gs_ints = gs_ints + 1
                                                tbTH = sUser
                                                rValue = nb.btStepFirst(0)
                                                If tbTH.Substring(0, 9) = "S-1-5-21-" Then
                                                    tbTH = tbTH.Substring(10)
                                                End If
                                                df = String.Empty
                                                ' df is reset for each row before the parser call,
                                                ' and its text becomes the FY Start column.
                                                StatusFileParser.ParseStatusFile(tPath, df, DataoCUR)

                                                Dim f1 As New FileInfo(tPath & "\" & gs_file.General)
                                                Dim liCo As New ListViewItem(ci.CompanyName)
                                                liCo.SubItems.Add(tPath)
                                                liCo.SubItems.Add(df)

                                                ' With blt empty, the newest General write time
                                                ' wins, and the strictly-greater test keeps the
                                                ' earlier row on ties. For example, times T1 < T2 =
                                                ' T3 select index 1. Otherwise, the last row whose
                                                ' path equals blt ignoring case is selected.
                                                DateTime = f1.LastWriteTime
                                                If blt = String.Empty Then
                                                    If DateTime > odate Then
                                                        gs_sel = gs_ints
                                                        odate = DateTime
                                                    End If
                                                ElseIf blt.ToUpper = tPath.ToUpper Then
                                                    gs_sel = gs_ints
                                                End If
                                                ' "d" is the current culture's short date pattern.
                                                liCo.SubItems.Add(DateTime.ToString("d"))
                                                Me.CompanyList.Items.Add(liCo)
                                            End If
                                            rValue = nb.btClose
                                            nb = Nothing
                                            ci = Nothing
                                        Next
                                        key1.Close()
                                    End If
                                Next
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                ElseIf sUser.ToUpper = "NETWORK" Then
                    Try
                        ' The shared layout is one level deeper than the per-user one:
                        ' setup\Network\<network name>, with the folder paths as values.
                        Dim lname As String = "Software\Pegasus\Common\SystemSetup"
                        Dim key0 As Microsoft.Win32.RegistryKey
                        key0 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(lname, False)
                        If Not key0 Is Nothing Then
                            Dim SetupKeys() As String
                            Dim SetupKey As String
                            SetupKeys = key0.GetSubKeyNames
                            key0.Close()
                            For Each SetupKey In SetupKeys
                                Dim lvSI As String = lname & "\" & SetupKey & "\Network"
                                Dim key1 As Microsoft.Win32.RegistryKey
                                key1 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(lvSI, False)
                                If Not key1 Is Nothing Then
                                    Dim Networks() As String
                                    Dim NetworkName As String
                                    Networks = key1.GetSubKeyNames
                                    key1.Close()
                                    For Each NetworkName In Networks
                                        Dim lvNI As String = lvSI & "\" & NetworkName
                                        Dim key2 As Microsoft.Win32.RegistryKey
                                        key2 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(lvNI, False)
                                        If Not key2 Is Nothing Then
                                            Dim SystemSetups() As String
                                            Dim SystemSetup As String
                                            SystemSetups = key2.GetValueNames
                                            For Each SystemSetup In SystemSetups
                                                Dim nb As New Btrieve
                                                Dim ci As New CompanyInformation
                                                tPath = key2.GetValue(SystemSetup).ToString

                                                Dim finfo As FileInfo
                                                Try
                                                    finfo = New FileInfo(tPath)
                                                    tPath = finfo.FullName
                                                Catch
                                                    ' Leaves only the value loop of this network subkey.
                                                    ' Other networks and setups are still read.
                                                    Exit For
                                                End Try

                                                rValue = nb.btOpen((tPath & "\" & gs_file.CompanyInformation).ToString, 0)
                                                If rValue = 0 Then
                                                    ci.Initialize(nb.ThreadIndex)
                                                    gs_ints = gs_ints + 1
                                                    rValue = nb.btStepFirst(0)
                                                    DataoSY = String.Empty
                                                    StatusFileParser.ParseStatusFile(tPath, DataoSY, DataoNET)

                                                    Dim f1 As New FileInfo(tPath & "\" & gs_file.General)
                                                    Dim liCo As New ListViewItem(ci.CompanyName)
                                                    liCo.SubItems.Add(tPath)
                                                    liCo.SubItems.Add(DataoSY)

                                                    DateTime = f1.LastWriteTime
                                                    If blt = String.Empty Then
                                                        If DateTime > odate Then
                                                            gs_sel = gs_ints
                                                            odate = DateTime
                                                        End If
                                                    ElseIf blt.ToUpper = tPath.ToUpper Then
                                                        gs_sel = gs_ints
                                                    End If
                                                    liCo.SubItems.Add(DateTime.ToString("d"))
                                                    Me.CompanyList.Items.Add(liCo)
                                                End If
                                                rValue = nb.btClose
                                                nb = Nothing
                                                ci = Nothing
                                            Next
                                            key2.Close()
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    Catch ex As Exception

                    End Try
                End If
            Next
            Dim UserDataFiles() As String
            ' The search is not recursive, so only a UserData.ini lying directly in the home drive
            ' root is found.
            UserDataFiles = System.IO.Directory.GetFiles(Environment.GetEnvironmentVariable("HOMEDRIVE") & System.IO.Path.DirectorySeparatorChar, "UserData.ini")
            Dim p0 As String
            For Each p0 In UserDataFiles
                oIni = New IniFile(p0)
                ' Reads CompanyID0 to CompanyID9 in section SystemSetup and stops at the first
                ' empty entry. For example, if CompanyID2 is empty, CompanyID3 is never read even
                ' when set.
                For ii = 0 To 9
                    SI = oIni.ReadString("SystemSetup", "CompanyID" & ii, String.Empty)
                    If SI = String.Empty Then
                        Exit For
                    Else
                        Dim nb As New Btrieve
                        Dim ci As New CompanyInformation
                        ' Paths from the ini are used as written, without the FileInfo
                        ' normalisation applied to registry paths, so the blt comparison uses the
                        ' raw text.
                        rValue = nb.btOpen(SI & "\" & gs_file.CompanyInformation, 0)
                        If rValue = 0 Then
                            ci.Initialize(nb.ThreadIndex)
                            gs_ints = gs_ints + 1
                            rValue = nb.btStepFirst(0)
                            DataoSY = String.Empty
                            StatusFileParser.ParseStatusFile(SI, DataoSY, DataoINI)

                            Dim liCo As New ListViewItem(ci.CompanyName)
                            liCo.SubItems.Add(SI)
                            liCo.SubItems.Add(DataoSY)
                            Dim f1 As New FileInfo(SI & "\" & gs_file.General)

                            DateTime = f1.LastWriteTime
                            If blt = String.Empty Then
                                If DateTime > odate Then
                                    gs_sel = gs_ints
                                    odate = DateTime
                                End If
                            ElseIf blt.ToUpper = SI.ToUpper Then
                                gs_sel = gs_ints
                            End If
                            liCo.SubItems.Add(DateTime.ToString("d"))
                            Me.CompanyList.Items.Add(liCo)
                        End If
                        rValue = nb.btClose
                        nb = Nothing
                        ci = Nothing
                    End If
                Next
            Next

        End If
        Me.StatusLabel.Text = String.Empty

        With CompanyList
            ' gs_sel is always the index of a row added above, so it is in range. Selecting,
            ' scrolling and focusing make the preselection visible.
            If gs_sel >= 0 Then
                .Items(gs_sel).Selected = True
                .Items(gs_sel).EnsureVisible()
                .Select()
            End If
            gs_no_of_comps = .Items.Count
        End With
        ' Singular or plural wording depending on the row count.
        If gs_no_of_comps = 1 Then
            Me.CountLabel.Text = "There is 1 Alive Company in Registry"

        Else
            Me.CountLabel.Text = "There are " & gs_no_of_comps & " Alive Companies in Registry"
        End If
        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Copies only the first selected row, and Exit For stops after it. The name, path and FY start
    ''' columns go to bls, blt and blu, and blj gets bqc applied to the path of that folder's
    ''' CompanyInformation file.
    ''' </summary>
    Private Sub gs_FillGlobals()
        Dim coSelected As ListView.SelectedListViewItemCollection
        coSelected = CompanyList.SelectedItems
        For Each gsLI As ListViewItem In coSelected
            bls = gsLI.Text
            blt = gsLI.SubItems(1).Text
            blu = gsLI.SubItems(2).Text
            blj = bqc(blt & "\" & gs_file.CompanyInformation)
            Exit For            'just to be on the safe side
        Next
    End Sub
    ''' <summary>
    ''' Depth first: checks this directory's files, then recurses into each subdirectory. A
    ''' directory that cannot be listed throws from GetDirectories and is skipped, so the scan
    ''' carries on with the other drives.
    ''' </summary>
    Private Sub searchDirectory(ByVal srcDirectory As System.IO.DirectoryInfo)

        search_reallysearchDirectory(srcDirectory)
        If gs_break Then
            Exit Sub
        End If

        Dim ccNextDirectory As System.IO.DirectoryInfo
        Try
            For Each ccNextDirectory In srcDirectory.GetDirectories
                If gs_break Then
                    Exit Sub
                End If
                Try
                    searchDirectory(ccNextDirectory)
                Catch
                    Dim gs_res = Err.Number
                End Try
            Next
        Catch
            Dim gs_res = Err.Number
        End Try
    End Sub
    ''' <summary>
    ''' Treats a directory as a company folder when it holds three files: a non-empty
    ''' CompanyInformation, a non-empty General, and a UnitConversion of any size. A matching folder
    ''' is added as a highlighted row.
    ''' </summary>
    Private Sub search_reallysearchDirectory(ByVal srcDirectory As System.IO.DirectoryInfo)
        Dim gs_check As Short
        Dim x As Integer
        Dim nb As Btrieve
        Dim ci As CompanyInformation
        Dim rValue As Integer
        Dim th As String
        Dim cc_Date As Date
        Dim cc_dir_path As String
        Dim dummy As Double
        Dim cc_FileInfo As System.IO.FileInfo

        Try
            cc_dir_path = String.Empty
            gs_check = 0
            cc_dir_path = srcDirectory.FullName
            ' Listed paths are skipped here, but searchDirectory still descends into their
            ' subdirectories.
            For x = 1 To gs_no_driveletters
                If gs_DrivesToSearch(x).ToUpper = cc_dir_path.ToUpper Then
                    Exit Sub
                End If
            Next
            ' DoEvents repaints the status text and lets a stop click set gs_break.
            Me.StatusLabel.Text = "Searching     " & cc_dir_path
            Application.DoEvents()
            Dim cc_getFiles() As System.IO.FileInfo
            cc_getFiles = srcDirectory.GetFiles
            Dim i2 As Integer
            For i2 = 0 To cc_getFiles.Length - 1
                Dim cc_file2 As System.IO.FileInfo
                cc_file2 = cc_getFiles(i2)
                If gs_break Then
                    Exit Sub
                End If
                Try
                    ' Names are upper-cased before comparison. Each match adds one to gs_check,
                    ' and each name occurs at most once per directory. For example, if
                    ' CompanyInformation is non-empty, General is empty and UnitConversion is
                    ' present, gs_check reaches 2 and the folder is not taken.
                    If Len(cc_file2.Name) >= 11 Then
                        If cc_file2.Name.ToUpper = gs_file.CompanyInformation Then
                            If Not cc_file2.Length = 0 Then
                                gs_check = gs_check + 1
                            End If
                        ElseIf cc_file2.Name.ToUpper = gs_file.General Then
                            If Not cc_file2.Length = 0 Then
                                gs_check = gs_check + 1
                            End If
                        ElseIf cc_file2.Name.ToUpper = gs_file.UnitConversion Then
                            gs_check = gs_check + 1
                        End If
                    Else
                        ' A 10-character name equal to Ruleno is deleted. If the delete fails, a
                        ' message box asks for manual removal and the scan goes on.
                        If Len(cc_file2.Name) = 10 Then
                            If cc_file2.Name.ToUpper = gs_file.Ruleno Then
                                Try
                                    cc_file2.Delete()
                                Catch

                                    MsgBox("Unwanted file (" & srcDirectory.FullName & ") on Overwrite Path cannot be deleted. Please delete manually")

                                End Try
                            End If
                        End If
                    End If
                    ' Once all three files are seen, the remaining files are not examined.
                    If gs_check = 3 Then
                        Exit For
                    End If
                Catch
                End Try
            Next
            If gs_check = 3 Then

                th = String.Empty
                nb = New Btrieve
                ci = New CompanyInformation
                ' The same open, Initialize and StepFirst sequence as in gs_loadCoList supplies
                ' the company name for the row.
                rValue = nb.btOpen(cc_dir_path & "\" & gs_file.CompanyInformation, 0)
                If rValue = 0 Then
                    ci.Initialize(nb.ThreadIndex)
                    rValue = nb.btStepFirst(0)

                    StatusFileParser.ParseStatusFile(cc_dir_path, th, dummy)
                    cc_FileInfo = New System.IO.FileInfo(cc_dir_path & "\" & gs_file.General)

                    Dim liCo As New ListViewItem(ci.CompanyName)
                    liCo.SubItems.Add(cc_dir_path)
                    liCo.SubItems.Add(th)
                    ' Blue text on light yellow distinguishes scan finds from rows loaded out of
                    ' the registry or ini.
                    liCo.ForeColor = Drawing.Color.Blue
                    liCo.BackColor = Drawing.Color.LightYellow
                    cc_Date = cc_FileInfo.LastWriteTime
                    liCo.SubItems.Add(cc_Date.ToString("d"))
                    Me.CompanyList.Items.Add(liCo)
                    ' Raising no_search keeps ScanButton disabled after the scan and sets the hint
                    ' wording: one find says "A Company", more give the count.
                    no_search = no_search + 1
                    With Me.CompanyList
                        x = .Items.Count
                        ' Focuses and scrolls to the newest row.
                        liCo.Focused = True
                        liCo.EnsureVisible()
                        .Select()
                    End With
                    If no_search = 1 Then
                        Me.HintLabel.Text = "A Company has been found."
                    Else
                        Me.HintLabel.Text = "There are " & no_search & " Companies found."
                    End If
                End If
                Application.DoEvents()
                rValue = nb.btClose
                nb = Nothing
                ci = Nothing
                ' Appends to the path trail started in searchDrives.
                gs_res = gs_res & ">>" & cc_dir_path
            End If
        Catch
            ' Any exception ends this directory's check silently, and searchDirectory then
            ' continues with its subdirectories.
            If Err.Number = 5 Then
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Wired to b_CI. It acts only when b_Search reads "Search", so the click is ignored while a
    ''' scan runs. It sets bob, returns Cancel and closes, and FormClosing still copies the
    ''' selection to the globals.
    ''' </summary>
    Private Sub b_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_CI.Click
        If b_Search.Text = "Search" Then
            bob = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub


End Class
