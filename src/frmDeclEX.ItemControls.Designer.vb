Partial Class frmDeclEX
    Inherits System.Windows.Forms.Form

    Private WithEvents columnHeader20 As System.Windows.Forms.ColumnHeader
    Private WithEvents columnHeader23 As System.Windows.Forms.ColumnHeader
    Private WithEvents columnHeader24 As System.Windows.Forms.ColumnHeader
    Private WithEvents columnHeader25 As System.Windows.Forms.ColumnHeader
    Private WithEvents columnHeader26 As System.Windows.Forms.ColumnHeader
    Private WithEvents txInvItem_Inv As System.Windows.Forms.TextBox
    Private WithEvents label4 As System.Windows.Forms.Label
    Private WithEvents txBrand_Inv As System.Windows.Forms.TextBox
    Private WithEvents label7 As System.Windows.Forms.Label
    Private WithEvents txInvNo_Inv As System.Windows.Forms.TextBox
    Private WithEvents label5 As System.Windows.Forms.Label
    Private WithEvents txtGoodsDescriptionEnglish_Inv As System.Windows.Forms.TextBox
    Private WithEvents txtGoodsDescriptionThai_Inv As System.Windows.Forms.TextBox
    Private WithEvents label65 As System.Windows.Forms.Label
    Private WithEvents label66 As System.Windows.Forms.Label
    Private WithEvents txItemNo_Inv As System.Windows.Forms.TextBox
    Private WithEvents label9 As System.Windows.Forms.Label
    Private WithEvents txRemark_Inv As System.Windows.Forms.TextBox
    Private WithEvents label46 As System.Windows.Forms.Label
    Private WithEvents txOriginCountry_Inv As System.Windows.Forms.TextBox
    Private WithEvents Label44 As System.Windows.Forms.Label
    Private WithEvents cbOriginCountry_Inv As System.Windows.Forms.ComboBox
    Private WithEvents txPurchaseCountry_Inv As System.Windows.Forms.TextBox
    Private WithEvents Label58 As System.Windows.Forms.Label
    Private WithEvents cbPurchaseCountry_Inv As System.Windows.Forms.ComboBox
    Friend WithEvents txGov As System.Windows.Forms.TextBox
    Friend WithEvents cbGov As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txComTax As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txComBranch As System.Windows.Forms.TextBox
    Friend WithEvents txComName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents cbCtrlOfficeCode As System.Windows.Forms.ComboBox
    Private WithEvents cbADischarge As System.Windows.Forms.ComboBox
    Private WithEvents Label17 As System.Windows.Forms.Label
    Private WithEvents txADischarge As System.Windows.Forms.TextBox
End Class
