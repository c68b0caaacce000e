Partial Public Class frmDeclEX
    Inherits System.Windows.Forms.Form
    Private WithEvents cbARelease As System.Windows.Forms.ComboBox
    Private WithEvents Label16 As System.Windows.Forms.Label
    Private WithEvents txARelease As System.Windows.Forms.TextBox
    Private WithEvents dtpDeparture As System.Windows.Forms.DateTimePicker
    Private WithEvents dtpArrival As System.Windows.Forms.DateTimePicker
    Private WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txInformName As System.Windows.Forms.ComboBox
    Friend WithEvents txInformId As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Private WithEvents Label10 As System.Windows.Forms.Label
    Private WithEvents txSenderRegistrationID As System.Windows.Forms.TextBox
    Private WithEvents txCharacteristic_Inv As System.Windows.Forms.TextBox
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents txStatCode_Inv As System.Windows.Forms.TextBox
    Private WithEvents label84 As System.Windows.Forms.Label
    Private WithEvents label99 As System.Windows.Forms.Label
    Private WithEvents txDGGoodsINform_Inv As System.Windows.Forms.TextBox
    Private WithEvents Label19 As System.Windows.Forms.Label
    Private WithEvents txDGGoodsEN_Inv As System.Windows.Forms.TextBox
    Private WithEvents txDGGoodsTH_Inv As System.Windows.Forms.TextBox
    Private WithEvents Label11 As System.Windows.Forms.Label
    Private WithEvents Label13 As System.Windows.Forms.Label
    Private WithEvents txDeclarItem_Inv As System.Windows.Forms.TextBox
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents cbWeightUnit As System.Windows.Forms.ComboBox
    Private WithEvents txWeight_Inv As System.Windows.Forms.TextBox
    Private WithEvents Label25 As System.Windows.Forms.Label
    Private WithEvents cbInvoiceQuantityUnit_Inv As System.Windows.Forms.ComboBox
    Private WithEvents txInvoiceQuantity_Inv As System.Windows.Forms.TextBox
    Private WithEvents label48 As System.Windows.Forms.Label
    Private WithEvents cbPackageUnit_Inv As System.Windows.Forms.ComboBox
    Private WithEvents txPackage_Inv As System.Windows.Forms.TextBox
    Private WithEvents label45 As System.Windows.Forms.Label
    Friend WithEvents cbResGoods_Inv As System.Windows.Forms.ComboBox
    Private WithEvents Label24 As System.Windows.Forms.Label
End Class
