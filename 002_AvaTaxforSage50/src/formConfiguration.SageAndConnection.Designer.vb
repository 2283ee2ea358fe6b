Partial Class formConfiguration
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Sage_TabPage As System.Windows.Forms.TabPage
    Friend WithEvents Conn_TabPage As System.Windows.Forms.TabPage
    Friend WithEvents Sage_Button_SelectCompany As System.Windows.Forms.Button
    Friend WithEvents Sage_Label_CompanyName As System.Windows.Forms.Label
    Friend WithEvents Sage_Label_2 As System.Windows.Forms.Label
    Friend WithEvents Sage_Label_1 As System.Windows.Forms.Label
    Friend WithEvents Sage_Label_CompanyPath As System.Windows.Forms.Label
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents Sage_Label_Version As System.Windows.Forms.Label
    Friend WithEvents Sage_Label_3 As System.Windows.Forms.Label
    Friend WithEvents Sage_TextBox_CompanyCode As System.Windows.Forms.TextBox
    Friend WithEvents Sage_Label_4 As System.Windows.Forms.Label
    Friend WithEvents Conn_GroupBox_Security As System.Windows.Forms.GroupBox
    Friend WithEvents Conn_Environment_Textbox_URL As System.Windows.Forms.TextBox
    Friend WithEvents Conn_Account_Label_2 As System.Windows.Forms.Label
    Friend WithEvents Conn_Environment_Label_URL As System.Windows.Forms.Label
    Friend WithEvents Conn_Button_TestConnection As System.Windows.Forms.Button
    Friend WithEvents Conn_Security_Button_Edit As System.Windows.Forms.Button
    Friend WithEvents Conn_Account_Label_5 As System.Windows.Forms.Label
    Friend WithEvents Conn_Account_Label_Expires As System.Windows.Forms.Label
    Friend WithEvents TaxCodes_TabPage As System.Windows.Forms.TabPage
    Friend WithEvents Address_TabPage As System.Windows.Forms.TabPage
    Friend WithEvents About_TabPage As System.Windows.Forms.TabPage
    Friend WithEvents About_Label_AppName As System.Windows.Forms.Label
    Friend WithEvents About_Label_1 As System.Windows.Forms.Label
    Friend WithEvents About_Label_7 As System.Windows.Forms.Label
    Friend WithEvents About_Label_6 As System.Windows.Forms.Label
    Friend WithEvents About_Label_4 As System.Windows.Forms.Label
    Friend WithEvents About_Label_3 As System.Windows.Forms.Label
    Friend WithEvents About_Label_2 As System.Windows.Forms.Label
    Friend WithEvents About_LinkLabel_Publisher As System.Windows.Forms.LinkLabel
    Friend WithEvents About_LinkLabel_TechSupport As System.Windows.Forms.LinkLabel
    Friend WithEvents About_LinkLabel_SupportInfo As System.Windows.Forms.LinkLabel
    Friend WithEvents About_LinkLabel_Updates As System.Windows.Forms.LinkLabel
    Friend WithEvents About_Label_Comment As System.Windows.Forms.Label
    Friend WithEvents About_Label_SupportTelephone As System.Windows.Forms.Label
    Friend WithEvents Address_CheckBox_ReturnAddressInUppercase As System.Windows.Forms.CheckBox
    Friend WithEvents Address_Button_Vendor As System.Windows.Forms.Button
    Friend WithEvents Address_Button_Customer As System.Windows.Forms.Button
    Friend WithEvents Address_Button_Company As System.Windows.Forms.Button
    Friend WithEvents Conn_Security_Textbox_Password As System.Windows.Forms.TextBox
    Friend WithEvents Conn_Security_Textbox_Username As System.Windows.Forms.TextBox
    Friend WithEvents Conn_Security_Label_Password As System.Windows.Forms.Label
    Friend WithEvents Conn_Security_Label_Username As System.Windows.Forms.Label
    Friend WithEvents TaxCodes_Label_1 As System.Windows.Forms.Label
    Friend WithEvents TaxCodes_ListView_ShipOptions As System.Windows.Forms.ListView
    Friend WithEvents lvShipOptionsShipMethod As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvShipOptionsFreightTaxCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents TaxCodes_ListView_ItemCodes As System.Windows.Forms.ListView
    Friend WithEvents lvItemCodesItemID As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvItemCodesTaxCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents TaxCodes_Label_2 As System.Windows.Forms.Label

End Class
