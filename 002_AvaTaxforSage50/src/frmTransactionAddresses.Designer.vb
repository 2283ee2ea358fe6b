<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTransactionAddresses
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lvAddresses = New System.Windows.Forms.ListView()
        Me.ColumnId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTransactionId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnBoundaryLevel = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnLine1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnLine2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnLine3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnCity = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnRegion = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnPostalCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnCountry = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTaxRegionId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnLatitude = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnLongitude = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvLocationTypes = New System.Windows.Forms.ListView()
        Me.ColumnDocumentLocationTypeId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnDocumentId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnDocumentAddressId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnLocationTypeCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SuspendLayout()
        '
        'lvAddresses
        '
        Me.lvAddresses.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnId, Me.ColumnTransactionId, Me.ColumnBoundaryLevel, Me.ColumnLine1, Me.ColumnLine2, Me.ColumnLine3, Me.ColumnCity, Me.ColumnRegion, Me.ColumnPostalCode, Me.ColumnCountry, Me.ColumnTaxRegionId, Me.ColumnLatitude, Me.ColumnLongitude})
        Me.lvAddresses.Location = New System.Drawing.Point(18, 24)
        Me.lvAddresses.Name = "lvAddresses"
        Me.lvAddresses.Size = New System.Drawing.Size(1276, 201)
        Me.lvAddresses.TabIndex = 0
        Me.lvAddresses.UseCompatibleStateImageBehavior = False
        Me.lvAddresses.View = System.Windows.Forms.View.Details
        '
        'ColumnId
        '
        Me.ColumnId.Text = "Id"
        Me.ColumnId.Width = 90
        '
        'ColumnTransactionId
        '
        Me.ColumnTransactionId.Text = "TrainsactionId"
        Me.ColumnTransactionId.Width = 80
        '
        'ColumnBoundaryLevel
        '
        Me.ColumnBoundaryLevel.Text = "BoundaryLevel"
        Me.ColumnBoundaryLevel.Width = 90
        '
        'ColumnLine1
        '
        Me.ColumnLine1.Text = "line1"
        Me.ColumnLine1.Width = 140
        '
        'ColumnLine2
        '
        Me.ColumnLine2.Text = "Line2"
        Me.ColumnLine2.Width = 140
        '
        'ColumnLine3
        '
        Me.ColumnLine3.Text = "Line3"
        Me.ColumnLine3.Width = 140
        '
        'ColumnCity
        '
        Me.ColumnCity.Text = "City"
        Me.ColumnCity.Width = 100
        '
        'ColumnRegion
        '
        Me.ColumnRegion.Text = "Region"
        '
        'ColumnPostalCode
        '
        Me.ColumnPostalCode.Text = "PostalCode"
        Me.ColumnPostalCode.Width = 70
        '
        'ColumnCountry
        '
        Me.ColumnCountry.Text = "Country"
        '
        'ColumnTaxRegionId
        '
        Me.ColumnTaxRegionId.Text = "TaxRegionId"
        Me.ColumnTaxRegionId.Width = 80
        '
        'ColumnLatitude
        '
        Me.ColumnLatitude.Text = "Latitude"
        Me.ColumnLatitude.Width = 80
        '
        'ColumnLongitude
        '
        Me.ColumnLongitude.Text = "Longitude"
        Me.ColumnLongitude.Width = 80
        '
        'lvLocationTypes
        '
        Me.lvLocationTypes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnDocumentLocationTypeId, Me.ColumnDocumentId, Me.ColumnDocumentAddressId, Me.ColumnLocationTypeCode})
        Me.lvLocationTypes.Location = New System.Drawing.Point(21, 248)
        Me.lvLocationTypes.Name = "lvLocationTypes"
        Me.lvLocationTypes.Size = New System.Drawing.Size(1272, 160)
        Me.lvLocationTypes.TabIndex = 1
        Me.lvLocationTypes.UseCompatibleStateImageBehavior = False
        Me.lvLocationTypes.View = System.Windows.Forms.View.Details
        '
        'ColumnDocumentLocationTypeId
        '
        Me.ColumnDocumentLocationTypeId.Text = "DocumentLocationTypeId"
        Me.ColumnDocumentLocationTypeId.Width = 136
        '
        'ColumnDocumentId
        '
        Me.ColumnDocumentId.Text = "DocumentId"
        Me.ColumnDocumentId.Width = 74
        '
        'ColumnDocumentAddressId
        '
        Me.ColumnDocumentAddressId.Text = "DocumentAddressId"
        Me.ColumnDocumentAddressId.Width = 114
        '
        'ColumnLocationTypeCode
        '
        Me.ColumnLocationTypeCode.Text = "ColumnLocationTypeCode"
        Me.ColumnLocationTypeCode.Width = 147
        '
        'frmTransactionAddresses
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1308, 433)
        Me.Controls.Add(Me.lvLocationTypes)
        Me.Controls.Add(Me.lvAddresses)
        Me.Name = "frmTransactionAddresses"
        Me.Text = "frmTransactionAddresses"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lvAddresses As ListView
    Friend WithEvents ColumnId As ColumnHeader
    Friend WithEvents ColumnTransactionId As ColumnHeader
    Friend WithEvents ColumnBoundaryLevel As ColumnHeader
    Friend WithEvents ColumnLine1 As ColumnHeader
    Friend WithEvents ColumnLine2 As ColumnHeader
    Friend WithEvents ColumnLine3 As ColumnHeader
    Friend WithEvents ColumnCity As ColumnHeader
    Friend WithEvents ColumnRegion As ColumnHeader
    Friend WithEvents ColumnPostalCode As ColumnHeader
    Friend WithEvents ColumnCountry As ColumnHeader
    Friend WithEvents ColumnTaxRegionId As ColumnHeader
    Friend WithEvents ColumnLatitude As ColumnHeader
    Friend WithEvents ColumnLongitude As ColumnHeader
    Friend WithEvents lvLocationTypes As ListView
    Friend WithEvents ColumnDocumentLocationTypeId As ColumnHeader
    Friend WithEvents ColumnDocumentId As ColumnHeader
    Friend WithEvents ColumnDocumentAddressId As ColumnHeader
    Friend WithEvents ColumnLocationTypeCode As ColumnHeader
End Class
