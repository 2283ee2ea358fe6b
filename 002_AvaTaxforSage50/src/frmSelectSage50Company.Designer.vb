<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectSage50Company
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
        Me.lblCompanies = New System.Windows.Forms.Label()
        Me.lblDirectory = New System.Windows.Forms.Label()
        Me.lblDrive = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnFind = New System.Windows.Forms.Button()
        Me.cbDrives = New System.Windows.Forms.ComboBox()
        Me.tvDirectories = New System.Windows.Forms.TreeView()
        Me.lvCompanies = New System.Windows.Forms.ListView()
        Me.hdrCompanyPath = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.hdrCompany = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.hdrVersion = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.hdrLastAccess = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblPath = New System.Windows.Forms.Label()
        Me.tbPath = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lblCompanies
        '
        Me.lblCompanies.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCompanies.AutoSize = True
        Me.lblCompanies.Location = New System.Drawing.Point(250, 11)
        Me.lblCompanies.Name = "lblCompanies"
        Me.lblCompanies.Size = New System.Drawing.Size(171, 13)
        Me.lblCompanies.TabIndex = 0
        Me.lblCompanies.Text = "Companies beneath directory path:"
        '
        'lblDirectory
        '
        Me.lblDirectory.AutoSize = True
        Me.lblDirectory.Location = New System.Drawing.Point(9, 55)
        Me.lblDirectory.Name = "lblDirectory"
        Me.lblDirectory.Size = New System.Drawing.Size(101, 13)
        Me.lblDirectory.TabIndex = 1
        Me.lblDirectory.Text = "Directories on drive:"
        '
        'lblDrive
        '
        Me.lblDrive.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDrive.AutoSize = True
        Me.lblDrive.Location = New System.Drawing.Point(9, 11)
        Me.lblDrive.Name = "lblDrive"
        Me.lblDrive.Size = New System.Drawing.Size(35, 13)
        Me.lblDrive.TabIndex = 2
        Me.lblDrive.Text = "Drive:"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(684, 27)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(89, 24)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(684, 69)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(89, 24)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnFind
        '
        Me.btnFind.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnFind.Location = New System.Drawing.Point(685, 257)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(89, 24)
        Me.btnFind.TabIndex = 5
        Me.btnFind.Text = "Find"
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'cbDrives
        '
        Me.cbDrives.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbDrives.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDrives.FormattingEnabled = True
        Me.cbDrives.Location = New System.Drawing.Point(12, 27)
        Me.cbDrives.Name = "cbDrives"
        Me.cbDrives.Size = New System.Drawing.Size(222, 22)
        Me.cbDrives.TabIndex = 6
        '
        'tvDirectories
        '
        Me.tvDirectories.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvDirectories.Location = New System.Drawing.Point(12, 72)
        Me.tvDirectories.Name = "tvDirectories"
        Me.tvDirectories.Size = New System.Drawing.Size(222, 209)
        Me.tvDirectories.TabIndex = 7
        '
        'lvCompanies
        '
        Me.lvCompanies.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvCompanies.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.hdrCompanyPath, Me.hdrCompany, Me.hdrVersion, Me.hdrLastAccess})
        Me.lvCompanies.FullRowSelect = True
        Me.lvCompanies.HideSelection = False
        Me.lvCompanies.Location = New System.Drawing.Point(251, 27)
        Me.lvCompanies.MultiSelect = False
        Me.lvCompanies.Name = "lvCompanies"
        Me.lvCompanies.Size = New System.Drawing.Size(415, 209)
        Me.lvCompanies.TabIndex = 8
        Me.lvCompanies.UseCompatibleStateImageBehavior = False
        Me.lvCompanies.View = System.Windows.Forms.View.List
        '
        'hdrCompanyPath
        '
        Me.hdrCompanyPath.Text = "Company Path"
        Me.hdrCompanyPath.Width = 0
        '
        'hdrCompany
        '
        Me.hdrCompany.Text = "Company"
        Me.hdrCompany.Width = 205
        '
        'hdrVersion
        '
        Me.hdrVersion.Text = "Version"
        Me.hdrVersion.Width = 100
        '
        'hdrLastAccess
        '
        Me.hdrLastAccess.Text = "Last Access"
        Me.hdrLastAccess.Width = 106
        '
        'lblPath
        '
        Me.lblPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPath.AutoSize = True
        Me.lblPath.Location = New System.Drawing.Point(248, 247)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(32, 13)
        Me.lblPath.TabIndex = 9
        Me.lblPath.Text = "Path:"
        '
        'tbPath
        '
        Me.tbPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbPath.BackColor = System.Drawing.SystemColors.Control
        Me.tbPath.Location = New System.Drawing.Point(251, 261)
        Me.tbPath.Name = "tbPath"
        Me.tbPath.Size = New System.Drawing.Size(415, 20)
        Me.tbPath.TabIndex = 10
        '
        'frmSelectSage50Company
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(789, 294)
        Me.Controls.Add(Me.tbPath)
        Me.Controls.Add(Me.lblPath)
        Me.Controls.Add(Me.lvCompanies)
        Me.Controls.Add(Me.tvDirectories)
        Me.Controls.Add(Me.cbDrives)
        Me.Controls.Add(Me.btnFind)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblDrive)
        Me.Controls.Add(Me.lblDirectory)
        Me.Controls.Add(Me.lblCompanies)
        Me.Name = "frmSelectSage50Company"
        Me.Text = "frmSelectSage50Company"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCompanies As Label
    Friend WithEvents lblDirectory As Label
    Friend WithEvents lblDrive As Label
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnFind As Button
    Friend WithEvents cbDrives As ComboBox
    Friend WithEvents tvDirectories As TreeView
    Friend WithEvents lvCompanies As ListView
    Friend WithEvents hdrCompanyPath As ColumnHeader
    Friend WithEvents hdrCompany As ColumnHeader
    Friend WithEvents hdrVersion As ColumnHeader
    Friend WithEvents hdrLastAccess As ColumnHeader
    Friend WithEvents lblPath As Label
    Friend WithEvents tbPath As TextBox
End Class
