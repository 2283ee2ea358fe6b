<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DateSelectorForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CalendarMonth1 = New System.Windows.Forms.MonthCalendar
        Me.SuspendLayout()
        '
        'CalendarMonth1
        '
        Me.CalendarMonth1.Location = New System.Drawing.Point(0, 0)
        Me.CalendarMonth1.MaxDate = New Date(2050, 12, 31, 0, 0, 0, 0)
        Me.CalendarMonth1.MinDate = New Date(1990, 1, 1, 0, 0, 0, 0)
        Me.CalendarMonth1.Name = "CalendarMonth1"
        Me.CalendarMonth1.TabIndex = 0
        '
        'DateSelectorForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(179, 157)
        Me.ControlBox = False
        Me.Controls.Add(Me.CalendarMonth1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "calPopUp"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CalendarMonth1 As System.Windows.Forms.MonthCalendar
End Class
