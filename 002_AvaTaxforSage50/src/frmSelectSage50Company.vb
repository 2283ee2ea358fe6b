' Lets the user pick a company data folder by browsing drives and directories, and returns the
' choice through properties and shared global variables. Load fills the drive list. If the caller
' gave no starting path, Load takes one from the registry's open history, and selecting the
' matching drive rebuilds the directory tree and walks it down to that path. Tree nodes load their
' subfolders on first expansion. Each expansion or user selection refills the company list with
' those subfolders of the current folder that hold the three company files. Clicking,
' double-clicking or OK copies the chosen row into gblCompanyPath, gblCompanyName,
' gblCompanyVersion and the matching fields, while Cancel clears them and sets
' gblSelectCompanyCancelled.
Option Strict On
Option Explicit On
Imports System.IO
Imports Microsoft.Win32
Imports PawCom2.PublicDefinitions

Public Class frmSelectSage50Company

    ''' <summary>
    ''' Set by the drive handler to True when the starting path itself holds the three company
    ''' files; it then supplies the folder name to preselect rather than the folder to list, and
    ''' decides whether the list or the tree gets focus.
    ''' </summary>
    Private IsCompanyPath As Boolean = False
    ''' <summary>
    ''' While True, tvDirectories_AfterSelect ignores selections made by code during the first drive
    ''' fill from Load.
    ''' </summary>
    Dim Loading As Boolean
    Private mCancelled As Boolean
    Private mCompany As String = ""
    ''' <summary>
    ''' Subfolder name that GetCompanies marks as selected when it lists it.
    ''' </summary>
    Private mCompanyFolderName As String = ""
    ''' <summary>
    ''' Folder whose subfolders GetCompanies scans for companies.
    ''' </summary>
    Private mCompanyFolderPath As String = ""
    ''' <summary>
    ''' Drive root as shown in the drive list, e.g. "C:\"; also used to strip the doubled separator
    ''' that TreeNode.FullPath puts after the root.
    ''' </summary>
    Private mDrive As String = ""
    ''' <summary>
    ''' mLeft and mTop both zero means FormLocation was not called, so the default position is kept.
    ''' </summary>
    Private mLeft As Integer = 0
    Private mCompanyPath As String = ""
    Private mTop As Integer = 0
    Private mVersion As String = ""
    Private ptf As New PawCom2.PublicDefinitions.ptf
    ''' <summary>
    ''' The drive list must be filled before a drive is chosen, because setting
    ''' cbDrives.SelectedItem runs cbDrives_SelectedIndexChanged, which builds the tree and walks it
    ''' to mCompanyPath.
    ''' </summary>
    Private Sub frmSelectSage50Company_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim drv As DriveInfo
        Dim drvx As DriveInfo
        Dim lStr As String

        Loading = True
        Me.Cursor = Cursors.WaitCursor
        mCancelled = False
        gblSelectCompanyCancelled = False

        If mLeft <> 0 OrElse mTop <> 0 Then
            Me.Left = mLeft
            Me.Top = mTop
        End If

        For Each drv In DriveInfo.GetDrives
            drvx = drv
            With drvx
                If .IsReady() AndAlso (.DriveType = DriveType.Fixed OrElse .DriveType = DriveType.Network) Then
                    If mDrive = "" Then mDrive = .Name
                    ' Later code takes the item text before the two spaces as the drive root,
                    ' e.g. "C:\" or "/", so the name must come first.
                    cbDrives.Items.Add(.Name & "  " & .VolumeLabel)
                End If
            End With
        Next

        ' A path from the CompanyPath setter is kept as given; only a registry path has its
        ' trailing backslash removed here.
        If mCompanyPath = "" Then
            lStr = GetPath()
            If lStr <> "" Then
                mCompanyPath = IO.Path.GetFullPath(lStr)
            End If
            If mCompanyPath.EndsWith("\") Then
                mCompanyPath = mCompanyPath.Substring(0, mCompanyPath.Length - 1)
            End If
        End If

        ' The first three characters are taken as the drive root, e.g. "D:\Data\ACME" gives "D:\";
        ' shorter or empty paths fall back to "C:\".
        If mCompanyPath.Length >= 3 Then
            mDrive = mCompanyPath.Substring(0, 3)
        Else
            mDrive = "C:\"
        End If
        ' Errors in the matching loop, such as an item with no two-space separator, are skipped
        ' instead of raised.
        On Error Resume Next
        For Each lStr In cbDrives.Items
            If lStr.Substring(0, lStr.IndexOf("  ")).ToUpper = mDrive.ToUpper Then
                tbPath.Text = mCompanyPath
                ' Selecting the item builds the tree while Loading is still True; if no drive
                ' matches, no tree is built and the list stays empty.
                cbDrives.SelectedItem = lStr
                Exit For
            End If
        Next
        Loading = False
        If IsCompanyPath Then
            lvCompanies.Focus()
        Else
            tvDirectories.Focus()
        End If
        Me.Cursor = Cursors.Default
    End Sub
    Public ReadOnly Property Cancelled() As Boolean
        Get
            ' This reads the shared gblSelectCompanyCancelled, which btnCancel_Click sets and the
            ' Load handler sets back to False.
            Cancelled = gblSelectCompanyCancelled
        End Get
    End Property
    Public Property CompanyName() As String
        Get
            CompanyName = mCompany
        End Get
        Set(ByVal value As String)
            mCompany = value
        End Set
    End Property
    Public Property CompanyPath() As String
        Get
            CompanyPath = mCompanyPath
        End Get
        Set(ByVal value As String)
            ' The value gets a trailing separator, then passes through GetLongPath, then has
            ' forward slashes turned into backslashes, in that order.
            mCompanyPath = value
            If Not mCompanyPath.EndsWith("\") AndAlso Not mCompanyPath.EndsWith("/") Then
                mCompanyPath += "\"
            End If
            mCompanyPath = GetLongPath(mCompanyPath)
            mCompanyPath = mCompanyPath.Replace("/", "\")
        End Set
    End Property
    Public Property CompanyVersion() As String
        Get
            CompanyVersion = mVersion
        End Get
        Set(ByVal value As String)
            mVersion = value
        End Set
    End Property
    Public WriteOnly Property FormIcon() As String
        Set(value As String)
            ' The icon is read from an embedded resource named by value, looked up relative to
            ' this form's type.
            Me.Icon = New System.Drawing.Icon(Me.GetType, value)
        End Set
    End Property
    ''' <summary>
    ''' Stores a screen position offset from the given window's rectangle; Load applies it only if
    ''' this runs before the form loads.
    ''' </summary>
    Public Sub FormLocation(ByVal hWnd As IntPtr, ByVal Left As Integer, ByVal Top As Integer)
        Dim Rect As Rectangle
        GetWindowRect(hWnd, Rect)
        mLeft = Rect.Left + Left
        mTop = Rect.Top + Top
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Path, name and version are cleared so the getters return empty strings after a cancel.
        gblSelectCompanyCancelled = True
        mCompanyPath = ""
        mCompany = ""
        mVersion = ""
        Me.Close()
    End Sub

    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        Dim frmSelect As frmSelectPeachtreeDatabase
        Dim savePath As String
        Dim saveCompany As String

        frmSelect = New frmSelectPeachtreeDatabase
        ' The current path and company are kept so a cancelled search leaves this form's selection
        ' as it was.
        savePath = mCompanyPath
        saveCompany = mCompany
        frmSelect.ShowDialog()
        If frmSelect.DialogResult = DialogResult.Cancel Then
            mCompanyPath = savePath
            mCompany = saveCompany
            If IsCompanyPath Then
                lvCompanies.Focus()
            Else
                tvDirectories.Focus()
            End If
        ElseIf frmSelect.DialogResult = DialogResult.OK Then
            ' On OK the selection is taken from the shared globals and this form closes at once;
            ' any other result leaves the state unchanged.
            mCompanyPath = gblCompanyPath
            mCompany = gblCompanyName
            mVersion = gblCompanyVersion
            Me.Close()
        End If
        frmSelect.Close()
        frmSelect.Dispose()
        frmSelect = Nothing
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        UpdateSelectedCompany()
        Me.Close()
    End Sub
    Private Sub cbDrives_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbDrives.SelectedIndexChanged
        Dim dir As DirectoryInfo
        Dim node As TreeNode
        Dim nodePath As TreeNode
        Dim nodeFound As Boolean
        Dim outer As String() = Nothing
        Dim cnt As Integer = 0
        Dim cnt2 As Integer
        mDrive = cbDrives.SelectedItem.ToString
        ' The drive root is the item text before the two spaces, e.g. "C:\  System" gives "C:\".
        mDrive = mDrive.Substring(0, mDrive.IndexOf("  "))
        dir = New DirectoryInfo(mDrive)
        node = New TreeNode(mDrive)
        Me.Cursor = Cursors.WaitCursor
        ' The tree is rebuilt from the root with one level of subfolders; deeper levels are filled
        ' by BeforeExpand.
        tvDirectories.Nodes.Clear()
        tvDirectories.Nodes.Add(node)
        Fill(dir, node)
        tvDirectories.Nodes(0).FirstNode.EnsureVisible()
        ' IsCompanyPath is True only when all three files exist directly in mCompanyPath, tested
        ' before the walk below rewrites mCompanyPath.
        If System.IO.File.Exists(mCompanyPath & "\" & ptf.CompanyInformation) = True And System.IO.File.Exists(mCompanyPath & "\" & ptf.General) = True And System.IO.File.Exists(mCompanyPath & "\version.txt") = True Then
            IsCompanyPath = True
            ' A ~PVSW~.LOC file in that folder is removed, and any failure to delete it is
            ' ignored.
            If System.IO.File.Exists(mCompanyPath & "\~PVSW~.LOC") = True Then
                Try
                    System.IO.File.Delete(mCompanyPath & "\~PVSW~.LOC")
                Catch ex As Exception

                End Try
            End If
        Else
            IsCompanyPath = False
        End If
        'Begin looking for companypath parents or the companypath itself beneath 
        'the starting drive directory ie c:\
        outer = mCompanyPath.Split(CChar("\"))
        cnt = 1
        nodePath = node
        cnt2 = outer.Length
        ' A trailing separator yields an empty last part, which is left out of the count.
        If mCompanyPath.EndsWith("\") Then
            cnt2 -= 1
        End If
        For Each pathPart As String In outer
            'Find string portion of comPath that matches leftmost directory node
            If cnt = 1 Then
                ' The first part plus "\" must equal the shown drive root; for "D:" against "C:\"
                ' the root is selected and the list is not refreshed.
                If pathPart.ToUpper & "\" <> mDrive.ToUpper Then
                    'Drive name doesn't match currently displayed drive
                    tvDirectories.SelectedNode = node
                    Exit For
                End If
            Else
                nodeFound = False
                For Each tnode As TreeNode In nodePath.Nodes
                    ' The match ignores case, so a path segment whose case differs from the
                    ' directory name still matches it.
                    If String.Equals(tnode.Text, pathPart, StringComparison.OrdinalIgnoreCase) Then
                        nodePath = tnode
                        ' mCompanyPath follows the walk as node paths; outer was split beforehand,
                        ' so the loop is not affected.
                        mCompanyPath = nodePath.FullPath
                        If cnt < cnt2 Then
                            ' Expanding raises BeforeExpand, which loads this folder's children so
                            ' the next part can be matched, and also refreshes the company list.
                            nodePath.Expand()
                            nodePath.FirstNode.EnsureVisible()
                        End If
                        nodeFound = True
                        Exit For
                    End If
                Next
                ' The walk stops at the first part with no matching folder, and the walk itself
                ' then does not refresh the list.
                If nodeFound = False Then
                    'No match found so exit out
                    Exit For
                Else
                    'Otherwise insure node remains visible
                    tvDirectories.SelectedNode = nodePath
                End If
            End If
            ' In the example, "Company" at cnt 3 becomes the folder to list; at cnt 4 "ACME" is
            ' the folder name to preselect when it is a company, otherwise it becomes the folder
            ' to list.
            If cnt = cnt2 - 1 Then
                mCompanyFolderPath = nodePath.FullPath
            ElseIf cnt = cnt2 Then
                tbPath.Text = nodePath.FullPath
                If IsCompanyPath Then
                    mCompanyFolderName = pathPart
                Else
                    mCompanyFolderPath = nodePath.FullPath
                End If
                GetCompanies()
                Exit For
            End If
            cnt += 1
        Next
        Me.Cursor = Cursors.Default
        Loading = False
    End Sub

    Private Sub frmSelectSage50Company_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If IsCompanyPath Then
            lvCompanies.Focus()
        Else
            tvDirectories.Focus()
        End If
    End Sub

    Private Sub lvCompanies_Click(sender As Object, e As EventArgs) Handles lvCompanies.Click
        ' The path box shows the selected row's path, or empty text when nothing is selected.
        UpdateSelectedCompany()
        tbPath.Text = gblCompanyPath
    End Sub

    Private Sub lvCompanies_DoubleClick(sender As Object, e As EventArgs) Handles lvCompanies.DoubleClick
        ' Double-click accepts the row and closes, the same as OK.
        UpdateSelectedCompany()
        Me.Close()
    End Sub
    Private Sub tvDirectories_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvDirectories.AfterSelect
        ' Selections by code while Loading is True must not refill the list before the walk
        ' finishes.
        If Loading Then Exit Sub
        ' The drive root already ends in a separator, so the one FullPath adds after it is dropped.
        tbPath.Text = e.Node.FullPath.Replace(mDrive & "\", mDrive)
        mCompanyFolderPath = tbPath.Text
        GetCompanies()
    End Sub
    Private Sub tvDirectories_BeforeExpand(sender As Object, e As TreeViewCancelEventArgs) Handles tvDirectories.BeforeExpand
        ' The "*" placeholder from Fill marks a node whose subfolders are not yet loaded; removing
        ' it means the load happens once per node.
        If e.Node.Nodes.Count > 0 AndAlso e.Node.FirstNode.Text = "*" Then
            e.Node.FirstNode.Remove()
            Dim dir As New DirectoryInfo(e.Node.FullPath.Replace(mDrive & "\", mDrive))
            Fill(dir, e.Node)
            mCompanyFolderPath = dir.FullName
            GetCompanies()
        End If
    End Sub
    ''' <summary>
    ''' Each subfolder gets a "*" child so the tree shows an expander before its contents are read;
    ''' an exception stops the listing but keeps the nodes already added.
    ''' </summary>
    Private Sub Fill(Dir As DirectoryInfo, DirNode As TreeNode)
        Try
            For Each info As DirectoryInfo In Dir.GetDirectories()
                Dim node As New TreeNode(info.Name)
                DirNode.Nodes.Add(node)
                node.Nodes.Add("*")
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Lists each subfolder of mCompanyFolderPath that looks like a company, one row per folder; a
    ''' folder that raises an error is skipped.
    ''' </summary>
    Private Sub GetCompanies()
        Dim fCount As Integer = 0
        Me.Cursor = Cursors.WaitCursor
        With lvCompanies
            .Items.Clear()
            .View = View.Details
            Dim di As New DirectoryInfo(mCompanyFolderPath)
            ' Starts empty so an unreadable folder gives an empty list rather than an error.
            Dim dirs As DirectoryInfo() = New DirectoryInfo() {}
            Try
                dirs = di.GetDirectories
            Catch ex As Exception
            End Try
            For Each dir As DirectoryInfo In dirs
                fCount = 0
                Try
                    For Each fileI As FileInfo In dir.GetFiles
                        Try
                            ' All three names are 11 characters long, so shorter names are passed
                            ' over early.
                            If Len(fileI.Name) >= 11 Then
                                If fileI.Name.ToUpper = "COMPANY.DAT" Then
                                    ' The two .DAT files count only when non-empty; VERSION.TXT
                                    ' counts at any size.
                                    If fileI.Length > 0 Then
                                        fCount = fCount + 1
                                    End If
                                ElseIf fileI.Name.ToUpper = "GENERAL.DAT" Then
                                    If fileI.Length > 0 Then
                                        fCount = fCount + 1
                                    End If
                                ElseIf fileI.Name.ToUpper = "VERSION.TXT" Then
                                    fCount = fCount + 1
                                End If
                            End If
                            If fCount = 3 Then Exit For
                        Catch ex As Exception
                        End Try
                    Next
                    If fCount = 3 Then
                        Dim btr As New PawCom2.Btrieve
                        Dim compinfo2 As New PawCom2.CompanyInformation
                        ' Only a return of 0 adds the row; otherwise the folder is left out of the
                        ' list.
                        If btr.btOpen(dir.FullName & "\" & ptf.CompanyInformation, -2) = 0 Then
                            Dim psVersion As String = ""
                            Dim pdPT_Version As Double = 0
                            compinfo2.Initialize(btr.ThreadIndex)
                            btr.btStepFirst(0)
                            ' Column order is path, company name, version, last write time;
                            ' UpdateSelectedCompany reads sub-items 1 and 2.
                            Dim lItem As New ListViewItem(dir.FullName)
                            lItem.SubItems.Add(compinfo2.CompanyName)
                            VersionInfo(dir.FullName, psVersion, pdPT_Version)
                            lItem.SubItems.Add(psVersion)
                            Dim It As FileInfo = New IO.FileInfo(dir.FullName & "\" & ptf.General)
                            Dim dt As Date = It.LastWriteTime()
                            ' The date is the last write time of the file named by ptf.General,
                            ' e.g. "03/07/24 14:05:09".
                            lItem.SubItems.Add(dt.ToString("MM/dd/yy HH:mm:ss"))
                            If dir.Name.ToUpper = mCompanyFolderName.ToUpper Then
                                lItem.Selected = True
                            End If
                            .Items.Add(lItem)
                            compinfo2 = Nothing
                            btr.btClose()
                            ' This runs after the row is added, so UpdateSelectedCompany reads the
                            ' new selection into the globals.
                            If dir.Name.ToUpper = mCompanyFolderName.ToUpper Then
                                UpdateSelectedCompany()
                            End If
                        End If
                        btr = Nothing
                    End If
                Catch ex As Exception

                End Try
            Next
        End With
        ' Selecting the first row here does not update the globals; that waits for a click,
        ' double-click or OK.
        If lvCompanies.Items.Count > 0 AndAlso lvCompanies.SelectedItems.Count = 0 Then lvCompanies.Items(0).Selected = True
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Returns the parent folder of a path recorded in the current user's Peachtree open history,
    ''' or "" when the key or any value is missing.
    ''' </summary>
    Private Function GetPath() As String
        ' Get the subkeys within the CurrentUser section of the registry.
        Dim baseKey As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Peachtree")
        If baseKey Is Nothing Then Return ""
        Dim subKeyNames As String() = baseKey.GetSubKeyNames
        Dim findKey As String = ""
        Dim searchKey As String

        ' Reassigning subKeyNames inside does not disturb this loop, which already holds the first
        ' array.
        For Each lStr As String In subKeyNames
            If lStr = "Version" Then
                Try
                    searchKey = "Software\Peachtree\Version"
                    Dim regSubKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(searchKey)
                    If regSubKey IsNot Nothing Then
                        subKeyNames = regSubKey.GetSubKeyNames
                        For Each lStr2 As String In subKeyNames
                            searchKey = "Software\Peachtree\Version\" & lStr2 & "\Open History"
                            Dim regSubKey2 As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(searchKey)
                            If regSubKey2 IsNot Nothing Then
                                subKeyNames = regSubKey2.GetSubKeyNames
                                For Each lStr3 As String In subKeyNames
                                    searchKey = "Software\Peachtree\Version\" & lStr2 & "\Open History\" & lStr3
                                    Dim regSubKey3 As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(searchKey)
                                    If regSubKey3 IsNot Nothing Then
                                        Dim regValNames As String() = regSubKey3.GetValueNames()

                                        ' Only the first value of each history key is read, and
                                        ' each later key overwrites findKey, so the last key
                                        ' visited wins.
                                        For Each valName As String In regValNames
                                            Dim lVal As String = regSubKey3.GetValue(valName).ToString
                                            Dim idx As Integer
                                            idx = lVal.LastIndexOf("\"c)
                                            ' Text after the last backslash is dropped, e.g.
                                            ' "C:\A\B" gives "C:\A"; a value whose only backslash
                                            ' is at the start, or that has none, is ignored.
                                            If idx > 0 Then
                                                findKey = lVal.Remove(idx)
                                            End If
                                            Exit For
                                        Next
                                        regSubKey3.Close()
                                    End If
                                Next
                                regSubKey2.Close()
                            End If

                        Next
                        regSubKey.Close()
                    End If
                Catch ex As Exception

                End Try
            End If
        Next
        baseKey.Close()
        Return findKey
    End Function
    ''' <summary>
    ''' Copies the selected row into the globals and fields; with nothing selected all three globals
    ''' are left empty, and with several selected the last one wins.
    ''' </summary>
    Private Sub UpdateSelectedCompany()
        Dim itemc As ListView.SelectedListViewItemCollection = lvCompanies.SelectedItems
        gblCompanyName = ""
        gblCompanyPath = ""
        gblCompanyVersion = ""
        For Each itm As ListViewItem In itemc
            gblCompanyPath = itm.Text
            gblCompanyName = itm.SubItems(1).Text
            gblCompanyVersion = itm.SubItems(2).Text
            mCompanyPath = gblCompanyPath
            mCompany = gblCompanyName
            mVersion = gblCompanyVersion
            ' PTVersion is derived from the company information file of the chosen folder.
            PTVersion = PeachtreeVersion(gblCompanyPath & "\" & ptf.CompanyInformation)
        Next
    End Sub
End Class
