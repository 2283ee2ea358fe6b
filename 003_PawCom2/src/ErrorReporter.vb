Friend NotInheritable Class ErrorReporter

    ''' <summary>
    ''' Writes the error to the trace listeners and, when Display is set, shows it to the user.
    ''' </summary>
    Public Shared Sub ReportError(ByVal Title As String, ByVal Message As String, ByVal Display As Boolean, ByVal TechInfo As String, ByVal Details As String)
        Trace.WriteLine(Title & ": " & Message & " " & TechInfo & " " & Details)
        If Display Then
            MessageBox.Show(Message & vbCrLf & TechInfo, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

End Class
