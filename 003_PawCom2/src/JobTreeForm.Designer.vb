<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JobTreeForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(JobTreeForm))
        Me.TreeView_JobData = New System.Windows.Forms.TreeView()
        Me.mwbtner_Cancel = New System.Windows.Forms.Button()
        Me.mwbtner_OKAY = New System.Windows.Forms.Button()
        Me.ImageList_Main = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'TreeView_JobData
        '
        Me.TreeView_JobData.Location = New System.Drawing.Point(0, 0)
        Me.TreeView_JobData.Name = "TreeView_JobData"
        Me.TreeView_JobData.Size = New System.Drawing.Size(398, 170)
        Me.TreeView_JobData.TabIndex = 0
        '
        'mwbtner_Cancel
        '
        Me.mwbtner_Cancel.FlatAppearance.BorderSize = 0
        Me.mwbtner_Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.mwbtner_Cancel.Image = CType(resources.GetObject("mwbtner_Cancel.Image"), System.Drawing.Image)
        Me.mwbtner_Cancel.Location = New System.Drawing.Point(43, 170)
        Me.mwbtner_Cancel.Margin = New System.Windows.Forms.Padding(0)
        Me.mwbtner_Cancel.Name = "mwbtner_Cancel"
        Me.mwbtner_Cancel.Size = New System.Drawing.Size(43, 36)
        Me.mwbtner_Cancel.TabIndex = 6
        Me.mwbtner_Cancel.UseVisualStyleBackColor = True
        '
        'mwbtner_OKAY
        '
        Me.mwbtner_OKAY.FlatAppearance.BorderSize = 0
        Me.mwbtner_OKAY.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.mwbtner_OKAY.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.mwbtner_OKAY.ImageKey = "CheckIcon.bmp"
        Me.mwbtner_OKAY.Location = New System.Drawing.Point(0, 170)
        Me.mwbtner_OKAY.Margin = New System.Windows.Forms.Padding(0)
        Me.mwbtner_OKAY.Name = "mwbtner_OKAY"
        Me.mwbtner_OKAY.Size = New System.Drawing.Size(43, 36)
        Me.mwbtner_OKAY.TabIndex = 5
        Me.mwbtner_OKAY.UseVisualStyleBackColor = True
        '
        'ImageList_Main
        '
        Me.ImageList_Main.ImageStream = CType(resources.GetObject("ImageList_Main.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_Main.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_Main.Images.SetKeyName(0, "BoxEmptyIcon.bmp")
        Me.ImageList_Main.Images.SetKeyName(1, "BoxCheckIcon.bmp")
        Me.ImageList_Main.Images.SetKeyName(2, "CrossIcon.bmp")
        Me.ImageList_Main.Images.SetKeyName(3, "CheckIcon.bmp")
        '
        'frm_PickFromTree
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(398, 207)
        Me.ControlBox = False
        Me.Controls.Add(Me.mwbtner_Cancel)
        Me.Controls.Add(Me.mwbtner_OKAY)
        Me.Controls.Add(Me.TreeView_JobData)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_PickFromTree"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TreeView_JobData As System.Windows.Forms.TreeView
    Friend WithEvents mwbtner_Cancel As System.Windows.Forms.Button
    Friend WithEvents mwbtner_OKAY As System.Windows.Forms.Button
    Friend WithEvents ImageList_Main As System.Windows.Forms.ImageList
End Class
