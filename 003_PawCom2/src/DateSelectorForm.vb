' Lets a caller preset a date and screen position, show this calendar form, then read back the
' picked date, or the preset one if the form closed without a pick.
Imports PawCom2.PublicDefinitions

Friend Class DateSelectorForm
    Dim PubRetDate As New BtrieveStatus
    Dim CalDate As New DataFileNames
    ''' <summary>
    ''' #1/1/1900# means no date was set, so Load shows today instead.
    ''' </summary>
    Dim Date1 As Date = #1/1/1900#
    Dim myLeft As Integer = 0
    Dim myTop As Integer = 0

    Public Function GetSelectedDate() As Date
        Return Date1
    End Function


    Public Sub SetSelectedDate(ByVal NewDate As Date)
        Date1 = NewDate
    End Sub

    Public Sub SetLocation(ByVal X As Integer, ByVal Y As Integer)
        Try
            myLeft = X
            myTop = Y
            ' Load applies the stored position again, so a call made before the form is shown
            ' still takes effect.
            Me.Location = New Point(myLeft, myTop)
        Catch ex As Exception
            ' Any failure is raised again as vbObjectError + 1, with X and Y in the message.
            Err.Raise(vbObjectError + 1, , _
               "Failure setting Location: X=" & X & " Y=" & Y _
               & " -" & ex.Message)
        End Try
    End Sub

    Private Sub DateSelectorForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Location = New Point(myLeft, myTop)

        If Date1 = #1/1/1900# Then
            CalendarMonth1.TodayDate = Today
        Else
            CalendarMonth1.SetDate(Date1)
        End If


    End Sub

    Private Sub CalendarMonth1_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles CalendarMonth1.DateSelected
        ' Only the first day of the selected range is kept.
        Date1 = CalendarMonth1.SelectionStart
        Me.Close()
    End Sub

End Class
