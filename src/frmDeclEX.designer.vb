Partial Class frmDeclEX
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDeclEX))
        Me.btList = New System.Windows.Forms.Button()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.dtpEDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpSDate = New System.Windows.Forms.DateTimePicker()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.btDelete = New System.Windows.Forms.Button()
        Me.TabCDetail = New System.Windows.Forms.TabControl()
        Me.tabPage2 = New System.Windows.Forms.TabPage()
        Me.dtpInvoiceDate_temp = New System.Windows.Forms.DateTimePicker()
        Me.btExport = New System.Windows.Forms.Button()
        Me.txPermitEXDate = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.btPrint = New System.Windows.Forms.Button()
        Me.txPermitDate = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.txPermit = New System.Windows.Forms.TextBox()
        Me.txReqFactName = New System.Windows.Forms.ComboBox()
        Me.txVesselName = New System.Windows.Forms.ComboBox()
        Me.btRef = New System.Windows.Forms.Button()
        Me.txAttorneyIDCard = New System.Windows.Forms.ComboBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txStatus = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txSenderRegistrationID = New System.Windows.Forms.TextBox()
        Me.txInformName = New System.Windows.Forms.ComboBox()
        Me.txInformId = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cbADischarge = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txADischarge = New System.Windows.Forms.TextBox()
        Me.cbARelease = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txARelease = New System.Windows.Forms.TextBox()
        Me.dtpDeparture = New System.Windows.Forms.DateTimePicker()
        Me.dtpArrival = New System.Windows.Forms.DateTimePicker()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txComTax = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txComBranch = New System.Windows.Forms.TextBox()
        Me.txComName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbCtrlOfficeCode = New System.Windows.Forms.ComboBox()
        Me.btAdd = New System.Windows.Forms.Button()
        Me.label40 = New System.Windows.Forms.Label()
        Me.txLoading = New System.Windows.Forms.TextBox()
        Me.label110 = New System.Windows.Forms.Label()
        Me.cbLoading = New System.Windows.Forms.ComboBox()
        Me.txDischarge = New System.Windows.Forms.TextBox()
        Me.label71 = New System.Windows.Forms.Label()
        Me.label111 = New System.Windows.Forms.Label()
        Me.cbDischarge = New System.Windows.Forms.ComboBox()
        Me.btClose = New System.Windows.Forms.Button()
        Me.txLicenseType = New System.Windows.Forms.TextBox()
        Me.dtpInvoiceDate = New System.Windows.Forms.DateTimePicker()
        Me.btSave = New System.Windows.Forms.Button()
        Me.groupBox3 = New System.Windows.Forms.GroupBox()
        Me.txGov = New System.Windows.Forms.TextBox()
        Me.cbGov = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txRefNo = New System.Windows.Forms.TextBox()
        Me.label69 = New System.Windows.Forms.Label()
        Me.label29 = New System.Windows.Forms.Label()
        Me.label28 = New System.Windows.Forms.Label()
        Me.cbLicenseType = New System.Windows.Forms.ComboBox()
        Me.txDestinationCountry = New System.Windows.Forms.TextBox()
        Me.label27 = New System.Windows.Forms.Label()
        Me.cbDestinationCountry = New System.Windows.Forms.ComboBox()
        Me.txPurchaseCountry = New System.Windows.Forms.TextBox()
        Me.label26 = New System.Windows.Forms.Label()
        Me.cbPurchaseCountry = New System.Windows.Forms.ComboBox()
        Me.label23 = New System.Windows.Forms.Label()
        Me.txCtrlOfficeCode = New System.Windows.Forms.TextBox()
        Me.label22 = New System.Windows.Forms.Label()
        Me.txInvoiceNo = New System.Windows.Forms.TextBox()
        Me.label21 = New System.Windows.Forms.Label()
        Me.tabPage3 = New System.Windows.Forms.TabPage()
        Me.btInsert = New System.Windows.Forms.Button()
        Me.btUpPD = New System.Windows.Forms.Button()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.txTariffS = New System.Windows.Forms.TextBox()
        Me.btValid = New System.Windows.Forms.Button()
        Me.btEditAuth = New System.Windows.Forms.Button()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.txSearch = New System.Windows.Forms.TextBox()
        Me.btSearch = New System.Windows.Forms.Button()
        Me.btDCopy = New System.Windows.Forms.Button()
        Me.txInvoicedate = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.btImport = New System.Windows.Forms.Button()
        Me.cbProduct = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txIssue = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btn_addH = New System.Windows.Forms.Button()
        Me.txLicenseNo = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.btn_saveDetail = New System.Windows.Forms.Button()
        Me.lst_detail = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label56 = New System.Windows.Forms.Label()
        Me.btAddD = New System.Windows.Forms.Button()
        Me.txCertificateAnalysis_Inv = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txManufacture_Inv = New System.Windows.Forms.TextBox()
        Me.txResGoods_Inv = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.txSD_cnt = New System.Windows.Forms.TextBox()
        Me.txPD_cnt = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.btSource = New System.Windows.Forms.Button()
        Me.btFDA = New System.Windows.Forms.Button()
        Me.txStatus_Inv = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txLocationName_Inv = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txt_Fax = New System.Windows.Forms.TextBox()
        Me.txt_Tel = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txt_postcode = New System.Windows.Forms.TextBox()
        Me.txt_province = New System.Windows.Forms.TextBox()
        Me.txt_subprovince = New System.Windows.Forms.TextBox()
        Me.txt_district = New System.Windows.Forms.TextBox()
        Me.txt_address = New System.Windows.Forms.TextBox()
        Me.txLocattionCode_Inv = New System.Windows.Forms.TextBox()
        Me.btLocation = New System.Windows.Forms.Button()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.bttariff = New System.Windows.Forms.Button()
        Me.txTariff_Inv = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txFOBBath_Inv = New System.Windows.Forms.TextBox()
        Me.txFOBForeign_Inv = New System.Windows.Forms.TextBox()
        Me.txbase_Inv = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txRate_Inv = New System.Windows.Forms.TextBox()
        Me.cbCurr_Inv = New System.Windows.Forms.ComboBox()
        Me.cbWeightUnit = New System.Windows.Forms.ComboBox()
        Me.txWeight_Inv = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cbInvoiceQuantityUnit_Inv = New System.Windows.Forms.ComboBox()
        Me.txInvoiceQuantity_Inv = New System.Windows.Forms.TextBox()
        Me.label48 = New System.Windows.Forms.Label()
        Me.cbPackageUnit_Inv = New System.Windows.Forms.ComboBox()
        Me.txPackage_Inv = New System.Windows.Forms.TextBox()
        Me.label45 = New System.Windows.Forms.Label()
        Me.cbResGoods_Inv = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txCharacteristic_Inv = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txStatCode_Inv = New System.Windows.Forms.TextBox()
        Me.label84 = New System.Windows.Forms.Label()
        Me.label99 = New System.Windows.Forms.Label()
        Me.txDGGoodsINform_Inv = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txDGGoodsEN_Inv = New System.Windows.Forms.TextBox()
        Me.txDGGoodsTH_Inv = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txDeclarItem_Inv = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtItemNo_Inv_old = New System.Windows.Forms.TextBox()
        Me.btDeleteD = New System.Windows.Forms.Button()
        Me.btSaveD = New System.Windows.Forms.Button()
        Me.lvInvDet = New System.Windows.Forms.ListView()
        Me.columnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.columnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.columnHeader28 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.columnHeader20 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.columnHeader23 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.columnHeader24 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.columnHeader25 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.columnHeader26 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.txInvItem_Inv = New System.Windows.Forms.TextBox()
        Me.label4 = New System.Windows.Forms.Label()
        Me.txBrand_Inv = New System.Windows.Forms.TextBox()
        Me.label7 = New System.Windows.Forms.Label()
        Me.txInvNo_Inv = New System.Windows.Forms.TextBox()
        Me.label5 = New System.Windows.Forms.Label()
        Me.txtGoodsDescriptionEnglish_Inv = New System.Windows.Forms.TextBox()
        Me.txtGoodsDescriptionThai_Inv = New System.Windows.Forms.TextBox()
        Me.label65 = New System.Windows.Forms.Label()
        Me.label66 = New System.Windows.Forms.Label()
        Me.txItemNo_Inv = New System.Windows.Forms.TextBox()
        Me.label9 = New System.Windows.Forms.Label()
        Me.txRemark_Inv = New System.Windows.Forms.TextBox()
        Me.label46 = New System.Windows.Forms.Label()
        Me.txOriginCountry_Inv = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.cbOriginCountry_Inv = New System.Windows.Forms.ComboBox()
        Me.txPurchaseCountry_Inv = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.cbPurchaseCountry_Inv = New System.Windows.Forms.ComboBox()
        Me.btLog = New System.Windows.Forms.Button()
        Me.TabCDetail.SuspendLayout()
        Me.tabPage2.SuspendLayout()
        Me.groupBox3.SuspendLayout()
        Me.tabPage3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btList
        '
        Me.btList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btList.Location = New System.Drawing.Point(601, 8)
        Me.btList.Name = "btList"
        Me.btList.Size = New System.Drawing.Size(86, 23)
        Me.btList.TabIndex = 243
        Me.btList.Text = "List"
        Me.btList.UseVisualStyleBackColor = True
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.Firebrick
        Me.Label53.Location = New System.Drawing.Point(463, 13)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(19, 13)
        Me.Label53.TabIndex = 246
        Me.Label53.Text = "ถึง"
        '
        'dtpEDate
        '
        Me.dtpEDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEDate.Location = New System.Drawing.Point(489, 10)
        Me.dtpEDate.Name = "dtpEDate"
        Me.dtpEDate.Size = New System.Drawing.Size(99, 20)
        Me.dtpEDate.TabIndex = 245
        '
        'dtpSDate
        '
        Me.dtpSDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpSDate.Location = New System.Drawing.Point(349, 10)
        Me.dtpSDate.Name = "dtpSDate"
        Me.dtpSDate.Size = New System.Drawing.Size(99, 20)
        Me.dtpSDate.TabIndex = 242
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Firebrick
        Me.Label52.Location = New System.Drawing.Point(281, 13)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(58, 13)
        Me.Label52.TabIndex = 244
        Me.Label52.Text = "วันที่ส่งออก"
        '
        'btDelete
        '
        Me.btDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btDelete.Location = New System.Drawing.Point(701, 8)
        Me.btDelete.Name = "btDelete"
        Me.btDelete.Size = New System.Drawing.Size(102, 23)
        Me.btDelete.TabIndex = 278
        Me.btDelete.Text = "Delete Record"
        Me.btDelete.UseVisualStyleBackColor = True
        '
        'TabCDetail
        '
        Me.TabCDetail.Controls.Add(Me.tabPage2)
        Me.TabCDetail.Controls.Add(Me.tabPage3)
        Me.TabCDetail.Location = New System.Drawing.Point(4, 3)
        Me.TabCDetail.Name = "TabCDetail"
        Me.TabCDetail.SelectedIndex = 0
        Me.TabCDetail.Size = New System.Drawing.Size(1155, 637)
        Me.TabCDetail.TabIndex = 279
        '
        'tabPage2
        '
        Me.tabPage2.Controls.Add(Me.dtpInvoiceDate_temp)
        Me.tabPage2.Controls.Add(Me.btExport)
        Me.tabPage2.Controls.Add(Me.txPermitEXDate)
        Me.tabPage2.Controls.Add(Me.Label60)
        Me.tabPage2.Controls.Add(Me.btPrint)
        Me.tabPage2.Controls.Add(Me.txPermitDate)
        Me.tabPage2.Controls.Add(Me.Label59)
        Me.tabPage2.Controls.Add(Me.Label57)
        Me.tabPage2.Controls.Add(Me.txPermit)
        Me.tabPage2.Controls.Add(Me.txReqFactName)
        Me.tabPage2.Controls.Add(Me.txVesselName)
        Me.tabPage2.Controls.Add(Me.btRef)
        Me.tabPage2.Controls.Add(Me.txAttorneyIDCard)
        Me.tabPage2.Controls.Add(Me.Label50)
        Me.tabPage2.Controls.Add(Me.txStatus)
        Me.tabPage2.Controls.Add(Me.Label10)
        Me.tabPage2.Controls.Add(Me.txSenderRegistrationID)
        Me.tabPage2.Controls.Add(Me.txInformName)
        Me.tabPage2.Controls.Add(Me.txInformId)
        Me.tabPage2.Controls.Add(Me.Label20)
        Me.tabPage2.Controls.Add(Me.cbADischarge)
        Me.tabPage2.Controls.Add(Me.Label17)
        Me.tabPage2.Controls.Add(Me.txADischarge)
        Me.tabPage2.Controls.Add(Me.cbARelease)
        Me.tabPage2.Controls.Add(Me.Label16)
        Me.tabPage2.Controls.Add(Me.txARelease)
        Me.tabPage2.Controls.Add(Me.dtpDeparture)
        Me.tabPage2.Controls.Add(Me.dtpArrival)
        Me.tabPage2.Controls.Add(Me.Label14)
        Me.tabPage2.Controls.Add(Me.Label12)
        Me.tabPage2.Controls.Add(Me.txComTax)
        Me.tabPage2.Controls.Add(Me.Label1)
        Me.tabPage2.Controls.Add(Me.txComBranch)
        Me.tabPage2.Controls.Add(Me.txComName)
        Me.tabPage2.Controls.Add(Me.Label2)
        Me.tabPage2.Controls.Add(Me.cbCtrlOfficeCode)
        Me.tabPage2.Controls.Add(Me.btAdd)
        Me.tabPage2.Controls.Add(Me.label40)
        Me.tabPage2.Controls.Add(Me.txLoading)
        Me.tabPage2.Controls.Add(Me.label110)
        Me.tabPage2.Controls.Add(Me.cbLoading)
        Me.tabPage2.Controls.Add(Me.txDischarge)
        Me.tabPage2.Controls.Add(Me.label71)
        Me.tabPage2.Controls.Add(Me.label111)
        Me.tabPage2.Controls.Add(Me.cbDischarge)
        Me.tabPage2.Controls.Add(Me.btClose)
        Me.tabPage2.Controls.Add(Me.txLicenseType)
        Me.tabPage2.Controls.Add(Me.dtpInvoiceDate)
        Me.tabPage2.Controls.Add(Me.btSave)
        Me.tabPage2.Controls.Add(Me.groupBox3)
        Me.tabPage2.Controls.Add(Me.label29)
        Me.tabPage2.Controls.Add(Me.label28)
        Me.tabPage2.Controls.Add(Me.cbLicenseType)
        Me.tabPage2.Controls.Add(Me.txDestinationCountry)
        Me.tabPage2.Controls.Add(Me.label27)
        Me.tabPage2.Controls.Add(Me.cbDestinationCountry)
        Me.tabPage2.Controls.Add(Me.txPurchaseCountry)
        Me.tabPage2.Controls.Add(Me.label26)
        Me.tabPage2.Controls.Add(Me.cbPurchaseCountry)
        Me.tabPage2.Controls.Add(Me.label23)
        Me.tabPage2.Controls.Add(Me.txCtrlOfficeCode)
        Me.tabPage2.Controls.Add(Me.label22)
        Me.tabPage2.Controls.Add(Me.txInvoiceNo)
        Me.tabPage2.Controls.Add(Me.label21)
        Me.tabPage2.Location = New System.Drawing.Point(4, 22)
        Me.tabPage2.Name = "tabPage2"
        Me.tabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPage2.Size = New System.Drawing.Size(1147, 611)
        Me.tabPage2.TabIndex = 1
        Me.tabPage2.Text = "RestrictedGoodsPermit Header"
        Me.tabPage2.UseVisualStyleBackColor = True
        '
        'dtpInvoiceDate_temp
        '
        Me.dtpInvoiceDate_temp.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpInvoiceDate_temp.Location = New System.Drawing.Point(571, 97)
        Me.dtpInvoiceDate_temp.Name = "dtpInvoiceDate_temp"
        Me.dtpInvoiceDate_temp.Size = New System.Drawing.Size(108, 20)
        Me.dtpInvoiceDate_temp.TabIndex = 1228
        Me.dtpInvoiceDate_temp.Visible = False
        '
        'btExport
        '
        Me.btExport.Location = New System.Drawing.Point(621, 445)
        Me.btExport.Name = "btExport"
        Me.btExport.Size = New System.Drawing.Size(159, 32)
        Me.btExport.TabIndex = 1227
        Me.btExport.Text = "Export To Declaration Report"
        Me.btExport.UseVisualStyleBackColor = True
        '
        'txPermitEXDate
        '
        Me.txPermitEXDate.Enabled = False
        Me.txPermitEXDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txPermitEXDate.Location = New System.Drawing.Point(872, 123)
        Me.txPermitEXDate.Name = "txPermitEXDate"
        Me.txPermitEXDate.ReadOnly = True
        Me.txPermitEXDate.Size = New System.Drawing.Size(125, 20)
        Me.txPermitEXDate.TabIndex = 1225
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label60.ForeColor = System.Drawing.Color.Red
        Me.Label60.Location = New System.Drawing.Point(766, 126)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(100, 13)
        Me.Label60.TabIndex = 1226
        Me.Label60.Text = "Permit Expired Date"
        '
        'btPrint
        '
        Me.btPrint.Location = New System.Drawing.Point(804, 445)
        Me.btPrint.Name = "btPrint"
        Me.btPrint.Size = New System.Drawing.Size(107, 32)
        Me.btPrint.TabIndex = 1224
        Me.btPrint.Text = "Print ใบสำคัญ (อย.)"
        Me.btPrint.UseVisualStyleBackColor = True
        '
        'txPermitDate
        '
        Me.txPermitDate.Enabled = False
        Me.txPermitDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txPermitDate.Location = New System.Drawing.Point(627, 125)
        Me.txPermitDate.Name = "txPermitDate"
        Me.txPermitDate.ReadOnly = True
        Me.txPermitDate.Size = New System.Drawing.Size(129, 20)
        Me.txPermitDate.TabIndex = 250
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label59.ForeColor = System.Drawing.Color.Red
        Me.Label59.Location = New System.Drawing.Point(559, 126)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(62, 13)
        Me.Label59.TabIndex = 1206
        Me.Label59.Text = "Permit Date"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label57.ForeColor = System.Drawing.Color.Red
        Me.Label57.Location = New System.Drawing.Point(70, 126)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(56, 13)
        Me.Label57.TabIndex = 1205
        Me.Label57.Text = "Permit No."
        '
        'txPermit
        '
        Me.txPermit.Enabled = False
        Me.txPermit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txPermit.Location = New System.Drawing.Point(133, 123)
        Me.txPermit.Name = "txPermit"
        Me.txPermit.ReadOnly = True
        Me.txPermit.Size = New System.Drawing.Size(392, 20)
        Me.txPermit.TabIndex = 247
        '
        'txReqFactName
        '
        Me.txReqFactName.DropDownWidth = 250
        Me.txReqFactName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txReqFactName.FormattingEnabled = True
        Me.txReqFactName.Location = New System.Drawing.Point(627, 65)
        Me.txReqFactName.Name = "txReqFactName"
        Me.txReqFactName.Size = New System.Drawing.Size(370, 21)
        Me.txReqFactName.TabIndex = 6
        '
        'txVesselName
        '
        Me.txVesselName.DropDownWidth = 250
        Me.txVesselName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txVesselName.FormattingEnabled = True
        Me.txVesselName.Location = New System.Drawing.Point(627, 178)
        Me.txVesselName.Name = "txVesselName"
        Me.txVesselName.Size = New System.Drawing.Size(370, 21)
        Me.txVesselName.TabIndex = 14
        '
        'btRef
        '
        Me.btRef.Location = New System.Drawing.Point(525, 445)
        Me.btRef.Name = "btRef"
        Me.btRef.Size = New System.Drawing.Size(75, 32)
        Me.btRef.TabIndex = 203
        Me.btRef.Text = "Copy Ref."
        Me.btRef.UseVisualStyleBackColor = True
        '
        'txAttorneyIDCard
        '
        Me.txAttorneyIDCard.DropDownWidth = 250
        Me.txAttorneyIDCard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txAttorneyIDCard.FormattingEnabled = True
        Me.txAttorneyIDCard.Location = New System.Drawing.Point(133, 204)
        Me.txAttorneyIDCard.Name = "txAttorneyIDCard"
        Me.txAttorneyIDCard.Size = New System.Drawing.Size(250, 21)
        Me.txAttorneyIDCard.TabIndex = 15
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(448, 395)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(37, 13)
        Me.Label50.TabIndex = 1223
        Me.Label50.Text = "Status"
        '
        'txStatus
        '
        Me.txStatus.Enabled = False
        Me.txStatus.Location = New System.Drawing.Point(491, 392)
        Me.txStatus.MaxLength = 9
        Me.txStatus.Name = "txStatus"
        Me.txStatus.ReadOnly = True
        Me.txStatus.Size = New System.Drawing.Size(123, 20)
        Me.txStatus.TabIndex = 245
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(19, 395)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(114, 13)
        Me.Label10.TabIndex = 1222
        Me.Label10.Text = "Sender Registration ID"
        '
        'txSenderRegistrationID
        '
        Me.txSenderRegistrationID.Enabled = False
        Me.txSenderRegistrationID.Location = New System.Drawing.Point(133, 392)
        Me.txSenderRegistrationID.MaxLength = 35
        Me.txSenderRegistrationID.Name = "txSenderRegistrationID"
        Me.txSenderRegistrationID.ReadOnly = True
        Me.txSenderRegistrationID.Size = New System.Drawing.Size(261, 20)
        Me.txSenderRegistrationID.TabIndex = 32
        '
        'txInformName
        '
        Me.txInformName.DropDownWidth = 250
        Me.txInformName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txInformName.FormattingEnabled = True
        Me.txInformName.Location = New System.Drawing.Point(760, 207)
        Me.txInformName.Name = "txInformName"
        Me.txInformName.Size = New System.Drawing.Size(237, 21)
        Me.txInformName.TabIndex = 17
        '
        'txInformId
        '
        Me.txInformId.Enabled = False
        Me.txInformId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txInformId.Location = New System.Drawing.Point(627, 208)
        Me.txInformId.MaxLength = 35
        Me.txInformId.Name = "txInformId"
        Me.txInformId.ReadOnly = True
        Me.txInformId.Size = New System.Drawing.Size(127, 20)
        Me.txInformId.TabIndex = 16
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Red
        Me.Label20.Location = New System.Drawing.Point(567, 210)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(54, 13)
        Me.Label20.TabIndex = 1213
        Me.Label20.Text = "Informant "
        '
        'cbADischarge
        '
        Me.cbADischarge.DropDownWidth = 300
        Me.cbADischarge.FormattingEnabled = True
        Me.cbADischarge.Location = New System.Drawing.Point(133, 362)
        Me.cbADischarge.Name = "cbADischarge"
        Me.cbADischarge.Size = New System.Drawing.Size(107, 21)
        Me.cbADischarge.TabIndex = 30
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(18, 366)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(112, 13)
        Me.Label17.TabIndex = 1221
        Me.Label17.Text = "Ctrl Agency Discharge"
        '
        'txADischarge
        '
        Me.txADischarge.Enabled = False
        Me.txADischarge.Location = New System.Drawing.Point(246, 363)
        Me.txADischarge.MaxLength = 35
        Me.txADischarge.Name = "txADischarge"
        Me.txADischarge.ReadOnly = True
        Me.txADischarge.Size = New System.Drawing.Size(279, 20)
        Me.txADischarge.TabIndex = 31
        '
        'cbARelease
        '
        Me.cbARelease.DropDownWidth = 300
        Me.cbARelease.FormattingEnabled = True
        Me.cbARelease.Location = New System.Drawing.Point(133, 332)
        Me.cbARelease.Name = "cbARelease"
        Me.cbARelease.Size = New System.Drawing.Size(107, 21)
        Me.cbARelease.TabIndex = 28
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(27, 336)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(103, 13)
        Me.Label16.TabIndex = 1220
        Me.Label16.Text = "Ctrl Agency Release"
        '
        'txARelease
        '
        Me.txARelease.Enabled = False
        Me.txARelease.Location = New System.Drawing.Point(246, 333)
        Me.txARelease.MaxLength = 35
        Me.txARelease.Name = "txARelease"
        Me.txARelease.ReadOnly = True
        Me.txARelease.Size = New System.Drawing.Size(279, 20)
        Me.txARelease.TabIndex = 29
        '
        'dtpDeparture
        '
        Me.dtpDeparture.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDeparture.Location = New System.Drawing.Point(247, 242)
        Me.dtpDeparture.Name = "dtpDeparture"
        Me.dtpDeparture.Size = New System.Drawing.Size(108, 20)
        Me.dtpDeparture.TabIndex = 19
        Me.dtpDeparture.Visible = False
        '
        'dtpArrival
        '
        Me.dtpArrival.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpArrival.Location = New System.Drawing.Point(133, 242)
        Me.dtpArrival.Name = "dtpArrival"
        Me.dtpArrival.Size = New System.Drawing.Size(108, 20)
        Me.dtpArrival.TabIndex = 18
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(20, 246)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(113, 13)
        Me.Label14.TabIndex = 1215
        Me.Label14.Text = "วันที่นำเข้า/วันที่ส่งออก"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Red
        Me.Label12.Location = New System.Drawing.Point(48, 181)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(82, 13)
        Me.Label12.TabIndex = 1210
        Me.Label12.Text = "Company Name"
        '
        'txComTax
        '
        Me.txComTax.DropDownWidth = 250
        Me.txComTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txComTax.FormattingEnabled = True
        Me.txComTax.Location = New System.Drawing.Point(133, 151)
        Me.txComTax.Name = "txComTax"
        Me.txComTax.Size = New System.Drawing.Size(250, 21)
        Me.txComTax.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(396, 154)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 1208
        Me.Label1.Text = "Branch"
        '
        'txComBranch
        '
        Me.txComBranch.Enabled = False
        Me.txComBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txComBranch.Location = New System.Drawing.Point(437, 151)
        Me.txComBranch.Name = "txComBranch"
        Me.txComBranch.ReadOnly = True
        Me.txComBranch.Size = New System.Drawing.Size(88, 20)
        Me.txComBranch.TabIndex = 10
        '
        'txComName
        '
        Me.txComName.Enabled = False
        Me.txComName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txComName.Location = New System.Drawing.Point(133, 178)
        Me.txComName.Name = "txComName"
        Me.txComName.ReadOnly = True
        Me.txComName.Size = New System.Drawing.Size(392, 20)
        Me.txComName.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(38, 154)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 13)
        Me.Label2.TabIndex = 1207
        Me.Label2.Text = "Company Tax No."
        '
        'cbCtrlOfficeCode
        '
        Me.cbCtrlOfficeCode.DropDownWidth = 150
        Me.cbCtrlOfficeCode.FormattingEnabled = True
        Me.cbCtrlOfficeCode.Location = New System.Drawing.Point(133, 96)
        Me.cbCtrlOfficeCode.Name = "cbCtrlOfficeCode"
        Me.cbCtrlOfficeCode.Size = New System.Drawing.Size(107, 21)
        Me.cbCtrlOfficeCode.TabIndex = 7
        '
        'btAdd
        '
        Me.btAdd.Location = New System.Drawing.Point(170, 445)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(75, 32)
        Me.btAdd.TabIndex = 201
        Me.btAdd.Text = "Add"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'label40
        '
        Me.label40.AutoSize = True
        Me.label40.Location = New System.Drawing.Point(527, 69)
        Me.label40.Name = "label40"
        Me.label40.Size = New System.Drawing.Size(102, 13)
        Me.label40.TabIndex = 46
        Me.label40.Text = "Request Fact Name"
        '
        'txLoading
        '
        Me.txLoading.Enabled = False
        Me.txLoading.Location = New System.Drawing.Point(720, 302)
        Me.txLoading.Name = "txLoading"
        Me.txLoading.ReadOnly = True
        Me.txLoading.Size = New System.Drawing.Size(277, 20)
        Me.txLoading.TabIndex = 27
        '
        'label110
        '
        Me.label110.AutoSize = True
        Me.label110.ForeColor = System.Drawing.Color.Black
        Me.label110.Location = New System.Drawing.Point(551, 305)
        Me.label110.Name = "label110"
        Me.label110.Size = New System.Drawing.Size(70, 13)
        Me.label110.TabIndex = 1219
        Me.label110.Text = "สถานที่ส่งออก"
        '
        'cbLoading
        '
        Me.cbLoading.DropDownWidth = 300
        Me.cbLoading.FormattingEnabled = True
        Me.cbLoading.Location = New System.Drawing.Point(627, 302)
        Me.cbLoading.MaxLength = 4
        Me.cbLoading.Name = "cbLoading"
        Me.cbLoading.Size = New System.Drawing.Size(89, 21)
        Me.cbLoading.TabIndex = 26
        '
        'txDischarge
        '
        Me.txDischarge.Enabled = False
        Me.txDischarge.Location = New System.Drawing.Point(720, 272)
        Me.txDischarge.Name = "txDischarge"
        Me.txDischarge.ReadOnly = True
        Me.txDischarge.Size = New System.Drawing.Size(277, 20)
        Me.txDischarge.TabIndex = 23
        '
        'label71
        '
        Me.label71.AutoSize = True
        Me.label71.Location = New System.Drawing.Point(45, 212)
        Me.label71.Name = "label71"
        Me.label71.Size = New System.Drawing.Size(85, 13)
        Me.label71.TabIndex = 1212
        Me.label71.Text = "Attorney ID Card"
        '
        'label111
        '
        Me.label111.AutoSize = True
        Me.label111.ForeColor = System.Drawing.Color.Black
        Me.label111.Location = New System.Drawing.Point(551, 275)
        Me.label111.Name = "label111"
        Me.label111.Size = New System.Drawing.Size(69, 13)
        Me.label111.TabIndex = 1217
        Me.label111.Text = "สถานที่นำเข้า"
        '
        'cbDischarge
        '
        Me.cbDischarge.DropDownWidth = 300
        Me.cbDischarge.FormattingEnabled = True
        Me.cbDischarge.Location = New System.Drawing.Point(627, 272)
        Me.cbDischarge.MaxLength = 4
        Me.cbDischarge.Name = "cbDischarge"
        Me.cbDischarge.Size = New System.Drawing.Size(90, 21)
        Me.cbDischarge.TabIndex = 22
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(413, 445)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(75, 32)
        Me.btClose.TabIndex = 202
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'txLicenseType
        '
        Me.txLicenseType.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txLicenseType.Enabled = False
        Me.txLicenseType.Location = New System.Drawing.Point(705, 150)
        Me.txLicenseType.Name = "txLicenseType"
        Me.txLicenseType.ReadOnly = True
        Me.txLicenseType.Size = New System.Drawing.Size(292, 20)
        Me.txLicenseType.TabIndex = 13
        '
        'dtpInvoiceDate
        '
        Me.dtpInvoiceDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpInvoiceDate.Location = New System.Drawing.Point(418, 66)
        Me.dtpInvoiceDate.Name = "dtpInvoiceDate"
        Me.dtpInvoiceDate.Size = New System.Drawing.Size(107, 20)
        Me.dtpInvoiceDate.TabIndex = 5
        '
        'btSave
        '
        Me.btSave.Location = New System.Drawing.Point(295, 445)
        Me.btSave.Name = "btSave"
        Me.btSave.Size = New System.Drawing.Size(75, 32)
        Me.btSave.TabIndex = 200
        Me.btSave.Text = "Save"
        Me.btSave.UseVisualStyleBackColor = True
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.txGov)
        Me.groupBox3.Controls.Add(Me.cbGov)
        Me.groupBox3.Controls.Add(Me.Label3)
        Me.groupBox3.Controls.Add(Me.txRefNo)
        Me.groupBox3.Controls.Add(Me.label69)
        Me.groupBox3.Location = New System.Drawing.Point(46, 6)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Size = New System.Drawing.Size(951, 48)
        Me.groupBox3.TabIndex = 0
        Me.groupBox3.TabStop = False
        '
        'txGov
        '
        Me.txGov.Enabled = False
        Me.txGov.Location = New System.Drawing.Point(575, 15)
        Me.txGov.Name = "txGov"
        Me.txGov.ReadOnly = True
        Me.txGov.Size = New System.Drawing.Size(306, 20)
        Me.txGov.TabIndex = 3
        '
        'cbGov
        '
        Me.cbGov.DropDownWidth = 300
        Me.cbGov.FormattingEnabled = True
        Me.cbGov.Location = New System.Drawing.Point(494, 14)
        Me.cbGov.Name = "cbGov"
        Me.cbGov.Size = New System.Drawing.Size(77, 21)
        Me.cbGov.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(398, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 13)
        Me.Label3.TabIndex = 1201
        Me.Label3.Text = "Goverment Name"
        '
        'txRefNo
        '
        Me.txRefNo.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txRefNo.Enabled = False
        Me.txRefNo.Location = New System.Drawing.Point(90, 15)
        Me.txRefNo.Name = "txRefNo"
        Me.txRefNo.ReadOnly = True
        Me.txRefNo.Size = New System.Drawing.Size(295, 20)
        Me.txRefNo.TabIndex = 1
        '
        'label69
        '
        Me.label69.AutoSize = True
        Me.label69.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label69.ForeColor = System.Drawing.Color.Red
        Me.label69.Location = New System.Drawing.Point(7, 18)
        Me.label69.Name = "label69"
        Me.label69.Size = New System.Drawing.Size(77, 13)
        Me.label69.TabIndex = 1200
        Me.label69.Text = "Reference No."
        '
        'label29
        '
        Me.label29.AutoSize = True
        Me.label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label29.ForeColor = System.Drawing.Color.Black
        Me.label29.Location = New System.Drawing.Point(554, 181)
        Me.label29.Name = "label29"
        Me.label29.Size = New System.Drawing.Size(69, 13)
        Me.label29.TabIndex = 1211
        Me.label29.Text = "Vessel Name"
        '
        'label28
        '
        Me.label28.AutoSize = True
        Me.label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label28.ForeColor = System.Drawing.Color.Red
        Me.label28.Location = New System.Drawing.Point(552, 154)
        Me.label28.Name = "label28"
        Me.label28.Size = New System.Drawing.Size(71, 13)
        Me.label28.TabIndex = 1209
        Me.label28.Text = "License Type"
        '
        'cbLicenseType
        '
        Me.cbLicenseType.DropDownWidth = 150
        Me.cbLicenseType.FormattingEnabled = True
        Me.cbLicenseType.Location = New System.Drawing.Point(627, 150)
        Me.cbLicenseType.Name = "cbLicenseType"
        Me.cbLicenseType.Size = New System.Drawing.Size(70, 21)
        Me.cbLicenseType.TabIndex = 12
        '
        'txDestinationCountry
        '
        Me.txDestinationCountry.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txDestinationCountry.Enabled = False
        Me.txDestinationCountry.Location = New System.Drawing.Point(246, 301)
        Me.txDestinationCountry.MaxLength = 35
        Me.txDestinationCountry.Name = "txDestinationCountry"
        Me.txDestinationCountry.ReadOnly = True
        Me.txDestinationCountry.Size = New System.Drawing.Size(279, 20)
        Me.txDestinationCountry.TabIndex = 25
        '
        'label27
        '
        Me.label27.AutoSize = True
        Me.label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label27.ForeColor = System.Drawing.Color.Black
        Me.label27.Location = New System.Drawing.Point(43, 305)
        Me.label27.Name = "label27"
        Me.label27.Size = New System.Drawing.Size(87, 13)
        Me.label27.TabIndex = 1218
        Me.label27.Text = "ประเทศปลายทาง"
        '
        'cbDestinationCountry
        '
        Me.cbDestinationCountry.DropDownWidth = 300
        Me.cbDestinationCountry.FormattingEnabled = True
        Me.cbDestinationCountry.Location = New System.Drawing.Point(133, 302)
        Me.cbDestinationCountry.Name = "cbDestinationCountry"
        Me.cbDestinationCountry.Size = New System.Drawing.Size(107, 21)
        Me.cbDestinationCountry.TabIndex = 24
        '
        'txPurchaseCountry
        '
        Me.txPurchaseCountry.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txPurchaseCountry.Enabled = False
        Me.txPurchaseCountry.Location = New System.Drawing.Point(246, 272)
        Me.txPurchaseCountry.Name = "txPurchaseCountry"
        Me.txPurchaseCountry.ReadOnly = True
        Me.txPurchaseCountry.Size = New System.Drawing.Size(279, 20)
        Me.txPurchaseCountry.TabIndex = 21
        '
        'label26
        '
        Me.label26.AutoSize = True
        Me.label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label26.ForeColor = System.Drawing.Color.Red
        Me.label26.Location = New System.Drawing.Point(22, 277)
        Me.label26.Name = "label26"
        Me.label26.Size = New System.Drawing.Size(110, 13)
        Me.label26.TabIndex = 1216
        Me.label26.Text = "ประเทศต้นทางบรรทุก"
        '
        'cbPurchaseCountry
        '
        Me.cbPurchaseCountry.DropDownWidth = 300
        Me.cbPurchaseCountry.FormattingEnabled = True
        Me.cbPurchaseCountry.Location = New System.Drawing.Point(133, 273)
        Me.cbPurchaseCountry.Name = "cbPurchaseCountry"
        Me.cbPurchaseCountry.Size = New System.Drawing.Size(107, 21)
        Me.cbPurchaseCountry.TabIndex = 20
        '
        'label23
        '
        Me.label23.AutoSize = True
        Me.label23.Location = New System.Drawing.Point(6, 99)
        Me.label23.Name = "label23"
        Me.label23.Size = New System.Drawing.Size(120, 13)
        Me.label23.TabIndex = 1204
        Me.label23.Text = "Ctrl Agency Office Code"
        '
        'txCtrlOfficeCode
        '
        Me.txCtrlOfficeCode.Enabled = False
        Me.txCtrlOfficeCode.Location = New System.Drawing.Point(246, 97)
        Me.txCtrlOfficeCode.MaxLength = 35
        Me.txCtrlOfficeCode.Name = "txCtrlOfficeCode"
        Me.txCtrlOfficeCode.ReadOnly = True
        Me.txCtrlOfficeCode.Size = New System.Drawing.Size(279, 20)
        Me.txCtrlOfficeCode.TabIndex = 8
        '
        'label22
        '
        Me.label22.AutoSize = True
        Me.label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label22.ForeColor = System.Drawing.Color.Red
        Me.label22.Location = New System.Drawing.Point(352, 69)
        Me.label22.Name = "label22"
        Me.label22.Size = New System.Drawing.Size(68, 13)
        Me.label22.TabIndex = 1203
        Me.label22.Text = "Invoice Date"
        '
        'txInvoiceNo
        '
        Me.txInvoiceNo.Location = New System.Drawing.Point(133, 66)
        Me.txInvoiceNo.MaxLength = 35
        Me.txInvoiceNo.Name = "txInvoiceNo"
        Me.txInvoiceNo.Size = New System.Drawing.Size(219, 20)
        Me.txInvoiceNo.TabIndex = 4
        '
        'label21
        '
        Me.label21.AutoSize = True
        Me.label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label21.ForeColor = System.Drawing.Color.Red
        Me.label21.Location = New System.Drawing.Point(68, 69)
        Me.label21.Name = "label21"
        Me.label21.Size = New System.Drawing.Size(62, 13)
        Me.label21.TabIndex = 1202
        Me.label21.Text = "Invoice No."
        '
        'tabPage3
        '
        Me.tabPage3.Controls.Add(Me.btLog)
        Me.tabPage3.Controls.Add(Me.btInsert)
        Me.tabPage3.Controls.Add(Me.btUpPD)
        Me.tabPage3.Controls.Add(Me.Label67)
        Me.tabPage3.Controls.Add(Me.txTariffS)
        Me.tabPage3.Controls.Add(Me.btValid)
        Me.tabPage3.Controls.Add(Me.btEditAuth)
        Me.tabPage3.Controls.Add(Me.Label64)
        Me.tabPage3.Controls.Add(Me.txSearch)
        Me.tabPage3.Controls.Add(Me.btSearch)
        Me.tabPage3.Controls.Add(Me.btDCopy)
        Me.tabPage3.Controls.Add(Me.txInvoicedate)
        Me.tabPage3.Controls.Add(Me.Label61)
        Me.tabPage3.Controls.Add(Me.btImport)
        Me.tabPage3.Controls.Add(Me.cbProduct)
        Me.tabPage3.Controls.Add(Me.Label15)
        Me.tabPage3.Controls.Add(Me.GroupBox4)
        Me.tabPage3.Controls.Add(Me.btAddD)
        Me.tabPage3.Controls.Add(Me.txCertificateAnalysis_Inv)
        Me.tabPage3.Controls.Add(Me.Label54)
        Me.tabPage3.Controls.Add(Me.Label51)
        Me.tabPage3.Controls.Add(Me.txManufacture_Inv)
        Me.tabPage3.Controls.Add(Me.txResGoods_Inv)
        Me.tabPage3.Controls.Add(Me.Label49)
        Me.tabPage3.Controls.Add(Me.GroupBox2)
        Me.tabPage3.Controls.Add(Me.txStatus_Inv)
        Me.tabPage3.Controls.Add(Me.GroupBox1)
        Me.tabPage3.Controls.Add(Me.bttariff)
        Me.tabPage3.Controls.Add(Me.txTariff_Inv)
        Me.tabPage3.Controls.Add(Me.Label32)
        Me.tabPage3.Controls.Add(Me.Label33)
        Me.tabPage3.Controls.Add(Me.Label34)
        Me.tabPage3.Controls.Add(Me.txFOBBath_Inv)
        Me.tabPage3.Controls.Add(Me.txFOBForeign_Inv)
        Me.tabPage3.Controls.Add(Me.txbase_Inv)
        Me.tabPage3.Controls.Add(Me.Label30)
        Me.tabPage3.Controls.Add(Me.Label31)
        Me.tabPage3.Controls.Add(Me.txRate_Inv)
        Me.tabPage3.Controls.Add(Me.cbCurr_Inv)
        Me.tabPage3.Controls.Add(Me.cbWeightUnit)
        Me.tabPage3.Controls.Add(Me.txWeight_Inv)
        Me.tabPage3.Controls.Add(Me.Label25)
        Me.tabPage3.Controls.Add(Me.cbInvoiceQuantityUnit_Inv)
        Me.tabPage3.Controls.Add(Me.txInvoiceQuantity_Inv)
        Me.tabPage3.Controls.Add(Me.label48)
        Me.tabPage3.Controls.Add(Me.cbPackageUnit_Inv)
        Me.tabPage3.Controls.Add(Me.txPackage_Inv)
        Me.tabPage3.Controls.Add(Me.label45)
        Me.tabPage3.Controls.Add(Me.cbResGoods_Inv)
        Me.tabPage3.Controls.Add(Me.Label24)
        Me.tabPage3.Controls.Add(Me.txCharacteristic_Inv)
        Me.tabPage3.Controls.Add(Me.Label6)
        Me.tabPage3.Controls.Add(Me.txStatCode_Inv)
        Me.tabPage3.Controls.Add(Me.label84)
        Me.tabPage3.Controls.Add(Me.label99)
        Me.tabPage3.Controls.Add(Me.txDGGoodsINform_Inv)
        Me.tabPage3.Controls.Add(Me.Label19)
        Me.tabPage3.Controls.Add(Me.txDGGoodsEN_Inv)
        Me.tabPage3.Controls.Add(Me.txDGGoodsTH_Inv)
        Me.tabPage3.Controls.Add(Me.Label11)
        Me.tabPage3.Controls.Add(Me.Label13)
        Me.tabPage3.Controls.Add(Me.txDeclarItem_Inv)
        Me.tabPage3.Controls.Add(Me.Label8)
        Me.tabPage3.Controls.Add(Me.txtItemNo_Inv_old)
        Me.tabPage3.Controls.Add(Me.btDeleteD)
        Me.tabPage3.Controls.Add(Me.btSaveD)
        Me.tabPage3.Controls.Add(Me.lvInvDet)
        Me.tabPage3.Controls.Add(Me.txInvItem_Inv)
        Me.tabPage3.Controls.Add(Me.label4)
        Me.tabPage3.Controls.Add(Me.txBrand_Inv)
        Me.tabPage3.Controls.Add(Me.label7)
        Me.tabPage3.Controls.Add(Me.txInvNo_Inv)
        Me.tabPage3.Controls.Add(Me.label5)
        Me.tabPage3.Controls.Add(Me.txtGoodsDescriptionEnglish_Inv)
        Me.tabPage3.Controls.Add(Me.txtGoodsDescriptionThai_Inv)
        Me.tabPage3.Controls.Add(Me.label65)
        Me.tabPage3.Controls.Add(Me.label66)
        Me.tabPage3.Controls.Add(Me.txItemNo_Inv)
        Me.tabPage3.Controls.Add(Me.label9)
        Me.tabPage3.Controls.Add(Me.txRemark_Inv)
        Me.tabPage3.Controls.Add(Me.label46)
        Me.tabPage3.Controls.Add(Me.txOriginCountry_Inv)
        Me.tabPage3.Controls.Add(Me.Label44)
        Me.tabPage3.Controls.Add(Me.cbOriginCountry_Inv)
        Me.tabPage3.Controls.Add(Me.txPurchaseCountry_Inv)
        Me.tabPage3.Controls.Add(Me.Label58)
        Me.tabPage3.Controls.Add(Me.cbPurchaseCountry_Inv)
        Me.tabPage3.Location = New System.Drawing.Point(4, 22)
        Me.tabPage3.Name = "tabPage3"
        Me.tabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPage3.Size = New System.Drawing.Size(1147, 611)
        Me.tabPage3.TabIndex = 2
        Me.tabPage3.Text = "RestrictedGoodsPermit Detail"
        Me.tabPage3.UseVisualStyleBackColor = True
        '
        'btInsert
        '
        Me.btInsert.Location = New System.Drawing.Point(104, 581)
        Me.btInsert.Name = "btInsert"
        Me.btInsert.Size = New System.Drawing.Size(97, 23)
        Me.btInsert.TabIndex = 2237
        Me.btInsert.Text = "Insert at Item"
        Me.btInsert.UseVisualStyleBackColor = True
        '
        'btUpPD
        '
        Me.btUpPD.Location = New System.Drawing.Point(781, 4)
        Me.btUpPD.Name = "btUpPD"
        Me.btUpPD.Size = New System.Drawing.Size(136, 23)
        Me.btUpPD.TabIndex = 2236
        Me.btUpPD.Text = "Auto Add Product Detail"
        Me.btUpPD.UseVisualStyleBackColor = True
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(244, 10)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(87, 13)
        Me.Label67.TabIndex = 2235
        Me.Label67.Text = "รหัสพิกัดศุลกากร"
        '
        'txTariffS
        '
        Me.txTariffS.Location = New System.Drawing.Point(337, 7)
        Me.txTariffS.Name = "txTariffS"
        Me.txTariffS.Size = New System.Drawing.Size(199, 20)
        Me.txTariffS.TabIndex = 2234
        '
        'btValid
        '
        Me.btValid.Location = New System.Drawing.Point(924, 4)
        Me.btValid.Name = "btValid"
        Me.btValid.Size = New System.Drawing.Size(136, 23)
        Me.btValid.TabIndex = 2233
        Me.btValid.Text = "Validate All Detail"
        Me.btValid.UseVisualStyleBackColor = True
        '
        'btEditAuth
        '
        Me.btEditAuth.Location = New System.Drawing.Point(1002, 583)
        Me.btEditAuth.Name = "btEditAuth"
        Me.btEditAuth.Size = New System.Drawing.Size(139, 23)
        Me.btEditAuth.TabIndex = 2232
        Me.btEditAuth.Text = "Edit Authority"
        Me.btEditAuth.UseVisualStyleBackColor = True
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(51, 10)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(84, 13)
        Me.Label64.TabIndex = 2231
        Me.Label64.Text = "Search Item No."
        '
        'txSearch
        '
        Me.txSearch.Location = New System.Drawing.Point(141, 7)
        Me.txSearch.Name = "txSearch"
        Me.txSearch.Size = New System.Drawing.Size(100, 20)
        Me.txSearch.TabIndex = 2230
        '
        'btSearch
        '
        Me.btSearch.Location = New System.Drawing.Point(558, 5)
        Me.btSearch.Name = "btSearch"
        Me.btSearch.Size = New System.Drawing.Size(75, 23)
        Me.btSearch.TabIndex = 2229
        Me.btSearch.Text = "Search"
        Me.btSearch.UseVisualStyleBackColor = True
        '
        'btDCopy
        '
        Me.btDCopy.Location = New System.Drawing.Point(1048, 559)
        Me.btDCopy.Name = "btDCopy"
        Me.btDCopy.Size = New System.Drawing.Size(79, 23)
        Me.btDCopy.TabIndex = 2228
        Me.btDCopy.Text = "Copy Detail"
        Me.btDCopy.UseVisualStyleBackColor = True
        '
        'txInvoicedate
        '
        Me.txInvoicedate.Enabled = False
        Me.txInvoicedate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txInvoicedate.Location = New System.Drawing.Point(461, 179)
        Me.txInvoicedate.Name = "txInvoicedate"
        Me.txInvoicedate.ReadOnly = True
        Me.txInvoicedate.Size = New System.Drawing.Size(98, 20)
        Me.txInvoicedate.TabIndex = 2226
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label61.ForeColor = System.Drawing.Color.Red
        Me.Label61.Location = New System.Drawing.Point(387, 183)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(68, 13)
        Me.Label61.TabIndex = 2227
        Me.Label61.Text = "Invoice Date"
        '
        'btImport
        '
        Me.btImport.Location = New System.Drawing.Point(1004, 164)
        Me.btImport.Name = "btImport"
        Me.btImport.Size = New System.Drawing.Size(134, 46)
        Me.btImport.TabIndex = 300
        Me.btImport.Text = "Import Details"
        Me.btImport.UseVisualStyleBackColor = True
        '
        'cbProduct
        '
        Me.cbProduct.DropDownWidth = 250
        Me.cbProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbProduct.FormattingEnabled = True
        Me.cbProduct.Location = New System.Drawing.Point(104, 201)
        Me.cbProduct.MaxLength = 35
        Me.cbProduct.Name = "cbProduct"
        Me.cbProduct.Size = New System.Drawing.Size(260, 21)
        Me.cbProduct.TabIndex = 4
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(45, 203)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(58, 13)
        Me.Label15.TabIndex = 1234
        Me.Label15.Text = "Product ID"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txIssue)
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Controls.Add(Me.btn_addH)
        Me.GroupBox4.Controls.Add(Me.txLicenseNo)
        Me.GroupBox4.Controls.Add(Me.Label55)
        Me.GroupBox4.Controls.Add(Me.btn_saveDetail)
        Me.GroupBox4.Controls.Add(Me.lst_detail)
        Me.GroupBox4.Controls.Add(Me.Label56)
        Me.GroupBox4.Enabled = False
        Me.GroupBox4.Location = New System.Drawing.Point(805, 353)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(335, 203)
        Me.GroupBox4.TabIndex = 251
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Authority Detail"
        '
        'txIssue
        '
        Me.txIssue.DropDownWidth = 400
        Me.txIssue.FormattingEnabled = True
        Me.txIssue.Location = New System.Drawing.Point(85, 94)
        Me.txIssue.MaxLength = 17
        Me.txIssue.Name = "txIssue"
        Me.txIssue.Size = New System.Drawing.Size(242, 21)
        Me.txIssue.TabIndex = 70
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(225, 174)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(90, 23)
        Me.Button1.TabIndex = 54
        Me.Button1.Text = "Delete Item"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btn_addH
        '
        Me.btn_addH.Location = New System.Drawing.Point(31, 175)
        Me.btn_addH.Name = "btn_addH"
        Me.btn_addH.Size = New System.Drawing.Size(92, 23)
        Me.btn_addH.TabIndex = 52
        Me.btn_addH.Text = "Add Item"
        Me.btn_addH.UseVisualStyleBackColor = True
        '
        'txLicenseNo
        '
        Me.txLicenseNo.Location = New System.Drawing.Point(85, 120)
        Me.txLicenseNo.MaxLength = 35
        Me.txLicenseNo.Multiline = True
        Me.txLicenseNo.Name = "txLicenseNo"
        Me.txLicenseNo.Size = New System.Drawing.Size(242, 47)
        Me.txLicenseNo.TabIndex = 71
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(18, 123)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(61, 13)
        Me.Label55.TabIndex = 1281
        Me.Label55.Text = "License No"
        '
        'btn_saveDetail
        '
        Me.btn_saveDetail.Location = New System.Drawing.Point(129, 175)
        Me.btn_saveDetail.Name = "btn_saveDetail"
        Me.btn_saveDetail.Size = New System.Drawing.Size(90, 23)
        Me.btn_saveDetail.TabIndex = 53
        Me.btn_saveDetail.Text = "Save Item"
        Me.btn_saveDetail.UseVisualStyleBackColor = True
        '
        'lst_detail
        '
        Me.lst_detail.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lst_detail.FullRowSelect = True
        Me.lst_detail.GridLines = True
        Me.lst_detail.Location = New System.Drawing.Point(6, 19)
        Me.lst_detail.Name = "lst_detail"
        Me.lst_detail.Size = New System.Drawing.Size(321, 69)
        Me.lst_detail.TabIndex = 1
        Me.lst_detail.UseCompatibleStateImageBehavior = False
        Me.lst_detail.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Select"
        Me.ColumnHeader2.Width = 0
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Reference No."
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 0
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Item No"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 0
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "License Issue"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader5.Width = 150
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "License No."
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader6.Width = 150
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(7, 97)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(72, 13)
        Me.Label56.TabIndex = 1280
        Me.Label56.Text = "License Issue"
        '
        'btAddD
        '
        Me.btAddD.Location = New System.Drawing.Point(805, 559)
        Me.btAddD.Name = "btAddD"
        Me.btAddD.Size = New System.Drawing.Size(75, 23)
        Me.btAddD.TabIndex = 70
        Me.btAddD.Text = "Add"
        Me.btAddD.UseVisualStyleBackColor = True
        '
        'txCertificateAnalysis_Inv
        '
        Me.txCertificateAnalysis_Inv.Location = New System.Drawing.Point(104, 555)
        Me.txCertificateAnalysis_Inv.MaxLength = 35
        Me.txCertificateAnalysis_Inv.Name = "txCertificateAnalysis_Inv"
        Me.txCertificateAnalysis_Inv.Size = New System.Drawing.Size(260, 20)
        Me.txCertificateAnalysis_Inv.TabIndex = 17
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label54.ForeColor = System.Drawing.Color.Black
        Me.Label54.Location = New System.Drawing.Point(11, 558)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(92, 13)
        Me.Label54.TabIndex = 1251
        Me.Label54.Text = "CertificateAnalysis"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(392, 357)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(67, 13)
        Me.Label51.TabIndex = 1261
        Me.Label51.Text = "Manufacture"
        '
        'txManufacture_Inv
        '
        Me.txManufacture_Inv.Location = New System.Drawing.Point(461, 356)
        Me.txManufacture_Inv.MaxLength = 70
        Me.txManufacture_Inv.Name = "txManufacture_Inv"
        Me.txManufacture_Inv.Size = New System.Drawing.Size(308, 20)
        Me.txManufacture_Inv.TabIndex = 33
        '
        'txResGoods_Inv
        '
        Me.txResGoods_Inv.Enabled = False
        Me.txResGoods_Inv.Location = New System.Drawing.Point(611, 251)
        Me.txResGoods_Inv.MaxLength = 35
        Me.txResGoods_Inv.Name = "txResGoods_Inv"
        Me.txResGoods_Inv.ReadOnly = True
        Me.txResGoods_Inv.Size = New System.Drawing.Size(289, 20)
        Me.txResGoods_Inv.TabIndex = 21
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(847, 179)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(37, 13)
        Me.Label49.TabIndex = 244
        Me.Label49.Text = "Status"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label63)
        Me.GroupBox2.Controls.Add(Me.txSD_cnt)
        Me.GroupBox2.Controls.Add(Me.txPD_cnt)
        Me.GroupBox2.Controls.Add(Me.Label62)
        Me.GroupBox2.Controls.Add(Me.btSource)
        Me.GroupBox2.Controls.Add(Me.btFDA)
        Me.GroupBox2.Location = New System.Drawing.Point(976, 217)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(166, 137)
        Me.GroupBox2.TabIndex = 230
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Sub Detail"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label63.ForeColor = System.Drawing.Color.Red
        Me.Label63.Location = New System.Drawing.Point(6, 111)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(78, 13)
        Me.Label63.TabIndex = 2231
        Me.Label63.Text = "จำนวน Record"
        '
        'txSD_cnt
        '
        Me.txSD_cnt.Enabled = False
        Me.txSD_cnt.Location = New System.Drawing.Point(90, 109)
        Me.txSD_cnt.MaxLength = 3
        Me.txSD_cnt.Name = "txSD_cnt"
        Me.txSD_cnt.Size = New System.Drawing.Size(61, 20)
        Me.txSD_cnt.TabIndex = 2230
        '
        'txPD_cnt
        '
        Me.txPD_cnt.Enabled = False
        Me.txPD_cnt.Location = New System.Drawing.Point(90, 50)
        Me.txPD_cnt.MaxLength = 3
        Me.txPD_cnt.Name = "txPD_cnt"
        Me.txPD_cnt.Size = New System.Drawing.Size(61, 20)
        Me.txPD_cnt.TabIndex = 2228
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label62.ForeColor = System.Drawing.Color.Red
        Me.Label62.Location = New System.Drawing.Point(6, 53)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(78, 13)
        Me.Label62.TabIndex = 2229
        Me.Label62.Text = "จำนวน Record"
        '
        'btSource
        '
        Me.btSource.Enabled = False
        Me.btSource.Location = New System.Drawing.Point(21, 71)
        Me.btSource.Name = "btSource"
        Me.btSource.Size = New System.Drawing.Size(134, 37)
        Me.btSource.TabIndex = 302
        Me.btSource.Text = "Source " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(สำนักงานปรมณูเพื่อสันติ)"
        Me.btSource.UseVisualStyleBackColor = True
        '
        'btFDA
        '
        Me.btFDA.Enabled = False
        Me.btFDA.Location = New System.Drawing.Point(17, 16)
        Me.btFDA.Name = "btFDA"
        Me.btFDA.Size = New System.Drawing.Size(134, 32)
        Me.btFDA.TabIndex = 301
        Me.btFDA.Text = "Production Details (อย.)"
        Me.btFDA.UseVisualStyleBackColor = True
        '
        'txStatus_Inv
        '
        Me.txStatus_Inv.Enabled = False
        Me.txStatus_Inv.Location = New System.Drawing.Point(890, 176)
        Me.txStatus_Inv.MaxLength = 9
        Me.txStatus_Inv.Name = "txStatus_Inv"
        Me.txStatus_Inv.ReadOnly = True
        Me.txStatus_Inv.Size = New System.Drawing.Size(113, 20)
        Me.txStatus_Inv.TabIndex = 43
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label47)
        Me.GroupBox1.Controls.Add(Me.Label36)
        Me.GroupBox1.Controls.Add(Me.txLocationName_Inv)
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Controls.Add(Me.txt_Fax)
        Me.GroupBox1.Controls.Add(Me.txt_Tel)
        Me.GroupBox1.Controls.Add(Me.Label38)
        Me.GroupBox1.Controls.Add(Me.Label39)
        Me.GroupBox1.Controls.Add(Me.Label41)
        Me.GroupBox1.Controls.Add(Me.Label42)
        Me.GroupBox1.Controls.Add(Me.Label43)
        Me.GroupBox1.Controls.Add(Me.txt_postcode)
        Me.GroupBox1.Controls.Add(Me.txt_province)
        Me.GroupBox1.Controls.Add(Me.txt_subprovince)
        Me.GroupBox1.Controls.Add(Me.txt_district)
        Me.GroupBox1.Controls.Add(Me.txt_address)
        Me.GroupBox1.Controls.Add(Me.txLocattionCode_Inv)
        Me.GroupBox1.Controls.Add(Me.btLocation)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Location = New System.Drawing.Point(372, 382)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(429, 200)
        Me.GroupBox1.TabIndex = 34
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "สถานที่ผลิต/เก็บรักษาสินค้า"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(27, 45)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(53, 13)
        Me.Label47.TabIndex = 1271
        Me.Label47.Text = "ชื่อสถานที่"
        '
        'Label36
        '
        Me.Label36.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(291, 177)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(24, 13)
        Me.Label36.TabIndex = 1278
        Me.Label36.Text = "Fax"
        '
        'txLocationName_Inv
        '
        Me.txLocationName_Inv.Location = New System.Drawing.Point(82, 42)
        Me.txLocationName_Inv.MaxLength = 255
        Me.txLocationName_Inv.Multiline = True
        Me.txLocationName_Inv.Name = "txLocationName_Inv"
        Me.txLocationName_Inv.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txLocationName_Inv.Size = New System.Drawing.Size(295, 39)
        Me.txLocationName_Inv.TabIndex = 35
        '
        'Label37
        '
        Me.Label37.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(55, 176)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(22, 13)
        Me.Label37.TabIndex = 1277
        Me.Label37.Text = "Tel"
        '
        'txt_Fax
        '
        Me.txt_Fax.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_Fax.Location = New System.Drawing.Point(321, 173)
        Me.txt_Fax.MaxLength = 35
        Me.txt_Fax.Name = "txt_Fax"
        Me.txt_Fax.Size = New System.Drawing.Size(95, 20)
        Me.txt_Fax.TabIndex = 42
        '
        'txt_Tel
        '
        Me.txt_Tel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_Tel.Location = New System.Drawing.Point(82, 173)
        Me.txt_Tel.MaxLength = 35
        Me.txt_Tel.Name = "txt_Tel"
        Me.txt_Tel.Size = New System.Drawing.Size(179, 20)
        Me.txt_Tel.TabIndex = 41
        '
        'Label38
        '
        Me.Label38.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(267, 152)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(53, 13)
        Me.Label38.TabIndex = 1276
        Me.Label38.Text = "PostCode"
        '
        'Label39
        '
        Me.Label39.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(27, 152)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(49, 13)
        Me.Label39.TabIndex = 1275
        Me.Label39.Text = "Province"
        '
        'Label41
        '
        Me.Label41.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(5, 130)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(71, 13)
        Me.Label41.TabIndex = 1274
        Me.Label41.Text = "Sub Province"
        '
        'Label42
        '
        Me.Label42.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(37, 109)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(39, 13)
        Me.Label42.TabIndex = 1273
        Me.Label42.Text = "District"
        '
        'Label43
        '
        Me.Label43.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(31, 88)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(45, 13)
        Me.Label43.TabIndex = 1272
        Me.Label43.Text = "Address"
        '
        'txt_postcode
        '
        Me.txt_postcode.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_postcode.Location = New System.Drawing.Point(321, 150)
        Me.txt_postcode.MaxLength = 9
        Me.txt_postcode.Name = "txt_postcode"
        Me.txt_postcode.Size = New System.Drawing.Size(95, 20)
        Me.txt_postcode.TabIndex = 40
        '
        'txt_province
        '
        Me.txt_province.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_province.Location = New System.Drawing.Point(82, 149)
        Me.txt_province.MaxLength = 35
        Me.txt_province.Name = "txt_province"
        Me.txt_province.Size = New System.Drawing.Size(179, 20)
        Me.txt_province.TabIndex = 39
        '
        'txt_subprovince
        '
        Me.txt_subprovince.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_subprovince.Location = New System.Drawing.Point(82, 127)
        Me.txt_subprovince.MaxLength = 35
        Me.txt_subprovince.Name = "txt_subprovince"
        Me.txt_subprovince.Size = New System.Drawing.Size(179, 20)
        Me.txt_subprovince.TabIndex = 38
        '
        'txt_district
        '
        Me.txt_district.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_district.Location = New System.Drawing.Point(82, 106)
        Me.txt_district.MaxLength = 35
        Me.txt_district.Name = "txt_district"
        Me.txt_district.Size = New System.Drawing.Size(179, 20)
        Me.txt_district.TabIndex = 37
        '
        'txt_address
        '
        Me.txt_address.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_address.Location = New System.Drawing.Point(82, 85)
        Me.txt_address.MaxLength = 70
        Me.txt_address.Name = "txt_address"
        Me.txt_address.Size = New System.Drawing.Size(295, 20)
        Me.txt_address.TabIndex = 36
        '
        'txLocattionCode_Inv
        '
        Me.txLocattionCode_Inv.Location = New System.Drawing.Point(82, 19)
        Me.txLocattionCode_Inv.MaxLength = 35
        Me.txLocattionCode_Inv.Name = "txLocattionCode_Inv"
        Me.txLocattionCode_Inv.Size = New System.Drawing.Size(295, 20)
        Me.txLocattionCode_Inv.TabIndex = 34
        '
        'btLocation
        '
        Me.btLocation.Location = New System.Drawing.Point(382, 17)
        Me.btLocation.Name = "btLocation"
        Me.btLocation.Size = New System.Drawing.Size(28, 23)
        Me.btLocation.TabIndex = 2228
        Me.btLocation.Text = "..."
        Me.btLocation.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Black
        Me.Label35.Location = New System.Drawing.Point(16, 22)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(59, 13)
        Me.Label35.TabIndex = 1270
        Me.Label35.Text = "รหัสสถานที่"
        '
        'bttariff
        '
        Me.bttariff.Location = New System.Drawing.Point(682, 225)
        Me.bttariff.Name = "bttariff"
        Me.bttariff.Size = New System.Drawing.Size(28, 23)
        Me.bttariff.TabIndex = 2225
        Me.bttariff.Text = "..."
        Me.bttariff.UseVisualStyleBackColor = True
        '
        'txTariff_Inv
        '
        Me.txTariff_Inv.Location = New System.Drawing.Point(461, 227)
        Me.txTariff_Inv.MaxLength = 14
        Me.txTariff_Inv.Name = "txTariff_Inv"
        Me.txTariff_Inv.Size = New System.Drawing.Size(218, 20)
        Me.txTariff_Inv.TabIndex = 18
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(900, 334)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(29, 13)
        Me.Label32.TabIndex = 1260
        Me.Label32.Text = "Bath"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(692, 333)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(62, 13)
        Me.Label33.TabIndex = 1259
        Me.Label33.Text = "InvAmtBath"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label34.Location = New System.Drawing.Point(679, 308)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(75, 13)
        Me.Label34.TabIndex = 1258
        Me.Label34.Text = "InvAmtForeign"
        '
        'txFOBBath_Inv
        '
        Me.txFOBBath_Inv.Location = New System.Drawing.Point(756, 330)
        Me.txFOBBath_Inv.MaxLength = 20
        Me.txFOBBath_Inv.Name = "txFOBBath_Inv"
        Me.txFOBBath_Inv.Size = New System.Drawing.Size(144, 20)
        Me.txFOBBath_Inv.TabIndex = 32
        '
        'txFOBForeign_Inv
        '
        Me.txFOBForeign_Inv.Location = New System.Drawing.Point(756, 305)
        Me.txFOBForeign_Inv.MaxLength = 20
        Me.txFOBForeign_Inv.Name = "txFOBForeign_Inv"
        Me.txFOBForeign_Inv.Size = New System.Drawing.Size(144, 20)
        Me.txFOBForeign_Inv.TabIndex = 31
        '
        'txbase_Inv
        '
        Me.txbase_Inv.Enabled = False
        Me.txbase_Inv.Location = New System.Drawing.Point(931, 279)
        Me.txbase_Inv.Name = "txbase_Inv"
        Me.txbase_Inv.ReadOnly = True
        Me.txbase_Inv.Size = New System.Drawing.Size(40, 20)
        Me.txbase_Inv.TabIndex = 30
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(900, 283)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(34, 13)
        Me.Label30.TabIndex = 1257
        Me.Label30.Text = "Bath/"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label31.Location = New System.Drawing.Point(705, 281)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(49, 13)
        Me.Label31.TabIndex = 1256
        Me.Label31.Text = "Currency"
        '
        'txRate_Inv
        '
        Me.txRate_Inv.Enabled = False
        Me.txRate_Inv.Location = New System.Drawing.Point(836, 279)
        Me.txRate_Inv.Name = "txRate_Inv"
        Me.txRate_Inv.ReadOnly = True
        Me.txRate_Inv.Size = New System.Drawing.Size(64, 20)
        Me.txRate_Inv.TabIndex = 29
        '
        'cbCurr_Inv
        '
        Me.cbCurr_Inv.DropDownWidth = 100
        Me.cbCurr_Inv.FormattingEnabled = True
        Me.cbCurr_Inv.Location = New System.Drawing.Point(756, 278)
        Me.cbCurr_Inv.MaxLength = 3
        Me.cbCurr_Inv.Name = "cbCurr_Inv"
        Me.cbCurr_Inv.Size = New System.Drawing.Size(74, 21)
        Me.cbCurr_Inv.TabIndex = 28
        '
        'cbWeightUnit
        '
        Me.cbWeightUnit.DropDownWidth = 100
        Me.cbWeightUnit.FormattingEnabled = True
        Me.cbWeightUnit.Items.AddRange(New Object() {"KGM | Kilogram", "TNE | Metric Ton", "GRM | Gram", "CTM | Carat"})
        Me.cbWeightUnit.Location = New System.Drawing.Point(611, 302)
        Me.cbWeightUnit.MaxLength = 3
        Me.cbWeightUnit.Name = "cbWeightUnit"
        Me.cbWeightUnit.Size = New System.Drawing.Size(68, 21)
        Me.cbWeightUnit.TabIndex = 25
        '
        'txWeight_Inv
        '
        Me.txWeight_Inv.Location = New System.Drawing.Point(461, 302)
        Me.txWeight_Inv.MaxLength = 20
        Me.txWeight_Inv.Name = "txWeight_Inv"
        Me.txWeight_Inv.Size = New System.Drawing.Size(144, 20)
        Me.txWeight_Inv.TabIndex = 24
        Me.txWeight_Inv.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Location = New System.Drawing.Point(417, 304)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(42, 13)
        Me.Label25.TabIndex = 1253
        Me.Label25.Text = "น้ำหนัก"
        '
        'cbInvoiceQuantityUnit_Inv
        '
        Me.cbInvoiceQuantityUnit_Inv.DropDownWidth = 100
        Me.cbInvoiceQuantityUnit_Inv.FormattingEnabled = True
        Me.cbInvoiceQuantityUnit_Inv.Location = New System.Drawing.Point(611, 328)
        Me.cbInvoiceQuantityUnit_Inv.MaxLength = 3
        Me.cbInvoiceQuantityUnit_Inv.Name = "cbInvoiceQuantityUnit_Inv"
        Me.cbInvoiceQuantityUnit_Inv.Size = New System.Drawing.Size(68, 21)
        Me.cbInvoiceQuantityUnit_Inv.TabIndex = 27
        '
        'txInvoiceQuantity_Inv
        '
        Me.txInvoiceQuantity_Inv.Location = New System.Drawing.Point(461, 328)
        Me.txInvoiceQuantity_Inv.MaxLength = 20
        Me.txInvoiceQuantity_Inv.Name = "txInvoiceQuantity_Inv"
        Me.txInvoiceQuantity_Inv.Size = New System.Drawing.Size(144, 20)
        Me.txInvoiceQuantity_Inv.TabIndex = 26
        Me.txInvoiceQuantity_Inv.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'label48
        '
        Me.label48.AutoSize = True
        Me.label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label48.ForeColor = System.Drawing.Color.Red
        Me.label48.Location = New System.Drawing.Point(378, 331)
        Me.label48.Name = "label48"
        Me.label48.Size = New System.Drawing.Size(81, 13)
        Me.label48.TabIndex = 1254
        Me.label48.Text = "ปริมาณตาม Inv."
        '
        'cbPackageUnit_Inv
        '
        Me.cbPackageUnit_Inv.DropDownWidth = 100
        Me.cbPackageUnit_Inv.FormattingEnabled = True
        Me.cbPackageUnit_Inv.Location = New System.Drawing.Point(611, 276)
        Me.cbPackageUnit_Inv.MaxLength = 2
        Me.cbPackageUnit_Inv.Name = "cbPackageUnit_Inv"
        Me.cbPackageUnit_Inv.Size = New System.Drawing.Size(68, 21)
        Me.cbPackageUnit_Inv.TabIndex = 23
        '
        'txPackage_Inv
        '
        Me.txPackage_Inv.Location = New System.Drawing.Point(461, 276)
        Me.txPackage_Inv.MaxLength = 10
        Me.txPackage_Inv.Name = "txPackage_Inv"
        Me.txPackage_Inv.Size = New System.Drawing.Size(144, 20)
        Me.txPackage_Inv.TabIndex = 22
        Me.txPackage_Inv.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'label45
        '
        Me.label45.AutoSize = True
        Me.label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label45.ForeColor = System.Drawing.Color.Black
        Me.label45.Location = New System.Drawing.Point(392, 279)
        Me.label45.Name = "label45"
        Me.label45.Size = New System.Drawing.Size(67, 13)
        Me.label45.TabIndex = 1252
        Me.label45.Text = "จำนวนหีบห่อ"
        '
        'cbResGoods_Inv
        '
        Me.cbResGoods_Inv.DropDownWidth = 250
        Me.cbResGoods_Inv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbResGoods_Inv.FormattingEnabled = True
        Me.cbResGoods_Inv.Location = New System.Drawing.Point(461, 250)
        Me.cbResGoods_Inv.Name = "cbResGoods_Inv"
        Me.cbResGoods_Inv.Size = New System.Drawing.Size(144, 21)
        Me.cbResGoods_Inv.TabIndex = 20
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(370, 253)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(89, 13)
        Me.Label24.TabIndex = 1239
        Me.Label24.Text = "Restricted Goods"
        '
        'txCharacteristic_Inv
        '
        Me.txCharacteristic_Inv.Location = New System.Drawing.Point(104, 485)
        Me.txCharacteristic_Inv.MaxLength = 255
        Me.txCharacteristic_Inv.Multiline = True
        Me.txCharacteristic_Inv.Name = "txCharacteristic_Inv"
        Me.txCharacteristic_Inv.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txCharacteristic_Inv.Size = New System.Drawing.Size(260, 30)
        Me.txCharacteristic_Inv.TabIndex = 15
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(59, 523)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 1250
        Me.Label6.Text = "Remark"
        '
        'txStatCode_Inv
        '
        Me.txStatCode_Inv.Location = New System.Drawing.Point(756, 228)
        Me.txStatCode_Inv.MaxLength = 3
        Me.txStatCode_Inv.Name = "txStatCode_Inv"
        Me.txStatCode_Inv.Size = New System.Drawing.Size(74, 20)
        Me.txStatCode_Inv.TabIndex = 19
        '
        'label84
        '
        Me.label84.AutoSize = True
        Me.label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label84.ForeColor = System.Drawing.Color.Red
        Me.label84.Location = New System.Drawing.Point(372, 231)
        Me.label84.Name = "label84"
        Me.label84.Size = New System.Drawing.Size(87, 13)
        Me.label84.TabIndex = 1236
        Me.label84.Text = "รหัสพิกัดศุลกากร"
        '
        'label99
        '
        Me.label99.AutoSize = True
        Me.label99.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label99.ForeColor = System.Drawing.Color.Red
        Me.label99.Location = New System.Drawing.Point(711, 231)
        Me.label99.Name = "label99"
        Me.label99.Size = New System.Drawing.Size(46, 13)
        Me.label99.TabIndex = 1237
        Me.label99.Text = "รหัสสถิติ"
        '
        'txDGGoodsINform_Inv
        '
        Me.txDGGoodsINform_Inv.Location = New System.Drawing.Point(104, 379)
        Me.txDGGoodsINform_Inv.MaxLength = 512
        Me.txDGGoodsINform_Inv.Multiline = True
        Me.txDGGoodsINform_Inv.Name = "txDGGoodsINform_Inv"
        Me.txDGGoodsINform_Inv.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txDGGoodsINform_Inv.Size = New System.Drawing.Size(260, 53)
        Me.txDGGoodsINform_Inv.TabIndex = 10
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(16, 382)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(87, 26)
        Me.Label19.TabIndex = 1245
        Me.Label19.Text = "DG Goods " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Add. Information " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'txDGGoodsEN_Inv
        '
        Me.txDGGoodsEN_Inv.Location = New System.Drawing.Point(104, 322)
        Me.txDGGoodsEN_Inv.MaxLength = 512
        Me.txDGGoodsEN_Inv.Multiline = True
        Me.txDGGoodsEN_Inv.Name = "txDGGoodsEN_Inv"
        Me.txDGGoodsEN_Inv.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txDGGoodsEN_Inv.Size = New System.Drawing.Size(260, 32)
        Me.txDGGoodsEN_Inv.TabIndex = 8
        '
        'txDGGoodsTH_Inv
        '
        Me.txDGGoodsTH_Inv.Location = New System.Drawing.Point(104, 290)
        Me.txDGGoodsTH_Inv.MaxLength = 512
        Me.txDGGoodsTH_Inv.Multiline = True
        Me.txDGGoodsTH_Inv.Name = "txDGGoodsTH_Inv"
        Me.txDGGoodsTH_Inv.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txDGGoodsTH_Inv.Size = New System.Drawing.Size(260, 28)
        Me.txDGGoodsTH_Inv.TabIndex = 7
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(2, 292)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(101, 13)
        Me.Label11.TabIndex = 1240
        Me.Label11.Text = "DG Goods Desc.(T)"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(2, 327)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(101, 13)
        Me.Label13.TabIndex = 1241
        Me.Label13.Text = "DG Goods Desc.(E)"
        '
        'txDeclarItem_Inv
        '
        Me.txDeclarItem_Inv.Location = New System.Drawing.Point(757, 178)
        Me.txDeclarItem_Inv.MaxLength = 4
        Me.txDeclarItem_Inv.Name = "txDeclarItem_Inv"
        Me.txDeclarItem_Inv.Size = New System.Drawing.Size(73, 20)
        Me.txDeclarItem_Inv.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(691, 183)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 13)
        Me.Label8.TabIndex = 1233
        Me.Label8.Text = "Declar. Item"
        '
        'txtItemNo_Inv_old
        '
        Me.txtItemNo_Inv_old.BackColor = System.Drawing.SystemColors.Window
        Me.txtItemNo_Inv_old.Location = New System.Drawing.Point(7, 153)
        Me.txtItemNo_Inv_old.MaxLength = 4
        Me.txtItemNo_Inv_old.Name = "txtItemNo_Inv_old"
        Me.txtItemNo_Inv_old.Size = New System.Drawing.Size(38, 20)
        Me.txtItemNo_Inv_old.TabIndex = 186
        Me.txtItemNo_Inv_old.Visible = False
        '
        'btDeleteD
        '
        Me.btDeleteD.Location = New System.Drawing.Point(967, 559)
        Me.btDeleteD.Name = "btDeleteD"
        Me.btDeleteD.Size = New System.Drawing.Size(75, 23)
        Me.btDeleteD.TabIndex = 72
        Me.btDeleteD.Text = "Delete"
        Me.btDeleteD.UseVisualStyleBackColor = True
        '
        'btSaveD
        '
        Me.btSaveD.Location = New System.Drawing.Point(886, 559)
        Me.btSaveD.Name = "btSaveD"
        Me.btSaveD.Size = New System.Drawing.Size(75, 23)
        Me.btSaveD.TabIndex = 71
        Me.btSaveD.Text = "Save"
        Me.btSaveD.UseVisualStyleBackColor = True
        '
        'lvInvDet
        '
        Me.lvInvDet.CheckBoxes = True
        Me.lvInvDet.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnHeader9, Me.ColumnHeader1, Me.columnHeader10, Me.columnHeader28, Me.columnHeader20, Me.columnHeader23, Me.ColumnHeader7, Me.columnHeader24, Me.columnHeader25, Me.columnHeader26})
        Me.lvInvDet.FullRowSelect = True
        Me.lvInvDet.GridLines = True
        Me.lvInvDet.Location = New System.Drawing.Point(7, 33)
        Me.lvInvDet.MultiSelect = False
        Me.lvInvDet.Name = "lvInvDet"
        Me.lvInvDet.Size = New System.Drawing.Size(1135, 118)
        Me.lvInvDet.TabIndex = 95
        Me.lvInvDet.UseCompatibleStateImageBehavior = False
        Me.lvInvDet.View = System.Windows.Forms.View.Details
        '
        'columnHeader9
        '
        Me.columnHeader9.Text = "Select All"
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Status"
        Me.ColumnHeader1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader1.Width = 100
        '
        'columnHeader10
        '
        Me.columnHeader10.Text = "Item No."
        Me.columnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'columnHeader28
        '
        Me.columnHeader28.Text = "Inv No."
        Me.columnHeader28.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.columnHeader28.Width = 150
        '
        'columnHeader20
        '
        Me.columnHeader20.Text = "Inv Item"
        Me.columnHeader20.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.columnHeader20.Width = 90
        '
        'columnHeader23
        '
        Me.columnHeader23.Text = "Goods Desc"
        Me.columnHeader23.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.columnHeader23.Width = 300
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Goods Desc EN"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader7.Width = 300
        '
        'columnHeader24
        '
        Me.columnHeader24.Text = "พิกัดศุลกากร"
        Me.columnHeader24.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.columnHeader24.Width = 100
        '
        'columnHeader25
        '
        Me.columnHeader25.Text = "รหัสสถิติ"
        Me.columnHeader25.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.columnHeader25.Width = 120
        '
        'columnHeader26
        '
        Me.columnHeader26.Text = "Restricted Goods"
        Me.columnHeader26.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.columnHeader26.Width = 100
        '
        'txInvItem_Inv
        '
        Me.txInvItem_Inv.Location = New System.Drawing.Point(611, 178)
        Me.txInvItem_Inv.MaxLength = 4
        Me.txInvItem_Inv.Name = "txInvItem_Inv"
        Me.txInvItem_Inv.Size = New System.Drawing.Size(68, 20)
        Me.txInvItem_Inv.TabIndex = 2
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label4.ForeColor = System.Drawing.Color.Red
        Me.label4.Location = New System.Drawing.Point(564, 182)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(45, 13)
        Me.label4.TabIndex = 1232
        Me.label4.Text = "Inv Item"
        '
        'txBrand_Inv
        '
        Me.txBrand_Inv.Location = New System.Drawing.Point(104, 357)
        Me.txBrand_Inv.MaxLength = 35
        Me.txBrand_Inv.Name = "txBrand_Inv"
        Me.txBrand_Inv.Size = New System.Drawing.Size(260, 20)
        Me.txBrand_Inv.TabIndex = 9
        '
        'label7
        '
        Me.label7.AutoSize = True
        Me.label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label7.ForeColor = System.Drawing.Color.Black
        Me.label7.Location = New System.Drawing.Point(37, 359)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(66, 13)
        Me.label7.TabIndex = 1244
        Me.label7.Text = "Brand Name"
        '
        'txInvNo_Inv
        '
        Me.txInvNo_Inv.Enabled = False
        Me.txInvNo_Inv.Location = New System.Drawing.Point(104, 177)
        Me.txInvNo_Inv.MaxLength = 35
        Me.txInvNo_Inv.Name = "txInvNo_Inv"
        Me.txInvNo_Inv.ReadOnly = True
        Me.txInvNo_Inv.Size = New System.Drawing.Size(260, 20)
        Me.txInvNo_Inv.TabIndex = 2
        '
        'label5
        '
        Me.label5.AutoSize = True
        Me.label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label5.ForeColor = System.Drawing.Color.Red
        Me.label5.Location = New System.Drawing.Point(58, 179)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(45, 13)
        Me.label5.TabIndex = 1231
        Me.label5.Text = "Inv  No."
        '
        'txtGoodsDescriptionEnglish_Inv
        '
        Me.txtGoodsDescriptionEnglish_Inv.Location = New System.Drawing.Point(104, 255)
        Me.txtGoodsDescriptionEnglish_Inv.MaxLength = 512
        Me.txtGoodsDescriptionEnglish_Inv.Multiline = True
        Me.txtGoodsDescriptionEnglish_Inv.Name = "txtGoodsDescriptionEnglish_Inv"
        Me.txtGoodsDescriptionEnglish_Inv.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtGoodsDescriptionEnglish_Inv.Size = New System.Drawing.Size(260, 32)
        Me.txtGoodsDescriptionEnglish_Inv.TabIndex = 6
        '
        'txtGoodsDescriptionThai_Inv
        '
        Me.txtGoodsDescriptionThai_Inv.Location = New System.Drawing.Point(104, 224)
        Me.txtGoodsDescriptionThai_Inv.MaxLength = 512
        Me.txtGoodsDescriptionThai_Inv.Multiline = True
        Me.txtGoodsDescriptionThai_Inv.Name = "txtGoodsDescriptionThai_Inv"
        Me.txtGoodsDescriptionThai_Inv.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtGoodsDescriptionThai_Inv.Size = New System.Drawing.Size(260, 28)
        Me.txtGoodsDescriptionThai_Inv.TabIndex = 5
        Me.txtGoodsDescriptionThai_Inv.Text = "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'label65
        '
        Me.label65.AutoSize = True
        Me.label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label65.ForeColor = System.Drawing.Color.Red
        Me.label65.Location = New System.Drawing.Point(21, 226)
        Me.label65.Name = "label65"
        Me.label65.Size = New System.Drawing.Size(82, 13)
        Me.label65.TabIndex = 1235
        Me.label65.Text = "Goods Desc.(T)"
        '
        'label66
        '
        Me.label66.AutoSize = True
        Me.label66.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label66.ForeColor = System.Drawing.Color.Red
        Me.label66.Location = New System.Drawing.Point(21, 260)
        Me.label66.Name = "label66"
        Me.label66.Size = New System.Drawing.Size(82, 13)
        Me.label66.TabIndex = 1238
        Me.label66.Text = "Goods Desc.(E)"
        '
        'txItemNo_Inv
        '
        Me.txItemNo_Inv.BackColor = System.Drawing.SystemColors.Window
        Me.txItemNo_Inv.Enabled = False
        Me.txItemNo_Inv.Location = New System.Drawing.Point(104, 154)
        Me.txItemNo_Inv.MaxLength = 4
        Me.txItemNo_Inv.Name = "txItemNo_Inv"
        Me.txItemNo_Inv.ReadOnly = True
        Me.txItemNo_Inv.Size = New System.Drawing.Size(84, 20)
        Me.txItemNo_Inv.TabIndex = 1
        '
        'label9
        '
        Me.label9.AutoSize = True
        Me.label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label9.ForeColor = System.Drawing.Color.Red
        Me.label9.Location = New System.Drawing.Point(51, 157)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(47, 13)
        Me.label9.TabIndex = 1230
        Me.label9.Text = "Item No."
        '
        'txRemark_Inv
        '
        Me.txRemark_Inv.Location = New System.Drawing.Point(104, 520)
        Me.txRemark_Inv.MaxLength = 255
        Me.txRemark_Inv.Multiline = True
        Me.txRemark_Inv.Name = "txRemark_Inv"
        Me.txRemark_Inv.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txRemark_Inv.Size = New System.Drawing.Size(260, 30)
        Me.txRemark_Inv.TabIndex = 16
        '
        'label46
        '
        Me.label46.AutoSize = True
        Me.label46.Location = New System.Drawing.Point(32, 488)
        Me.label46.Name = "label46"
        Me.label46.Size = New System.Drawing.Size(71, 13)
        Me.label46.TabIndex = 1249
        Me.label46.Text = "Characteristic"
        '
        'txOriginCountry_Inv
        '
        Me.txOriginCountry_Inv.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txOriginCountry_Inv.Enabled = False
        Me.txOriginCountry_Inv.Location = New System.Drawing.Point(166, 461)
        Me.txOriginCountry_Inv.Name = "txOriginCountry_Inv"
        Me.txOriginCountry_Inv.ReadOnly = True
        Me.txOriginCountry_Inv.Size = New System.Drawing.Size(198, 20)
        Me.txOriginCountry_Inv.TabIndex = 14
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.Black
        Me.Label44.Location = New System.Drawing.Point(11, 467)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(92, 13)
        Me.Label44.TabIndex = 1248
        Me.Label44.Text = "ประเทศต้นกำเนิด"
        '
        'cbOriginCountry_Inv
        '
        Me.cbOriginCountry_Inv.DisplayMember = "TH"
        Me.cbOriginCountry_Inv.DropDownWidth = 100
        Me.cbOriginCountry_Inv.FormattingEnabled = True
        Me.cbOriginCountry_Inv.Location = New System.Drawing.Point(104, 461)
        Me.cbOriginCountry_Inv.MaxLength = 2
        Me.cbOriginCountry_Inv.Name = "cbOriginCountry_Inv"
        Me.cbOriginCountry_Inv.Size = New System.Drawing.Size(56, 21)
        Me.cbOriginCountry_Inv.TabIndex = 13
        '
        'txPurchaseCountry_Inv
        '
        Me.txPurchaseCountry_Inv.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txPurchaseCountry_Inv.Enabled = False
        Me.txPurchaseCountry_Inv.Location = New System.Drawing.Point(166, 438)
        Me.txPurchaseCountry_Inv.Name = "txPurchaseCountry_Inv"
        Me.txPurchaseCountry_Inv.ReadOnly = True
        Me.txPurchaseCountry_Inv.Size = New System.Drawing.Size(198, 20)
        Me.txPurchaseCountry_Inv.TabIndex = 12
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label58.ForeColor = System.Drawing.Color.Black
        Me.Label58.Location = New System.Drawing.Point(38, 441)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(65, 13)
        Me.Label58.TabIndex = 1246
        Me.Label58.Text = "ประเทศผู้ซื้อ"
        '
        'cbPurchaseCountry_Inv
        '
        Me.cbPurchaseCountry_Inv.DropDownWidth = 100
        Me.cbPurchaseCountry_Inv.FormattingEnabled = True
        Me.cbPurchaseCountry_Inv.Location = New System.Drawing.Point(104, 438)
        Me.cbPurchaseCountry_Inv.MaxLength = 2
        Me.cbPurchaseCountry_Inv.Name = "cbPurchaseCountry_Inv"
        Me.cbPurchaseCountry_Inv.Size = New System.Drawing.Size(56, 21)
        Me.cbPurchaseCountry_Inv.TabIndex = 11
        '
        'btLog
        '
        Me.btLog.Location = New System.Drawing.Point(1065, 4)
        Me.btLog.Name = "btLog"
        Me.btLog.Size = New System.Drawing.Size(75, 23)
        Me.btLog.TabIndex = 2238
        Me.btLog.Text = "ดู Log"
        Me.btLog.UseVisualStyleBackColor = True
        '
        'frmDeclEX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1162, 641)
        Me.Controls.Add(Me.TabCDetail)
        Me.Controls.Add(Me.btDelete)
        Me.Controls.Add(Me.btList)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.dtpEDate)
        Me.Controls.Add(Me.dtpSDate)
        Me.Controls.Add(Me.Label52)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDeclEX"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Entry Restricted Goods Permit"
        Me.TabCDetail.ResumeLayout(False)
        Me.tabPage2.ResumeLayout(False)
        Me.tabPage2.PerformLayout()
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox3.PerformLayout()
        Me.tabPage3.ResumeLayout(False)
        Me.tabPage3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
