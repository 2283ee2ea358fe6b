' Lets a user pick a job, phase or cost code from a three-level tree built from Btrieve files when
' the form loads. The caller sets the data path, screen position and inactive filter through the
' setters before showing the form, then reads the chosen indexes and the cancel flag afterwards.
' PopulateTreeData opens the job, cost code, phase and customer files, steps through them and tags
' each node with its record indexes joined by "|". OK or a double-click parses the selected node's
' tag back into the job, phase and cost index fields, while Cancel only sets the flag.
Partial Friend Class JobTreeForm

    ' Variables
    Private DBInfo As New PublicDefinitions.BtrieveStatus

    ''' <summary>
    ''' Supplies the file names appended to the data path when the four files are opened.
    ''' </summary>
    Private Files As New PublicDefinitions.DataFileNames

    ''' <summary>
    ''' Holds the chosen job index; 0 is what the form stores when no node, or a node without a tag,
    ''' is selected.
    ''' </summary>
    Private FoundRecord_Job As Integer = 0                                                 ' Initialize position to the top

    Private FoundRecord_Phase As Integer = 0

    Private FoundRecord_Cost As Integer = 0

    ''' <summary>
    ''' When True, inactive jobs, phases and cost codes are all left out of the tree.
    ''' </summary>
    Private Is_ExcludeInactiveJobs As Boolean = False                                                ' Initialize to "NO".

    Private int_XLocation As Integer = 0
    Private int_YLocation As Integer = 0

    ''' <summary>
    ''' Set only by the Cancel button, so closing through OK or a double-click leaves it False.
    ''' </summary>
    Private bln_Canceled As Boolean = False
    ''' <summary>
    ''' Prefixed directly to each data file name with no separator added, so any trailing path
    ''' separator must be part of this value.
    ''' </summary>
    Private str_ApplicationLocation As String = String.Empty

    Public Function GetCancelled() As Boolean
        GetCancelled = bln_Canceled
    End Function

    ' Configuration
    Public Function GetDataPath() As String
        GetDataPath = str_ApplicationLocation
    End Function

    Public Sub SetDataPath(ByVal value As String)
        str_ApplicationLocation = value
    End Sub

    Public Function GetCostIndex() As Integer
        Return FoundRecord_Cost
    End Function

    Public Sub SetCostIndex(ByVal value As Integer)
        FoundRecord_Cost = value
    End Sub

    Public Function GetExcludeInactive() As Boolean
        Return Is_ExcludeInactiveJobs
    End Function

    Public Sub SetExcludeInactive(ByVal value As Boolean)
        Is_ExcludeInactiveJobs = value
    End Sub

    ' Found Record Number for the Job
    Public Function GetJobIndex() As Integer
        Return FoundRecord_Job
    End Function

    Public Sub SetJobIndex(ByVal value As Integer)
        FoundRecord_Job = value
    End Sub

    ' Where the current position of the form on the screen.
    Public Sub SetLocation(ByVal Int_XPos As Integer, ByVal Int_Ypos As Integer)

        Try

            int_XLocation = Int_XPos
            int_YLocation = Int_Ypos

            ' Moves the form at once and keeps the coordinates so Form_Load and the end of
            ' PopulateTreeData apply the same position again.
            Me.Location = New Point(int_XLocation, int_YLocation)

        Catch ex As Exception
            ' Any failure is raised again as a VB error numbered vbObjectError + 1, with the
            ' passed coordinates in its description.
            Err.Raise(vbObjectError + 1, , "Addendum Picklist: Set Window Position Failed, Passed: " & Int_XPos & ", " & Int_Ypos & " Error: " & ex.Message)
        End Try

    End Sub

    Public Function GetPhaseIndex() As Integer
        Return FoundRecord_Phase
    End Function

    Public Sub SetPhaseIndex(ByVal value As Integer)
        FoundRecord_Phase = value
    End Sub

    ' Subroutine to run on Load to position the window.
    Private Sub Form_Load(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Applies the stored position before filling the tree, which raises an error if a data
        ' file fails to open.
        Me.Location = New Point(int_XLocation, int_YLocation)

        ' Populate the Tree with the data.
        Call PopulateTreeData()

    End Sub

    ''' <summary>
    ''' Phases and cost codes are each stepped from their first record to their last with no link to
    ''' the current job or phase, so every listed job that uses phases gets the same phase list, and
    ''' every such phase that uses cost codes gets the same full cost list.
    ''' </summary>
    Private Sub PopulateTreeData()

        Dim btrv_Job As New Btrieve
        Dim btrv_Phase As New Btrieve
        Dim btrv_CostID As New Btrieve
        Dim btrv_Customer As New Btrieve

        Dim btrv_Job_Opened As Boolean
        Dim Int_Level1 As Integer
        Dim Str_Error As String

        Dim btrv_CostID_Data As Cost
        Dim btrv_Customer_Data As Customers
        Dim btrv_Job_Data As New JobData
        Dim btrv_Phase_Data As New Phase
        btrv_CostID_Data = New Cost
        btrv_Customer_Data = New Customers

        Str_Error = String.Empty
        Int_Level1 = 0
        Dim Int_Level2 As Integer = 0
        Dim Str_ListText As String = String.Empty

        ' Clear the tree data.
        Me.TreeView_JobData.Nodes.Clear()
        btrv_Job_Opened = False

        ' Each open runs only if the one before returned OK, so Str_Error names the first file
        ' that failed together with its status.
        Dim HomeStatus As Short = btrv_Job.btOpen(str_ApplicationLocation & Files.Job, 0)
        If HomeStatus = DBInfo.OK Then
            HomeStatus = btrv_CostID.btOpen(str_ApplicationLocation & Files.CostCode, 0)
            If HomeStatus = DBInfo.OK Then
                HomeStatus = btrv_Phase.btOpen(str_ApplicationLocation & Files.PhaseCode, 0)
                If HomeStatus = DBInfo.OK Then
                    HomeStatus = btrv_Customer.btOpen(str_ApplicationLocation & Files.Customer, 0)
                    If HomeStatus = DBInfo.OK Then
                        btrv_Job_Opened = True
                    Else
                        Str_Error = "Opening " & str_ApplicationLocation & Files.Customer & ". Status " & HomeStatus
                    End If
                Else
                    Str_Error = "Opening " & str_ApplicationLocation & Files.PhaseCode & ". Status " & HomeStatus
                End If
            Else
                Str_Error = "Opening " & str_ApplicationLocation & Files.CostCode & ". Status " & HomeStatus
            End If
        Else
            Str_Error = "Opening " & str_ApplicationLocation & Files.Job & ". Status " & HomeStatus
        End If
        ' **************************
        ' * Job level Information. *
        ' **************************

        ' If the Job file is open, populate the Job level information from the Job file.
        If btrv_Job_Opened = False Then
            ' On failure the handles are closed and released and all three selection indexes reset
            ' to 0 before raising, so a caller that catches the error sees no selection.
            btrv_Job.btClose()
            btrv_Phase.btClose()
            btrv_CostID.btClose()
            btrv_Customer.btClose()

            btrv_Job = Nothing
            btrv_Phase = Nothing
            btrv_CostID = Nothing
            btrv_Customer = Nothing

            FoundRecord_Job = 0
            FoundRecord_Phase = 0
            FoundRecord_Cost = 0
            Err.Raise(vbObjectError + 1, "Addendum Picklist Termplate", Str_Error)
            Exit Sub
        End If

        ' Initialize the Btrieve record buffers.
        btrv_Job_Data.Initialize(btrv_Job.ThreadIndex)
        ' These record objects, like the job one above, are initialized with their file's
        ' ThreadIndex before any step; the loops below read fields from them right after each step
        ' or get call.
        btrv_Phase_Data.Initialize(btrv_Phase.ThreadIndex)
        btrv_CostID_Data.Initialize(btrv_CostID.ThreadIndex)
        btrv_Customer_Data.Initialize(btrv_Customer.ThreadIndex)

        ' HomeStatus is shared by every loop and lookup; each loop runs until a call returns
        ' anything other than OK, and the job loop still works after the inner loops leave it
        ' non-OK because the step at its bottom overwrites it first.
        HomeStatus = btrv_Job.btStepFirst(0)
        Int_Level1 = 0
        Do While HomeStatus = DBInfo.OK
            ' Filtering check for inactive jobs.
            If Not (GetExcludeInactive() And btrv_Job_Data.Inactive) Then
                ' Counts only jobs that pass the filter (a job is skipped when exclusion is on and
                ' it is inactive), so Int_Level1 - 1 is the index of the job node just added even
                ' after skipped jobs.
                Int_Level1 = Int_Level1 + 1
                Dim newnode As New TreeNode
                ' Set the row tag to the row index.
                newnode.Tag = btrv_Job_Data.Index
                ' Fixed-width columns: the ID is padded to 21 characters and the description to
                ' 31, so the customer ID starts at character 53; PadRight never truncates, so a
                ' longer value pushes later columns right.
                Str_ListText = btrv_Job_Data.JobID.PadRight(21) & btrv_Job_Data.JobDescription.PadRight(31)
                ' A customer index of 0 skips the lookup, and a failed lookup just leaves the
                ' customer column off the row.
                If btrv_Job_Data.CustomerIndex <> 0 Then
                    ' Look up the customer by its index.
                    btrv_Customer.SetKeyInt32(btrv_Job_Data.CustomerIndex, 0)
                    ' Try to Get the equal record.
                    HomeStatus = btrv_Customer.btGetEqual(1, 0)
                    If HomeStatus = DBInfo.OK Then
                        Str_ListText = Str_ListText & btrv_Customer_Data.CustomerID
                    End If
                End If
                ' Set the text for the data row.
                newnode.Text = Str_ListText
                Me.TreeView_JobData.Nodes.Add(newnode)
                newnode = Nothing
                If btrv_Job_Data.UsePhases Then
                    ' Step to the first phase code.
                    HomeStatus = btrv_Phase.btStepFirst(0)
                    ' Restarted for each job so Int_Level2 - 1 addresses the phase node just added
                    ' under the current job.
                    Int_Level2 = 0
                    Do While HomeStatus = DBInfo.OK
                        ' Filtering check for inactive phases.
                        If Not (GetExcludeInactive() And btrv_Phase_Data.Inactive) Then
                            Int_Level2 = Int_Level2 + 1
                            ' Phase tags hold two values, for example "12|5" for job index 12 and
                            ' phase index 5, while job tags hold the job index alone.
                            Dim newphasenode As New TreeNode
                            ' Set the node tag to multiple values. JOB_DATA.index, PHASECD.Index
                            newphasenode.Tag = btrv_Job_Data.Index & "|" & btrv_Phase_Data.Index
                            newphasenode.Text = btrv_Phase_Data.PhaseID.PadRight(21) & btrv_Phase_Data.Description
                            ' Int_Level1 - 1 points at the current job's node because only added
                            ' jobs advance the counter.
                            Me.TreeView_JobData.Nodes(Int_Level1 - 1).Nodes.Add(newphasenode)
                            newphasenode = Nothing
                            If btrv_Phase_Data.UseCostCodes Then
                                ' Step to the first Cost ID Code.
                                HomeStatus = btrv_CostID.btStepFirst(0)
                                Do While HomeStatus = DBInfo.OK
                                    ' Filtering check for inactive cost codes.
                                    If Not (GetExcludeInactive() And btrv_CostID_Data.Inactive) Then
                                        Dim newcostnode As New TreeNode
                                        ' Cost tags hold three values, for example "12|5|7", which
                                        ' Clear_NodeTagValues splits back into job, phase and cost
                                        ' indexes.
                                        newcostnode.Tag = btrv_Job_Data.Index & "|" & btrv_Phase_Data.Index & "|" & btrv_CostID_Data.Index
                                        newcostnode.Text = btrv_CostID_Data.CostID.PadRight(21) & btrv_CostID_Data.Description
                                        Me.TreeView_JobData.Nodes(Int_Level1 - 1). _
                                        Nodes(Int_Level2 - 1).Nodes.Add(newcostnode)
                                        newcostnode = Nothing
                                    End If
                                    ' Step to the next CostID.
                                    HomeStatus = btrv_CostID.btStepNext(0)
                                Loop

                            End If
                        End If
                        ' Get the next step phase.
                        HomeStatus = btrv_Phase.btStepNext(0)
                    Loop
                End If
            End If
            ' Move to the next Job.
            HomeStatus = btrv_Job.btStepNext(0)
        Loop

        ' The files are closed only after all jobs are read, since the phase and cost files are
        ' rescanned for each job.
        btrv_Job.btClose()
        btrv_Phase.btClose()
        btrv_CostID.btClose()
        btrv_Customer.btClose()

        btrv_Job = Nothing
        btrv_Phase = Nothing
        btrv_CostID = Nothing
        btrv_Customer = Nothing

        btrv_Job_Data = Nothing
        btrv_Phase_Data = Nothing
        btrv_CostID_Data = Nothing

        ' Set the image of the OK button.
        Me.mwbtner_OKAY.Image = ImageList_Main.Images(0)
        ' Reposition the window.
        Me.Location = New Point(int_XLocation, int_YLocation)

    End Sub

    ''' <summary>
    ''' Stores the selection from the highlighted node and closes; the cancel flag stays False.
    ''' </summary>
    Private Sub mwbtner_OKAY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mwbtner_OKAY.Click
        ' Store the selected values.
        Call Clear_NodeTagValues()
        ' Close the window.
        Me.Close()
    End Sub

    Private Sub mwbtner_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mwbtner_Cancel.Click
        ' The three indexes keep whatever values they held, so a caller should check GetCancelled
        ' before using them.
        bln_Canceled = True
        ' Close the window.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Despite the name, this stores the selection: it splits the selected node's tag on "|" and
    ''' assigns the parts in order to job, phase and cost. For example "12|5" gives job 12, phase 5
    ''' and cost 0, and "12" gives job 12 only.
    ''' </summary>
    Private Sub Clear_NodeTagValues()

        ' With no selection or a node without a tag, all three indexes become 0.
        If Me.TreeView_JobData.SelectedNode Is Nothing OrElse Me.TreeView_JobData.SelectedNode.Tag Is Nothing Then
            FoundRecord_Job = 0
            FoundRecord_Phase = 0
            FoundRecord_Cost = 0
            Exit Sub
        End If

        Dim str_Tag As String = Me.TreeView_JobData.SelectedNode.Tag.ToString
        Dim int_Counter As Integer

        ' Tags like "x|y|z" hold the job, phase and cost indexes.

        Dim path_component As String

        Dim str_StringSplitter() As Char = {"|"c}
        ' Tags are built from numeric indexes, so CInt on each part below expects a number; a
        ' non-numeric part would raise an exception.
        Dim str_SplitArray() As String = str_Tag.Split(str_StringSplitter)

        int_Counter = 0

        ' Clear the variables.
        FoundRecord_Job = 0
        ' Like the job index just above, phase and cost are reset so parts missing from a shorter
        ' tag read as 0 rather than keeping an earlier selection.
        FoundRecord_Phase = 0
        FoundRecord_Cost = 0

        For Each path_component In str_SplitArray

            ' Position 0 is the job, 1 the phase, and any later position goes to the cost index,
            ' so the last of any extra parts would win.
            If int_Counter = 0 Then
                ' Job index.
                FoundRecord_Job = CInt(path_component)
            ElseIf int_Counter = 1 Then
                ' Phase index.
                FoundRecord_Phase = CInt(path_component)
            Else
                ' Cost index.
                FoundRecord_Cost = CInt(path_component)
            End If

            ' Increase the counter.
            int_Counter = int_Counter + 1

        Next path_component

    End Sub

    ' When a row is double clicked.
    Private Sub TreeView_JobData_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView_JobData.DoubleClick
        ' Store the selected values.
        Call Clear_NodeTagValues()
        ' Close the window.
        Me.Close()

    End Sub

    ' Run when the tree is afterselect.
    Private Sub TreeView_JobData_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView_JobData.AfterSelect

    End Sub

End Class
