''' <summary>
''' A calendar that opens at a given screen point. Picking a day (click or Enter) closes it with
''' that day in SelectedDate; Escape closes it with SelectedDate unchanged.
''' </summary>
Public Class frmDate

    Private mDate As Date = Today

    Public Property SelectedDate As Date
        Get
            Return mDate
        End Get
        Set(value As Date)
            mDate = value.Date
            MonthCalendar1.SetDate(mDate)
        End Set
    End Property

    Public Sub FormLocation(ByVal Left As Integer, ByVal Top As Integer)
        Me.Location = New Point(Left, Top)
    End Sub

    Private Sub MonthCalendar1_DateSelected(sender As Object, e As DateRangeEventArgs) Handles MonthCalendar1.DateSelected
        mDate = e.Start.Date
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmDate_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            mDate = MonthCalendar1.SelectionStart.Date
            Me.DialogResult = DialogResult.OK
        ElseIf e.KeyCode = Keys.Escape Then
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

End Class
