' Shows server-side audit records for the past hour and controls which configuration tabs can be
' opened. The audit handler queries the account's audit log through the shared global client and
' account id, then builds one message box per record from whichever fields are present. The tab
' handler blocks tabs while SecurityDataSpecified reports no saved credentials, and once
' credentials exist it still blocks some tabs until the global company name is set.
Partial Public Class formConfiguration
    Inherits System.Windows.Forms.Form

#Region "Event Logs - server logs"
    ''' <summary>
    ''' Shows each audit record in its own message box. Both exception kinds are caught, so the
    ''' cursor reset at the end always runs, whether the call succeeded or failed.
    ''' </summary>
    Private Sub btnShowServerEventLog_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnShowEventLog.Click
        Me.Cursor = Cursors.WaitCursor
        Dim transactionID As List(Of Avalara.AvaTax.RestClient.AuditModel)
        Dim currentTime As DateTime = Now
        Dim message As String
        Dim startDate As String
        Dim endDate As String

        ' Both bounds are converted to UTC before formatting with the "u" pattern, so the window
        ' covers exactly the hour ending now, whatever the local time zone.
        startDate = currentTime.AddHours(-1).ToUniversalTime.ToString("u")
        endDate = currentTime.ToUniversalTime.ToString("u")
        MsgBox(startDate & vbCrLf & endDate)
        Try
            ' AvaTaxError is caught separately below so API failures get the shared error dialog.
            ' An empty result shows one notice, and the loop body then never runs.
            transactionID = gblLocalClient.AuditAccount(gblAvalaraAccount, startDate, endDate, 30, 0).value.ToList()
            If transactionID.Count = 0 Then MsgBox("No transactions found.")
            For Each Transaction As Avalara.AvaTax.RestClient.AuditModel In transactionID
                message = Nothing
                ' Optional string fields are appended only when they are not Nothing, so absent
                ' data leaves no empty label. Client and server versions go on their own lines,
                ' starting with ", Version:".
                message = "Transaction ID:  " & Transaction.transactionId _
                    & vbCrLf & "AccountID:  " & Transaction.accountId
                If Transaction.ipAddress IsNot Nothing Then
                    message = message & vbCrLf & "IP Address:  " & Transaction.ipAddress
                End If
                If Transaction.machineName IsNot Nothing Then
                    message = message & vbCrLf & "Machine Name:  " & Transaction.machineName
                End If
                If Transaction.clientName IsNot Nothing Then
                    message = message & vbCrLf & "Client:  " & Transaction.clientName
                End If
                If Transaction.clientVersion IsNot Nothing Then
                    message = message & vbCrLf & ", Version:  " & Transaction.clientVersion
                End If
                If Transaction.adapterVersion IsNot Nothing Then
                    message = message & vbCrLf & "Adapter Version:  " & Transaction.adapterVersion
                End If
                If Transaction.serverName IsNot Nothing Then
                    message = message & vbCrLf & "Server:  " & Transaction.serverName
                End If
                If Transaction.serverVersion IsNot Nothing Then
                    message = message & vbCrLf & ", Version:  " & Transaction.serverVersion
                End If
                ' referenceId and severityLevelId are nullable values, so HasValue is checked here
                ' instead of IsNot Nothing.
                If Transaction.referenceId.HasValue Then
                    message = message & vbCrLf & "Reference Id: " & Transaction.referenceId
                End If
                If Transaction.severityLevelId.HasValue Then
                    message = message & vbCrLf & "Severity Level Id: " & Transaction.severityLevelId
                End If
                MsgBox(message, , "Audit Information")
            Next
        Catch exp As Avalara.AvaTax.RestClient.AvaTaxError
            ShowAvataxError("Show Server Event Log", exp)
        Catch exp As Exception
            MsgBox("Error getting Account data:" & vbCrLf & exp.Message)
        End Try
        transactionID = Nothing
        Me.Cursor = Cursors.Default
    End Sub
#End Region
#Region "TabControl1_Selecting"
    ''' <summary>
    ''' Setting e.Cancel keeps the current tab. Without saved credentials, indexes 0, 2, 3 and 4 are
    ''' refused, which leaves only index 1 reachable. With credentials but an empty company name,
    ''' only 2, 3 and 4 are refused.
    ''' </summary>
    Private Sub TabControl1_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControl1.Selecting
        If Not SecurityDataSpecified() Then
            Select Case TabControl1.SelectedIndex
                Case 0, 2, 3, 4 ' Disallow accessing tabs when credentials are not saved
                    e.Cancel = True
                    Return
            End Select
        Else ' Check if necessary values are selected
            If gblSage50CompanyName = "" Then
                Select Case TabControl1.SelectedIndex
                    Case 2, 3, 4
                        e.Cancel = True
                End Select
            End If
        End If
    End Sub
#End Region

End Class
