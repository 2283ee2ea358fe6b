<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAvaTaxError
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
        Me.LabelMessage = New System.Windows.Forms.Label()
        Me.LabelTitle = New System.Windows.Forms.Label()
        Me.LabelNumber = New System.Windows.Forms.Label()
        Me.LabelDescription = New System.Windows.Forms.Label()
        Me.LabelRefersTo = New System.Windows.Forms.Label()
        Me.LabelSeverity = New System.Windows.Forms.Label()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.LabelCausedBy = New System.Windows.Forms.Label()
        Me.ButtonNextErrorMessage = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabelMessage
        '
        Me.LabelMessage.Location = New System.Drawing.Point(10, 70)
        Me.LabelMessage.Name = "LabelMessage"
        Me.LabelMessage.Size = New System.Drawing.Size(733, 20)
        Me.LabelMessage.TabIndex = 1
        Me.LabelMessage.Text = "LabelMessage"
        '
        'LabelTitle
        '
        Me.LabelTitle.Location = New System.Drawing.Point(10, 10)
        Me.LabelTitle.Name = "LabelTitle"
        Me.LabelTitle.Size = New System.Drawing.Size(733, 20)
        Me.LabelTitle.TabIndex = 0
        Me.LabelTitle.Text = "LabelTitle"
        '
        'LabelNumber
        '
        Me.LabelNumber.Location = New System.Drawing.Point(10, 50)
        Me.LabelNumber.Name = "LabelNumber"
        Me.LabelNumber.Size = New System.Drawing.Size(733, 20)
        Me.LabelNumber.TabIndex = 2
        Me.LabelNumber.Text = "LabelNumber"
        '
        'LabelDescription
        '
        Me.LabelDescription.Location = New System.Drawing.Point(10, 130)
        Me.LabelDescription.Name = "LabelDescription"
        Me.LabelDescription.Size = New System.Drawing.Size(733, 60)
        Me.LabelDescription.TabIndex = 3
        Me.LabelDescription.Text = "LabelDescription"
        '
        'LabelRefersTo
        '
        Me.LabelRefersTo.Location = New System.Drawing.Point(10, 90)
        Me.LabelRefersTo.Name = "LabelRefersTo"
        Me.LabelRefersTo.Size = New System.Drawing.Size(733, 20)
        Me.LabelRefersTo.TabIndex = 4
        Me.LabelRefersTo.Text = "LabelRefersTo"
        '
        'LabelSeverity
        '
        Me.LabelSeverity.Location = New System.Drawing.Point(10, 110)
        Me.LabelSeverity.Name = "LabelSeverity"
        Me.LabelSeverity.Size = New System.Drawing.Size(733, 20)
        Me.LabelSeverity.TabIndex = 5
        Me.LabelSeverity.Text = "LabelSeverity"
        '
        'ButtonClose
        '
        Me.ButtonClose.Location = New System.Drawing.Point(656, 211)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(87, 26)
        Me.ButtonClose.TabIndex = 6
        Me.ButtonClose.Text = "Close"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'LabelCausedBy
        '
        Me.LabelCausedBy.Location = New System.Drawing.Point(10, 30)
        Me.LabelCausedBy.Name = "LabelCausedBy"
        Me.LabelCausedBy.Size = New System.Drawing.Size(733, 20)
        Me.LabelCausedBy.TabIndex = 7
        Me.LabelCausedBy.Text = "LabelCausedBy"
        '
        'ButtonNextErrorMessage
        '
        Me.ButtonNextErrorMessage.Location = New System.Drawing.Point(12, 209)
        Me.ButtonNextErrorMessage.Name = "ButtonNextErrorMessage"
        Me.ButtonNextErrorMessage.Size = New System.Drawing.Size(118, 27)
        Me.ButtonNextErrorMessage.TabIndex = 8
        Me.ButtonNextErrorMessage.Text = "Next Error Message"
        Me.ButtonNextErrorMessage.UseVisualStyleBackColor = True
        '
        'frmAvaTaxError
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(755, 249)
        Me.Controls.Add(Me.ButtonNextErrorMessage)
        Me.Controls.Add(Me.LabelCausedBy)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.LabelSeverity)
        Me.Controls.Add(Me.LabelRefersTo)
        Me.Controls.Add(Me.LabelDescription)
        Me.Controls.Add(Me.LabelNumber)
        Me.Controls.Add(Me.LabelMessage)
        Me.Controls.Add(Me.LabelTitle)
        Me.Name = "frmAvaTaxError"
        Me.Text = "AvaTax Error"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelMessage As Label
    Friend WithEvents LabelTitle As Label
    Friend WithEvents LabelNumber As Label
    Friend WithEvents LabelDescription As Label
    Friend WithEvents LabelRefersTo As Label
    Friend WithEvents LabelSeverity As Label
    Friend WithEvents ButtonClose As Button
    Friend WithEvents LabelCausedBy As Label
    Friend WithEvents ButtonNextErrorMessage As Button
End Class
