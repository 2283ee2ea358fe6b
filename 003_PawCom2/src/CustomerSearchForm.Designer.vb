<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomerSearchForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CustomerSearchForm))
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnFind = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.lstCustomers = New System.Windows.Forms.ListView()
        Me.colId = New System.Windows.Forms.ColumnHeader()
        Me.colName = New System.Windows.Forms.ColumnHeader()
        Me.colPhone = New System.Windows.Forms.ColumnHeader()
        Me.imlButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnNext
        '
        Me.btnNext.FlatAppearance.BorderSize = 0
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnNext.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.btnNext.Location = New System.Drawing.Point(129, 155)
        Me.btnNext.Margin = New System.Windows.Forms.Padding(0)
        Me.btnNext.Name = "cmdCancel"
        Me.btnNext.Size = New System.Drawing.Size(43, 36)
        Me.btnNext.TabIndex = 9
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnFind
        '
        Me.btnFind.FlatAppearance.BorderSize = 0
        Me.btnFind.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnFind.Image = CType(resources.GetObject("btnFind.Image"), System.Drawing.Image)
        Me.btnFind.Location = New System.Drawing.Point(86, 155)
        Me.btnFind.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(43, 36)
        Me.btnFind.TabIndex = 8
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.FlatAppearance.BorderSize = 0
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Image = CType(resources.GetObject("btnMod.Image"), System.Drawing.Image)
        Me.btnCancel.Location = New System.Drawing.Point(43, 155)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(0)
        Me.btnCancel.Name = "btnMod"
        Me.btnCancel.Size = New System.Drawing.Size(43, 36)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSelect
        '
        Me.btnSelect.FlatAppearance.BorderSize = 0
        Me.btnSelect.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnSelect.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSelect.ImageKey = "add.bmp"
        Me.btnSelect.Location = New System.Drawing.Point(0, 155)
        Me.btnSelect.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSelect.Name = "btnAdd"
        Me.btnSelect.Size = New System.Drawing.Size(43, 36)
        Me.btnSelect.TabIndex = 6
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'lstCustomers
        '
        Me.lstCustomers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colId, Me.colName, Me.colPhone})
        Me.lstCustomers.FullRowSelect = True
        Me.lstCustomers.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstCustomers.Location = New System.Drawing.Point(0, 0)
        Me.lstCustomers.MultiSelect = False
        Me.lstCustomers.Name = "lstCustomers"
        Me.lstCustomers.Size = New System.Drawing.Size(490, 155)
        Me.lstCustomers.TabIndex = 5
        Me.lstCustomers.UseCompatibleStateImageBehavior = False
        Me.lstCustomers.View = System.Windows.Forms.View.Details
        Me.lstCustomers.VirtualMode = True
        '
        'colId
        '
        Me.colId.Text = "Customer"
        Me.colId.Width = 100
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 200
        '
        'colPhone
        '
        Me.colPhone.Text = "Phone Number"
        Me.colPhone.Width = 150
        '
        'imlButtons
        '
        Me.imlButtons.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlButtons.TransparentColor = System.Drawing.Color.Transparent
        Me.imlButtons.Images.SetKeyName(0, "selectcustomer-e.bmp")
        Me.imlButtons.Images.SetKeyName(1, "selectcustomer.bmp")
        Me.imlButtons.Images.SetKeyName(2, "add.bmp")
        Me.imlButtons.Images.SetKeyName(3, "add-e.bmp")
        '
        'lblSearch
        '
        Me.lblSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSearch.Location = New System.Drawing.Point(228, 164)
        Me.lblSearch.Name = "lblPartial"
        Me.lblSearch.Size = New System.Drawing.Size(250, 18)
        Me.lblSearch.TabIndex = 10
        Me.lblSearch.Text = "--"
        '
        'CustomerSearchForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(490, 191)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblSearch)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnFind)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.lstCustomers)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CustomerLookup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnFind As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents lstCustomers As System.Windows.Forms.ListView
    Friend WithEvents colId As System.Windows.Forms.ColumnHeader
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPhone As System.Windows.Forms.ColumnHeader
    Friend WithEvents imlButtons As System.Windows.Forms.ImageList
    Friend WithEvents lblSearch As System.Windows.Forms.Label
End Class
