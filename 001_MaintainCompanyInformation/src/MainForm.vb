' Shows and edits a company's information record. The constructor asks the user to pick a company
' folder, reads the first record of the company information file into the text boxes and labels,
' then calls LoadStateList to fill the state picker from the location file. UpdateInfo later
' reopens the same file, re-reads that first record, copies the edited fields back and updates it.
' Both steps depend on mCompanyPath, and an empty path makes the Shown handler close the form.
Imports PawCom2

Public Class MainForm

    ''' <summary>
    ''' Folder of the selected company. It is empty when no company was chosen or the company file
    ''' could not be opened, and MainForm_Shown then closes the form.
    ''' </summary>
    Private mCompanyPath As String = ""

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Dim s As New SelectCompany
        Dim b As New Btrieve
        Dim c As New CompanyInformation
        Dim bts As New PublicDefinitions.bts
        Dim b_ As PublicDefinitions.BtrieveStatus
        Dim p As New PublicDefinitions.ptf
        Dim i As Short

        ' Passes the current folder to the dialog and reads its CompanyPath back afterwards, so a
        ' cancelled or empty choice leaves the path "".
        s.CompanyPath = mCompanyPath

        s.ShowDialog()

        mCompanyPath = s.CompanyPath
        s = Nothing

        ' A form cannot close itself from its constructor, so this only returns early and leaves
        ' the close to MainForm_Shown.
        If mCompanyPath = "" Then
            MsgBox("No company was selected.")
            Exit Sub
        End If

        ' Open database.
        b_ = b.btOpen(mCompanyPath & "\" & p.CompanyInformation, -2)
        If b_ = bts.OK Then

            ' Initialize the company info object.
            c.Initialize(b.ThreadIndex)

            ' Read first record in file.
            b_ = b.btGetFirst(0, 0)
            If b_ = bts.OK Then

                With c

                    cboBusinessTypeCode.Items.Clear()
                    ' Fills the five type descriptions, indices 0 to 4, before SelectedIndex is
                    ' set below. A CompanyType outside -1 to 4 would make that assignment throw.
                    For i = 0 To 4
                        cboBusinessTypeCode.Items.Add(.CompanyTypeDescription(i))
                    Next

                    tbCompanyName.Text = .CompanyName
                    tbAddress1.Text = .Address1
                    tbAddress2.Text = .Address2
                    tbCity.Text = .City
                    tbState.Text = .State
                    tbZipcode.Text = .Zipcode
                    tbCountry.Text = .Country
                    tbTelephone.Text = .PhoneNumber
                    tbFax.Text = .FaxNumber
                    tbStateEmployerID.Text = .SEIN
                    tbStateUnemploymentID.Text = .SUIN
                    tbWebSite.Text = .WebSite
                    tbEmail.Text = .Email
                    tbFedEmployerID.Text = .FEIN

                    cboBusinessTypeCode.SelectedIndex = .CompanyType
                    lblDirectory.Text = mCompanyPath
                    lblVersion.Text = "Version " & c.Version


                    Me.lblPostingMethod.Text = PostingTypeDescription(.PostingType)
                    Me.lblAccountingMethod.Text = AccountingMethodDescription(.IsCashBasis)
                    ' The date is shown day first. For example, 3 July 2020 shows as 03/07/2020.
                    Me.lblLastArchiveDate.Text = Format(.LastArchiveDate, "dd/MM/yyyy")
                    Me.lblServer.Text = .DBNServer
                    Me.lblUsesAuditTrail.Text = YesOrNo(.UseAuditTrail)
                    Me.lblDirectDepositActive.Text = YesOrNo(.DirDepActive)

                End With

            Else
                ' When the read fails, the fields stay blank but the path is kept, so the form
                ' still opens and the state list still loads.
                MsgBox("Could not read company data.  Status = " & b_)
            End If

            ' Close database.
            b.btClose()
            c = Nothing

        Else
            MsgBox("Could not open Peachtree company data.  Status = " & b_)
            ' Clearing the path here makes MainForm_Shown close the form.
            mCompanyPath = ""
            Exit Sub
        End If

        ' Destroy the objects.
        b = Nothing
        bts = Nothing
        p = Nothing

        LoadStateList()

    End Sub

    Private Sub ToolStripButtonCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonCancel.Click


        Me.Close()


    End Sub

    Private Sub ToolStripButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonOK.Click

        ' UpdateInfo closes the form itself when the record was saved.
        UpdateInfo()

    End Sub

    ''' <summary>
    ''' Only 0 and 1 have their own text. Any other value, for example 2 or -1, shows "Smart
    ''' Posting".
    ''' </summary>
    Private Function PostingTypeDescription(ByVal PostingType As Short) As String


        Select Case PostingType

            Case 0 : Return "Batch"

            Case 1 : Return "Real-Time"

            Case Else
                Return "Smart Posting"

        End Select


    End Function
    Private Function AccountingMethodDescription(ByVal IsCashBasis As Boolean) As String

        Select Case IsCashBasis

            Case True : Return "Cash Basis"

            Case False : Return "Accrual"

        End Select

    End Function
    Private Function YesOrNo(ByVal Value As Boolean) As String

        Select Case Value

            Case True : Return "Yes"

            Case False : Return "No"

        End Select

    End Function

    Private Sub LoadStateList()

        Dim b As New Btrieve
        Dim bts As New PublicDefinitions.bts
        Dim b_ As PublicDefinitions.BtrieveStatus
        Dim i As Integer
        Dim l As New Aflocat
        Dim p As New PublicDefinitions.ptf

        ' If this open fails, the list is left empty and no message is shown.
        b_ = b.btOpen(mCompanyPath & "\" & p.Aflocat, -2)

        cboState.Items.Clear()

        If b_ = bts.OK Then

            l.Initialize(b.ThreadIndex)

            ' Read first record in file.
            b_ = b.btGetFirst(0, 0)
            ' i counts only the rows added to the list, so it matches their index in the combo
            ' box. For example, with location types 1, 2 and 2, the second type-2 description gets
            ' index 1.
            i = 0
            Do While b_ = bts.OK

                If l.LocationType = 2 Then

                    cboState.Items.Add(l.Description)

                    ' Set the selected index.
                    If l.Description = tbState.Text Then
                        ' Setting the index raises cboState_SelectedValueChanged, which rewrites
                        ' tbState with the same text. If several descriptions match, the last one
                        ' stays selected.
                        cboState.SelectedIndex = i
                    End If
                    i = i + 1

                End If
                b_ = b.btGetNext(0, 0)

            Loop

            ' Close database.
            b.btClose()
            l = Nothing

        End If
        ' Destroy the objects.
        b = Nothing
        bts = Nothing
        p = Nothing

    End Sub

    Private Sub UpdateInfo()

        Dim b As New Btrieve
        Dim c As New CompanyInformation
        Dim bts As New PublicDefinitions.bts
        Dim b_ As PublicDefinitions.BtrieveStatus
        Dim p As New PublicDefinitions.ptf

        ' Open database.
        b_ = b.btOpen(mCompanyPath & "\" & p.CompanyInformation, 0)
        If b_ = bts.OK Then

            ' Initialize the company info object.
            c.Initialize(b.ThreadIndex)

            ' Read first record in file.
            b_ = b.btGetFirst(0, 0)
            If b_ = bts.OK Then

                With c

                    .CompanyName = tbCompanyName.Text
                    .Address1 = tbAddress1.Text
                    .Address2 = tbAddress2.Text
                    .City = tbCity.Text
                    .State = tbState.Text
                    .Zipcode = tbZipcode.Text
                    .Country = tbCountry.Text
                    .PhoneNumber = tbTelephone.Text
                    .FaxNumber = tbFax.Text
                    .SEIN = tbStateEmployerID.Text
                    .SUIN = tbStateUnemploymentID.Text
                    .WebSite = tbWebSite.Text
                    .Email = tbEmail.Text
                    .FEIN = tbFedEmployerID.Text

                    ' Stores the combo position as the type code. With nothing selected this is
                    ' -1.
                    .CompanyType = cboBusinessTypeCode.SelectedIndex

                End With

                ' Update it.
                b_ = b.btUpdate(0, 0)
                If b_ <> bts.OK Then
                    MsgBox("Update of company data failed.  Status = " & b_)
                End If

            Else
                MsgBox("Could not read company data.  Status = " & b_)
            End If

            ' Close database.
            b.btClose()
            c = Nothing

        Else
            MsgBox("Could not open Peachtree company data.  Status = " & b_)
        End If

        ' Destroy the objects.
        b = Nothing
        ' b_ is still OK here only when the open, the read and the update all succeeded. After any
        ' failure the form stays open so the user can retry.
        If b_ = bts.OK Then
            Me.Close()
        End If
        bts = Nothing
        p = Nothing

    End Sub

    Private Sub tbState_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbState.Click

        ' Set position like this, so the focus won't be taken away from state list box when list box loses focus.
        cboState.Left = tbState.Left
        cboState.Top = tbState.Top
        cboState.Visible = True
        cboState.Focus()
        cboState.DroppedDown = True

    End Sub

    Private Sub cboState_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboState.LostFocus
        cboState.Visible = False

        ' Move it to the left and down a little, so it won't be seen if the user clicks it to take focus.
        cboState.Left = cboState.Left + 20
        cboState.Top = cboState.Top + 20

    End Sub

    Private Sub cboState_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboState.SelectedValueChanged

        ' Choosing a state copies its description into tbState, which UpdateInfo saves, and then
        ' moves focus to the zip code box.
        Me.tbState.Text = Me.cboState.SelectedItem.ToString
        Me.tbZipcode.Focus()

    End Sub

    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Closes the form once it has been shown if the constructor left no company path.
        If mCompanyPath = "" Then
            Me.Close()
        End If
    End Sub

End Class
