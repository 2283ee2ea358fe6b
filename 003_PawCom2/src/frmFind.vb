''' <summary>
''' Search dialog that hands its result back through the shared gsTrxQuerySt: the typed text on OK
''' or Enter, an empty string on Cancel.
''' </summary>
Public Class frmFind

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        gsTrxQuerySt = String.Empty
        Me.Close()

    End Sub
    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        gsTrxQuerySt = TxtSearch.Text
        Me.Close()

    End Sub
    Private Sub frmQuery_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TxtSearch.Focus()

    End Sub
    Private Sub TxtSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearch.KeyDown
        If e.KeyCode = Keys.Return Then

            ' Suppressing the key press stops Enter from also reaching the text box as a keystroke
            ' before the form closes.
            e.SuppressKeyPress = True
            gsTrxQuerySt = TxtSearch.Text
            Me.Close()

        End If

    End Sub

End Class
