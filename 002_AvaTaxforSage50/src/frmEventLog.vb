' Shows the entries of the shared event log gblLocalEventLog in a details list view, one row per
' entry with its index, time written, entry type and message, and reveals Label1 when any entry is
' an Error. The clear button empties the log itself and then the list. Selecting an Error row
' finds the matching log entry by its index text and shows that entry's binary Data as a string
' through UnicodeBytesToString.
Imports System.Data.Odbc

Public Class frmEventLog

    Private Sub frmEventLog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The label starts hidden and is turned on only by the loop below.
        Label1.Visible = False

        With ListView_EventLog
            .Visible = True
            .Items.Clear()
            .View = View.Details
            .Sorting = SortOrder.None
            .HeaderStyle = ColumnHeaderStyle.Clickable
            .FullRowSelect = True

            For Each items As EventLogEntry In gblLocalEventLog.Entries
                Dim record As New ListViewItem(items.Index.ToString())

                record.SubItems.Add(items.TimeWritten.ToString())
                record.SubItems.Add(items.EntryType.ToString())
                ' One Error entry is enough to show the label, and nothing hides it again while
                ' the form stays open.
                If items.EntryType.ToString() = "Error" Then
                    Label1.Visible = True
                End If
                record.SubItems.Add(items.Message())
                .Items.Add(record)
            Next

        End With


    End Sub


    Private Sub ButtonClearLog_Click(sender As Object, e As EventArgs) Handles Button_ClearLog.Click

        Try
            ' The log is cleared before the list, so if clearing the log fails the rows stay on
            ' screen and only the message is shown.
            gblLocalEventLog.Clear()

            ListView_EventLog.Items.Clear()
        Catch ex As Exception
            MsgBox("Error clearing event log: " & ex.Message)
        End Try

    End Sub


    Private Sub ListView_EventLog_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView_EventLog.SelectedIndexChanged

        Dim strIndex As String
        If ListView_EventLog.SelectedItems.Count = 0 Then
            Return
        End If

        ' Rows keep no reference to their entry, so the first column's index text is the key used
        ' to find the entry again.
        strIndex = ListView_EventLog.SelectedItems.Item(0).Text

        ' SubItems(2) is the entry type column: 0 is the index text and 1 is the time written.
        If ListView_EventLog.SelectedItems.Item(0).SubItems(2).Text = "Error" Then
            For Each items As EventLogEntry In gblLocalEventLog.Entries
                Dim strIndexTest As String = items.Index.ToString()
                If strIndex = strIndexTest Then
                    MsgBox(UnicodeBytesToString(items.Data))
                    Exit Sub
                End If
            Next
        End If

    End Sub
End Class
