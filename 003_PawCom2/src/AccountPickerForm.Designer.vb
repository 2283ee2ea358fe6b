<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccountPickerForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccountPickerForm))
        Me.lstAccounts = New System.Windows.Forms.ListView()
        Me.colAccountId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDescription = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.imlAccounts = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnFind = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lstAccounts
        '
        Me.lstAccounts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colAccountId, Me.colDescription, Me.colType})
        Me.lstAccounts.FullRowSelect = True
        Me.lstAccounts.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstAccounts.Location = New System.Drawing.Point(0, 0)
        Me.lstAccounts.MultiSelect = False
        Me.lstAccounts.Name = "lstView"
        Me.lstAccounts.Size = New System.Drawing.Size(490, 155)
        Me.lstAccounts.TabIndex = 0
        Me.lstAccounts.UseCompatibleStateImageBehavior = False
        '
        'colAccountId
        '
        Me.colAccountId.Text = "Account"
        Me.colAccountId.Width = 100
        '
        'colDescription
        '
        Me.colDescription.Text = "Description"
        Me.colDescription.Width = 200
        '
        'colType
        '
        Me.colType.Text = "Type"
        Me.colType.Width = 150
        '
        'imlAccounts
        '
        Me.imlAccounts.ImageStream = CType(resources.GetObject("imlAccounts.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlAccounts.TransparentColor = System.Drawing.Color.Transparent
        Me.imlAccounts.Images.SetKeyName(0, "Accounts.ico")
        Me.imlAccounts.Images.SetKeyName(1, "AccountsWhite.ico")
        Me.imlAccounts.Images.SetKeyName(2, "Find.ico")
        Me.imlAccounts.Images.SetKeyName(3, "FindWhite.ico")
        '
        'btnSelect
        '
        Me.btnSelect.FlatAppearance.BorderSize = 0
        Me.btnSelect.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnSelect.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSelect.ImageKey = "AccountsWhite.ico"
        Me.btnSelect.Location = New System.Drawing.Point(0, 155)
        Me.btnSelect.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSelect.Name = "btnAdd"
        Me.btnSelect.Size = New System.Drawing.Size(43, 36)
        Me.btnSelect.TabIndex = 1
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.FlatAppearance.BorderSize = 0
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnNext.Image = CType(resources.GetObject("btnFind.Image"), System.Drawing.Image)
        Me.btnNext.Location = New System.Drawing.Point(129, 155)
        Me.btnNext.Margin = New System.Windows.Forms.Padding(0)
        Me.btnNext.Name = "btnFind"
        Me.btnNext.Size = New System.Drawing.Size(43, 36)
        Me.btnNext.TabIndex = 4
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnFind
        '
        Me.btnFind.FlatAppearance.BorderSize = 0
        Me.btnFind.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnFind.Image = CType(resources.GetObject("btnSearchPrev.Image"), System.Drawing.Image)
        Me.btnFind.Location = New System.Drawing.Point(86, 155)
        Me.btnFind.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFind.Name = "btnSearchPrev"
        Me.btnFind.Size = New System.Drawing.Size(43, 36)
        Me.btnFind.TabIndex = 3
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.FlatAppearance.BorderSize = 0
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Image = CType(resources.GetObject("btnSearchNext.Image"), System.Drawing.Image)
        Me.btnCancel.Location = New System.Drawing.Point(43, 155)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(0)
        Me.btnCancel.Name = "btnSearchNext"
        Me.btnCancel.Size = New System.Drawing.Size(43, 36)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblSearch
        '
        Me.lblSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSearch.Location = New System.Drawing.Point(228, 164)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(238, 18)
        Me.lblSearch.TabIndex = 5
        Me.lblSearch.Text = "zzzzzzq1"
        '
        'AccountPickerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ClientSize = New System.Drawing.Size(490, 191)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblSearch)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnFind)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.lstAccounts)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPickAccount"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstAccounts As System.Windows.Forms.ListView
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents colAccountId As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents colType As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnFind As System.Windows.Forms.Button
    Friend WithEvents imlAccounts As System.Windows.Forms.ImageList
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents lblSearch As System.Windows.Forms.Label
End Class
