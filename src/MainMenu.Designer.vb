<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainMenu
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
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMainscreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImpDecl = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportXML = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaster = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaster_Autherity = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaster_Broker = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaster_country = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaster_Currency = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaster_Currency_IM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaster_Customer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaster_GoodsLocation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaster_Govtax = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaster_Manager = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaster_Measurement = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaster_PackUnit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaster_Port = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaster_Product = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaster_ReqFactName = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaster_ResGoods = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaster_Shedno = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaster_Statistic = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaster_Tariff = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaster_Unit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFrm_CanReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFrm_RestrictedReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFrm_TransReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFrm_TransStatusReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConfig = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCompanyconfig = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFrmUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFrmFactory = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDw_auditlog = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuMaster, Me.mnuReport, Me.mnuSetting})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1024, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMainscreen, Me.mnuImpDecl, Me.mnuImportXML})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Text = "File"
        '
        'mnuMainscreen
        '
        Me.mnuMainscreen.Name = "mnuMainscreen"
        Me.mnuMainscreen.Tag = "mainscreen"
        Me.mnuMainscreen.Text = "Main Screen Data"
        '
        'mnuImpDecl
        '
        Me.mnuImpDecl.Name = "mnuImpDecl"
        Me.mnuImpDecl.Tag = "frmImpDecl"
        Me.mnuImpDecl.Text = "Import Invoice (EzyPlus)"
        '
        'mnuImportXML
        '
        Me.mnuImportXML.Name = "mnuImportXML"
        Me.mnuImportXML.Tag = "frmImportXML"
        Me.mnuImportXML.Text = "Import File Invoice"
        '
        'mnuMaster
        '
        Me.mnuMaster.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMaster_Autherity, Me.mnuMaster_Broker, Me.mnuMaster_country, Me.mnuMaster_Currency, Me.mnuMaster_Currency_IM, Me.mnuMaster_Customer, Me.mnuMaster_GoodsLocation, Me.mnuMaster_Govtax, Me.mnuMaster_Manager, Me.mnuMaster_Measurement, Me.mnuMaster_PackUnit, Me.mnuMaster_Port, Me.mnuMaster_Product, Me.mnuMaster_ReqFactName, Me.mnuMaster_ResGoods, Me.mnuMaster_Shedno, Me.mnuMaster_Statistic, Me.mnuMaster_Tariff, Me.mnuMaster_Unit})
        Me.mnuMaster.Name = "mnuMaster"
        Me.mnuMaster.Text = "Master"
        '
        'mnuMaster_Autherity
        '
        Me.mnuMaster_Autherity.Name = "mnuMaster_Autherity"
        Me.mnuMaster_Autherity.Tag = "Master_Autherity"
        Me.mnuMaster_Autherity.Text = "Authority"
        '
        'mnuMaster_Broker
        '
        Me.mnuMaster_Broker.Name = "mnuMaster_Broker"
        Me.mnuMaster_Broker.Tag = "Master_Broker"
        Me.mnuMaster_Broker.Text = "Broker"
        '
        'mnuMaster_country
        '
        Me.mnuMaster_country.Name = "mnuMaster_country"
        Me.mnuMaster_country.Tag = "Master_country"
        Me.mnuMaster_country.Text = "Country"
        '
        'mnuMaster_Currency
        '
        Me.mnuMaster_Currency.Name = "mnuMaster_Currency"
        Me.mnuMaster_Currency.Tag = "Master_Currency"
        Me.mnuMaster_Currency.Text = "Currency"
        '
        'mnuMaster_Currency_IM
        '
        Me.mnuMaster_Currency_IM.Name = "mnuMaster_Currency_IM"
        Me.mnuMaster_Currency_IM.Tag = "Master_Currency_IM"
        Me.mnuMaster_Currency_IM.Text = "Currency Import"
        '
        'mnuMaster_Customer
        '
        Me.mnuMaster_Customer.Name = "mnuMaster_Customer"
        Me.mnuMaster_Customer.Tag = "Master_Customer"
        Me.mnuMaster_Customer.Text = "Customer"
        '
        'mnuMaster_GoodsLocation
        '
        Me.mnuMaster_GoodsLocation.Name = "mnuMaster_GoodsLocation"
        Me.mnuMaster_GoodsLocation.Tag = "Master_GoodsLocation"
        Me.mnuMaster_GoodsLocation.Text = "Goods Location"
        '
        'mnuMaster_Govtax
        '
        Me.mnuMaster_Govtax.Name = "mnuMaster_Govtax"
        Me.mnuMaster_Govtax.Tag = "Master_Govtax"
        Me.mnuMaster_Govtax.Text = "Goverment"
        '
        'mnuMaster_Manager
        '
        Me.mnuMaster_Manager.Name = "mnuMaster_Manager"
        Me.mnuMaster_Manager.Tag = "Master_Manager"
        Me.mnuMaster_Manager.Text = "Personal"
        '
        'mnuMaster_Measurement
        '
        Me.mnuMaster_Measurement.Name = "mnuMaster_Measurement"
        Me.mnuMaster_Measurement.Tag = "Master_Measurement"
        Me.mnuMaster_Measurement.Text = "Measurement"
        '
        'mnuMaster_PackUnit
        '
        Me.mnuMaster_PackUnit.Name = "mnuMaster_PackUnit"
        Me.mnuMaster_PackUnit.Tag = "Master_PackUnit"
        Me.mnuMaster_PackUnit.Text = "Package Unit"
        '
        'mnuMaster_Port
        '
        Me.mnuMaster_Port.Name = "mnuMaster_Port"
        Me.mnuMaster_Port.Tag = "Master_Port"
        Me.mnuMaster_Port.Text = "Control Agent Port"
        '
        'mnuMaster_Product
        '
        Me.mnuMaster_Product.Name = "mnuMaster_Product"
        Me.mnuMaster_Product.Tag = "Master_Product"
        Me.mnuMaster_Product.Text = "Product"
        '
        'mnuMaster_ReqFactName
        '
        Me.mnuMaster_ReqFactName.Name = "mnuMaster_ReqFactName"
        Me.mnuMaster_ReqFactName.Tag = "Master_ReqFactName"
        Me.mnuMaster_ReqFactName.Text = "Request Fact Name"
        '
        'mnuMaster_ResGoods
        '
        Me.mnuMaster_ResGoods.Name = "mnuMaster_ResGoods"
        Me.mnuMaster_ResGoods.Tag = "Master_ResGoods"
        Me.mnuMaster_ResGoods.Text = "Restricted Goods"
        '
        'mnuMaster_Shedno
        '
        Me.mnuMaster_Shedno.Name = "mnuMaster_Shedno"
        Me.mnuMaster_Shedno.Tag = "Master_Shedno"
        Me.mnuMaster_Shedno.Text = "Local Port"
        '
        'mnuMaster_Statistic
        '
        Me.mnuMaster_Statistic.Name = "mnuMaster_Statistic"
        Me.mnuMaster_Statistic.Tag = "Master_Statistic"
        Me.mnuMaster_Statistic.Text = "Statistic Code"
        '
        'mnuMaster_Tariff
        '
        Me.mnuMaster_Tariff.Name = "mnuMaster_Tariff"
        Me.mnuMaster_Tariff.Tag = "Master_Tariff"
        Me.mnuMaster_Tariff.Text = "Tariff"
        '
        'mnuMaster_Unit
        '
        Me.mnuMaster_Unit.Name = "mnuMaster_Unit"
        Me.mnuMaster_Unit.Tag = "Master_Unit"
        Me.mnuMaster_Unit.Text = "Unit"
        '
        'mnuReport
        '
        Me.mnuReport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFrm_CanReport, Me.mnuFrm_RestrictedReport, Me.mnuFrm_TransReport, Me.mnuFrm_TransStatusReport})
        Me.mnuReport.Name = "mnuReport"
        Me.mnuReport.Text = "Report"
        '
        'mnuFrm_CanReport
        '
        Me.mnuFrm_CanReport.Name = "mnuFrm_CanReport"
        Me.mnuFrm_CanReport.Tag = "Frm_CanReport"
        Me.mnuFrm_CanReport.Text = "Cancel Report"
        '
        'mnuFrm_RestrictedReport
        '
        Me.mnuFrm_RestrictedReport.Name = "mnuFrm_RestrictedReport"
        Me.mnuFrm_RestrictedReport.Tag = "Frm_RestrictedReport"
        Me.mnuFrm_RestrictedReport.Text = "Restricted Goods Report"
        '
        'mnuFrm_TransReport
        '
        Me.mnuFrm_TransReport.Name = "mnuFrm_TransReport"
        Me.mnuFrm_TransReport.Tag = "Frm_TransReport"
        Me.mnuFrm_TransReport.Text = "Transaction Report"
        '
        'mnuFrm_TransStatusReport
        '
        Me.mnuFrm_TransStatusReport.Name = "mnuFrm_TransStatusReport"
        Me.mnuFrm_TransStatusReport.Tag = "Frm_TransStatusReport"
        Me.mnuFrm_TransStatusReport.Text = "Transaction Status Report"
        '
        'mnuSetting
        '
        Me.mnuSetting.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConfig, Me.mnuCompanyconfig, Me.mnuFrmUser, Me.mnuFrmFactory, Me.mnuDw_auditlog})
        Me.mnuSetting.Name = "mnuSetting"
        Me.mnuSetting.Text = "Setting"
        '
        'mnuConfig
        '
        Me.mnuConfig.Name = "mnuConfig"
        Me.mnuConfig.Tag = "Config"
        Me.mnuConfig.Text = "Configuration"
        '
        'mnuCompanyconfig
        '
        Me.mnuCompanyconfig.Name = "mnuCompanyconfig"
        Me.mnuCompanyconfig.Tag = "Companyconfig"
        Me.mnuCompanyconfig.Text = "Owner Profile"
        '
        'mnuFrmUser
        '
        Me.mnuFrmUser.Name = "mnuFrmUser"
        Me.mnuFrmUser.Tag = "FrmUser"
        Me.mnuFrmUser.Text = "User Managment"
        '
        'mnuFrmFactory
        '
        Me.mnuFrmFactory.Name = "mnuFrmFactory"
        Me.mnuFrmFactory.Tag = "FrmFactory"
        Me.mnuFrmFactory.Text = "Factory List"
        '
        'mnuDw_auditlog
        '
        Me.mnuDw_auditlog.Name = "mnuDw_auditlog"
        Me.mnuDw_auditlog.Tag = "dw_auditlog"
        Me.mnuDw_auditlog.Text = "Send & Recieve Transaction"
        '
        'MainMenu
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1024, 700)
        Me.Controls.Add(Me.MenuStrip1)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MainMenu"
        Me.Text = "Restricted Goods Permit"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMainscreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImpDecl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportXML As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMaster As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMaster_Autherity As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMaster_Broker As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMaster_country As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMaster_Currency As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMaster_Currency_IM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMaster_Customer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMaster_GoodsLocation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMaster_Govtax As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMaster_Manager As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMaster_Measurement As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMaster_PackUnit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMaster_Port As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMaster_Product As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMaster_ReqFactName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMaster_ResGoods As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMaster_Shedno As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMaster_Statistic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMaster_Tariff As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMaster_Unit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFrm_CanReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFrm_RestrictedReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFrm_TransReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFrm_TransStatusReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCompanyconfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFrmUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFrmFactory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDw_auditlog As System.Windows.Forms.ToolStripMenuItem
End Class
