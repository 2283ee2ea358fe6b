<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CompanyLocatorForm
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
        Me.CompanyList = New System.Windows.Forms.ListView
        Me.NameHeader = New System.Windows.Forms.ColumnHeader
        Me.PathHeader = New System.Windows.Forms.ColumnHeader
        Me.DateHeader = New System.Windows.Forms.ColumnHeader
        Me.ListCaptionLabel = New System.Windows.Forms.Label
        Me.ScanButton = New System.Windows.Forms.Button
        Me.StatusStrip = New System.Windows.Forms.StatusStrip
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.CountLabel = New System.Windows.Forms.Label
        Me.HintLabel = New System.Windows.Forms.Label
        Me.b_Search = New System.Windows.Forms.Button
        Me.b_CI = New System.Windows.Forms.Button
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'CompanyList
        '
        Me.CompanyList.AllowColumnReorder = True
        Me.CompanyList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NameHeader, Me.PathHeader, Me.DateHeader})
        Me.CompanyList.FullRowSelect = True
        Me.CompanyList.Location = New System.Drawing.Point(4, 25)
        Me.CompanyList.MultiSelect = False
        Me.CompanyList.Name = "lv"
        Me.CompanyList.Size = New System.Drawing.Size(785, 263)
        Me.CompanyList.TabIndex = 3
        Me.CompanyList.UseCompatibleStateImageBehavior = False
        Me.CompanyList.View = System.Windows.Forms.View.Details
        '
        'NameHeader
        '
        Me.NameHeader.Width = 276
        '
        'PathHeader
        '
        Me.PathHeader.Width = 352
        '
        'DateHeader
        '
        Me.DateHeader.Width = 188
        '
        'ListCaptionLabel
        '
        Me.ListCaptionLabel.AutoSize = True
        Me.ListCaptionLabel.Location = New System.Drawing.Point(5, 9)
        Me.ListCaptionLabel.Name = "ginfo_msg"
        Me.ListCaptionLabel.Size = New System.Drawing.Size(147, 13)
        Me.ListCaptionLabel.TabIndex = 4
        Me.ListCaptionLabel.Text = "You may select from list below."
        '
        'ScanButton
        '
        Me.ScanButton.Location = New System.Drawing.Point(12, 331)
        Me.ScanButton.Name = "b_Cancel"
        Me.ScanButton.Size = New System.Drawing.Size(198, 23)
        Me.ScanButton.TabIndex = 5
        Me.ScanButton.Text = "Cancel"
        Me.ScanButton.UseVisualStyleBackColor = True
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 364)
        Me.StatusStrip.Name = "gStatus"
        Me.StatusStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip.Size = New System.Drawing.Size(792, 22)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "gStatus"
        '
        'StatusLabel
        '
        Me.StatusLabel.Name = "CurrentPath"
        Me.StatusLabel.Size = New System.Drawing.Size(0, 17)
        '
        'CountLabel
        '
        Me.CountLabel.AutoSize = True
        Me.CountLabel.BackColor = System.Drawing.Color.White
        Me.CountLabel.Location = New System.Drawing.Point(227, 302)
        Me.CountLabel.Name = "shInfo"
        Me.CountLabel.Size = New System.Drawing.Size(187, 13)
        Me.CountLabel.TabIndex = 8
        Me.CountLabel.Text = "Searching For Companies, Please Wait"
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.HintLabel.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.HintLabel.Location = New System.Drawing.Point(227, 336)
        Me.HintLabel.Name = "info_msg"
        Me.HintLabel.Size = New System.Drawing.Size(144, 13)
        Me.HintLabel.TabIndex = 9
        Me.HintLabel.Text = "Would you like to search?"
        '
        'b_Search
        '
        Me.b_Search.Location = New System.Drawing.Point(545, 331)
        Me.b_Search.Name = "b_Search"
        Me.b_Search.Size = New System.Drawing.Size(109, 23)
        Me.b_Search.TabIndex = 11
        Me.b_Search.Text = "Search"
        Me.b_Search.UseVisualStyleBackColor = True
        '
        'b_CI
        '
        Me.b_CI.Location = New System.Drawing.Point(671, 331)
        Me.b_CI.Name = "b_CI"
        Me.b_CI.Size = New System.Drawing.Size(109, 23)
        Me.b_CI.TabIndex = 12
        Me.b_CI.Text = "Company Info"
        Me.b_CI.UseVisualStyleBackColor = True
        '
        'CompanyLocatorForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 386)
        Me.ControlBox = False
        Me.Controls.Add(Me.b_CI)
        Me.Controls.Add(Me.b_Search)
        Me.Controls.Add(Me.HintLabel)
        Me.Controls.Add(Me.CountLabel)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.ScanButton)
        Me.Controls.Add(Me.ListCaptionLabel)
        Me.Controls.Add(Me.CompanyList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "GlobalCompanySearch"
        Me.Text = "Company Search"
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CompanyList As System.Windows.Forms.ListView
    Friend WithEvents NameHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents PathHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents DateHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents ScanButton As System.Windows.Forms.Button
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents b_Search As System.Windows.Forms.Button
    Friend WithEvents b_CI As System.Windows.Forms.Button
End Class
