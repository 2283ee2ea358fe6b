<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecordListDialog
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
        Me.ItemListView = New System.Windows.Forms.ListView
        Me.IdColumn = New System.Windows.Forms.ColumnHeader
        Me.FirstColumn = New System.Windows.Forms.ColumnHeader
        Me.SecondColumn = New System.Windows.Forms.ColumnHeader
        Me.OkButton = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        Me.FindButton = New System.Windows.Forms.Button
        Me.NextButton = New System.Windows.Forms.Button
        Me.SearchLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ItemListView
        '
        Me.ItemListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.IdColumn, Me.FirstColumn, Me.SecondColumn})
        Me.ItemListView.FullRowSelect = True
        Me.ItemListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ItemListView.HideSelection = False
        Me.ItemListView.Location = New System.Drawing.Point(0, 0)
        Me.ItemListView.MultiSelect = False
        Me.ItemListView.Name = "ItemListView"
        Me.ItemListView.Size = New System.Drawing.Size(490, 155)
        Me.ItemListView.TabIndex = 0
        Me.ItemListView.UseCompatibleStateImageBehavior = False
        Me.ItemListView.View = System.Windows.Forms.View.Details
        '
        'IdColumn
        '
        Me.IdColumn.Width = 150
        '
        'FirstColumn
        '
        Me.FirstColumn.Width = 200
        '
        'SecondColumn
        '
        Me.SecondColumn.Width = 100
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(0, 158)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(50, 30)
        Me.OkButton.TabIndex = 1
        Me.OkButton.Text = "OK"
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(50, 158)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(50, 30)
        Me.CancelButton.TabIndex = 2
        Me.CancelButton.Text = "Cancel"
        '
        'FindButton
        '
        Me.FindButton.Location = New System.Drawing.Point(100, 158)
        Me.FindButton.Name = "FindButton"
        Me.FindButton.Size = New System.Drawing.Size(50, 30)
        Me.FindButton.TabIndex = 3
        Me.FindButton.Text = "Find"
        '
        'NextButton
        '
        Me.NextButton.Location = New System.Drawing.Point(150, 158)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.Size = New System.Drawing.Size(50, 30)
        Me.NextButton.TabIndex = 4
        Me.NextButton.Text = "Next"
        '
        'SearchLabel
        '
        Me.SearchLabel.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchLabel.Location = New System.Drawing.Point(223, 162)
        Me.SearchLabel.Name = "SearchLabel"
        Me.SearchLabel.Size = New System.Drawing.Size(255, 19)
        Me.SearchLabel.TabIndex = 5
        '
        'RecordListDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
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
        Me.Name = "RecordListDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ItemListView As System.Windows.Forms.ListView
    Friend WithEvents IdColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents FirstColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents SecondColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents FindButton As System.Windows.Forms.Button
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents SearchLabel As System.Windows.Forms.Label
End Class
