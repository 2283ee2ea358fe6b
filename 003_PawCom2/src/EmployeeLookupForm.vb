<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class EmployeeLookupForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is disposed only on an explicit Dispose call, not when the
        ' finalizer runs.
        Try
            If disposing AndAlso components IsNot Nothing Then
                ' Disposing the container also releases ButtonImages, because that image list was
                ' created with this container as its owner.
                components.Dispose()
            End If
        Finally
            ' The base class disposes in Finally, so the form and its controls are released even
            ' if the component container throws.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EmployeeLookupForm))
        Me.EmployeeList = New System.Windows.Forms.ListView()
        Me.IdColumn = New System.Windows.Forms.ColumnHeader()
        Me.NameColumn = New System.Windows.Forms.ColumnHeader()
        Me.AddressColumn = New System.Windows.Forms.ColumnHeader()
        Me.NextButton = New System.Windows.Forms.Button()
        Me.FindButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.ButtonImages = New System.Windows.Forms.ImageList(Me.components)
        Me.SearchLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'EmployeeList
        '
        Me.EmployeeList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.IdColumn, Me.NameColumn, Me.AddressColumn})
        Me.EmployeeList.FullRowSelect = True
        Me.EmployeeList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.EmployeeList.Location = New System.Drawing.Point(0, 0)
        Me.EmployeeList.MultiSelect = False
        Me.EmployeeList.Name = "EmployeestList"
        Me.EmployeeList.Size = New System.Drawing.Size(490, 155)
        Me.EmployeeList.TabIndex = 6
        Me.EmployeeList.UseCompatibleStateImageBehavior = False
        Me.EmployeeList.View = System.Windows.Forms.View.Details
        Me.EmployeeList.VirtualMode = True
        '
        'IdColumn
        '
        Me.IdColumn.Text = "Employee ID"
        Me.IdColumn.Width = 100
        '
        'NameColumn
        '
        Me.NameColumn.Text = "Name"
        Me.NameColumn.Width = 175
        '
        'AddressColumn
        '
        Me.AddressColumn.Text = "Address"
        Me.AddressColumn.Width = 175
        '
        'NextButton
        '
        Me.NextButton.FlatAppearance.BorderSize = 0
        Me.NextButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.NextButton.Image = CType(resources.GetObject("cmdFirst.Image"), System.Drawing.Image)
        Me.NextButton.Location = New System.Drawing.Point(129, 155)
        Me.NextButton.Margin = New System.Windows.Forms.Padding(0)
        Me.NextButton.Name = "cmdFirst"
        Me.NextButton.Size = New System.Drawing.Size(43, 36)
        Me.NextButton.TabIndex = 13
        Me.NextButton.UseVisualStyleBackColor = True
        '
        'FindButton
        '
        Me.FindButton.FlatAppearance.BorderSize = 0
        Me.FindButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.FindButton.Image = CType(resources.GetObject("prvBtn.Image"), System.Drawing.Image)
        Me.FindButton.Location = New System.Drawing.Point(86, 155)
        Me.FindButton.Margin = New System.Windows.Forms.Padding(0)
        Me.FindButton.Name = "prvBtn"
        Me.FindButton.Size = New System.Drawing.Size(43, 36)
        Me.FindButton.TabIndex = 12
        Me.FindButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.FlatAppearance.BorderSize = 0
        Me.CancelButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CancelButton.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.CancelButton.Location = New System.Drawing.Point(43, 155)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(0)
        Me.CancelButton.Name = "btnOK"
        Me.CancelButton.Size = New System.Drawing.Size(43, 36)
        Me.CancelButton.TabIndex = 11
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.FlatAppearance.BorderSize = 0
        Me.OkButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.OkButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.OkButton.ImageKey = "avi.ico"
        Me.OkButton.Location = New System.Drawing.Point(0, 155)
        Me.OkButton.Margin = New System.Windows.Forms.Padding(0)
        Me.OkButton.Name = "nextBtn"
        Me.OkButton.Size = New System.Drawing.Size(43, 36)
        Me.OkButton.TabIndex = 10
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'ButtonImages
        '
        Me.ButtonImages.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonImages.TransparentColor = System.Drawing.Color.Transparent
        Me.ButtonImages.Images.SetKeyName(0, "pawcomBmp.bmp")
        Me.ButtonImages.Images.SetKeyName(1, "avi.ico")
        Me.ButtonImages.Images.SetKeyName(2, "pre.ico")
        Me.ButtonImages.Images.SetKeyName(3, "next.ico")
        '
        'SearchLabel
        '
        Me.SearchLabel.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchLabel.Location = New System.Drawing.Point(226, 165)
        Me.SearchLabel.Name = "lblBLL"
        Me.SearchLabel.Size = New System.Drawing.Size(246, 18)
        Me.SearchLabel.TabIndex = 14
        Me.SearchLabel.Text = " "
        '
        'EmployeeLookupForm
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
        Me.Controls.Add(Me.EmployeeList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPopupForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' WithEvents lets the Handles clauses in the other part of this class bind to these controls,
    ''' so renaming a field here breaks those handlers.
    ''' </summary>
    Friend WithEvents EmployeeList As System.Windows.Forms.ListView
    ''' <summary>
    ''' The three column widths add up to 450 of the list's 490 pixels (100 + 175 + 175), and with
    ''' the header style set to None these column texts are never shown.
    ''' </summary>
    Friend WithEvents IdColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents NameColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents AddressColumn As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' The four buttons sit in one row of 43-pixel cells under the list, at x 0, 43, 86 and 129, in
    ''' the order OkButton, CancelButton, FindButton, NextButton.
    ''' </summary>
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents FindButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Only OkButton draws from this list, through the key avi.ico; the other buttons load their
    ''' images straight from the form resources.
    ''' </summary>
    Friend WithEvents ButtonImages As System.Windows.Forms.ImageList
    Friend WithEvents SearchLabel As System.Windows.Forms.Label
End Class
