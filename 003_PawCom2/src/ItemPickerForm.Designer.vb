<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ItemPickerForm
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ItemPickerForm))
        Me.ItemListView = New System.Windows.Forms.ListView
        Me.IdColumn = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.DescriptionColumn = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ClassColumn = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.NextButton = New System.Windows.Forms.Button
        Me.FindButton = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        Me.OkButton = New System.Windows.Forms.Button
        Me.IconList = New System.Windows.Forms.ImageList(Me.components)
        Me.SearchLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ItemListView
        '
        Me.ItemListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.IdColumn, Me.DescriptionColumn, Me.ClassColumn})
        Me.ItemListView.FullRowSelect = True
        Me.ItemListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ItemListView.Location = New System.Drawing.Point(0, 0)
        Me.ItemListView.MultiSelect = False
        Me.ItemListView.Name = "ListViewFoundIn"
        Me.ItemListView.Size = New System.Drawing.Size(490, 155)
        Me.ItemListView.TabIndex = 6
        Me.ItemListView.UseCompatibleStateImageBehavior = False
        Me.ItemListView.View = System.Windows.Forms.View.Details
        Me.ItemListView.VirtualMode = True
        '
        'IdColumn
        '
        Me.IdColumn.Text = "Item ID"
        Me.IdColumn.Width = 150
        '
        'DescriptionColumn
        '
        Me.DescriptionColumn.Text = "Description"
        Me.DescriptionColumn.Width = 200
        '
        'ClassColumn
        '
        Me.ClassColumn.Text = "Class"
        Me.ClassColumn.Width = 100
        '
        'NextButton
        '
        Me.NextButton.FlatAppearance.BorderSize = 0
        Me.NextButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.NextButton.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.NextButton.Location = New System.Drawing.Point(129, 155)
        Me.NextButton.Margin = New System.Windows.Forms.Padding(0)
        Me.NextButton.Name = "cmdCancel"
        Me.NextButton.Size = New System.Drawing.Size(43, 36)
        Me.NextButton.TabIndex = 13
        Me.NextButton.UseVisualStyleBackColor = True
        '
        'FindButton
        '
        Me.FindButton.FlatAppearance.BorderSize = 0
        Me.FindButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.FindButton.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.FindButton.Location = New System.Drawing.Point(86, 155)
        Me.FindButton.Margin = New System.Windows.Forms.Padding(0)
        Me.FindButton.Name = "cmdOK"
        Me.FindButton.Size = New System.Drawing.Size(43, 36)
        Me.FindButton.TabIndex = 12
        Me.FindButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.FlatAppearance.BorderSize = 0
        Me.CancelButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CancelButton.Image = CType(resources.GetObject("cmdDown.Image"), System.Drawing.Image)
        Me.CancelButton.Location = New System.Drawing.Point(43, 155)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(0)
        Me.CancelButton.Name = "cmdDown"
        Me.CancelButton.Size = New System.Drawing.Size(43, 36)
        Me.CancelButton.TabIndex = 11
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.FlatAppearance.BorderSize = 0
        Me.OkButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.OkButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.OkButton.ImageKey = "up.bmp"
        Me.OkButton.Location = New System.Drawing.Point(0, 155)
        Me.OkButton.Margin = New System.Windows.Forms.Padding(0)
        Me.OkButton.Name = "cmdUp"
        Me.OkButton.Size = New System.Drawing.Size(43, 36)
        Me.OkButton.TabIndex = 10
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'IconList
        '
        Me.IconList.ImageStream = CType(resources.GetObject("ImageListToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IconList.TransparentColor = System.Drawing.Color.Transparent
        Me.IconList.Images.SetKeyName(0, "up.bmp")
        Me.IconList.Images.SetKeyName(1, "down.bmp")
        Me.IconList.Images.SetKeyName(2, "ok.bmp")
        Me.IconList.Images.SetKeyName(3, "cancel.bmp")
        '
        'SearchLabel
        '
        Me.SearchLabel.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchLabel.Location = New System.Drawing.Point(223, 162)
        Me.SearchLabel.Name = "Label1"
        Me.SearchLabel.Size = New System.Drawing.Size(255, 19)
        Me.SearchLabel.TabIndex = 14
        Me.SearchLabel.Text = "Label1"
        '
        'ItemPickerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(490, 191)
        Me.ControlBox = False
        Me.Controls.Add(Me.SearchLabel)
        Me.Controls.Add(Me.NextButton)
        Me.Controls.Add(Me.FindButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.ItemListView)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFindLineItems"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ItemListView As System.Windows.Forms.ListView
    Friend WithEvents IdColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents DescriptionColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents ClassColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents FindButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents IconList As System.Windows.Forms.ImageList
    Friend WithEvents SearchLabel As System.Windows.Forms.Label
End Class
