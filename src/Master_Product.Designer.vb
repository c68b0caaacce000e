<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Master_Product
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Master_Product))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txTaxno = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txLicen = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_carName = New System.Windows.Forms.TextBox()
        Me.txt_carCode = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_list = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txRecv = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txPermit = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txSeq = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_code_old = New System.Windows.Forms.TextBox()
        Me.txt_taxno_old = New System.Windows.Forms.TextBox()
        Me.txMaker = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txLicenseNo = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txIssue_cb = New System.Windows.Forms.ComboBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.txOriginCountry_Inv = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.cbOriginCountry_Inv = New System.Windows.Forms.ComboBox()
        Me.txCharacteristic = New System.Windows.Forms.TextBox()
        Me.label46 = New System.Windows.Forms.Label()
        Me.txDGGoodsINform_Inv = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.bttariff = New System.Windows.Forms.Button()
        Me.txTariff_Inv = New System.Windows.Forms.TextBox()
        Me.txStatCode_Inv = New System.Windows.Forms.TextBox()
        Me.label84 = New System.Windows.Forms.Label()
        Me.label99 = New System.Windows.Forms.Label()
        Me.txDGGoodsEN_Inv = New System.Windows.Forms.TextBox()
        Me.txDGGoodsTH_Inv = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtGoodsDescriptionEnglish_Inv = New System.Windows.Forms.TextBox()
        Me.txtGoodsDescriptionThai_Inv = New System.Windows.Forms.TextBox()
        Me.label65 = New System.Windows.Forms.Label()
        Me.label66 = New System.Windows.Forms.Label()
        Me.txBrand_Inv = New System.Windows.Forms.TextBox()
        Me.label7 = New System.Windows.Forms.Label()
        Me.txResGoods_Inv = New System.Windows.Forms.TextBox()
        Me.cbResGoods_Inv = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txt_taxno = New System.Windows.Forms.ComboBox()
        Me.txComName = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_code = New System.Windows.Forms.TextBox()
        Me.lst_Customer = New System.Windows.Forms.ListView()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btImport = New System.Windows.Forms.Button()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.btn_save = New System.Windows.Forms.Button()
        Me.btn_del = New System.Windows.Forms.Button()
        Me.btn_add = New System.Windows.Forms.Button()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.btn_select = New System.Windows.Forms.Button()
        Me.txIssue = New System.Windows.Forms.TextBox()
        Me.btAut = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.txTaxno)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txLicen)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txt_carName)
        Me.GroupBox1.Controls.Add(Me.txt_carCode)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.btn_list)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.MenuText
        Me.GroupBox1.Location = New System.Drawing.Point(4, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(731, 69)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Criteria"
        '
        'txTaxno
        '
        Me.txTaxno.FormattingEnabled = True
        Me.txTaxno.Location = New System.Drawing.Point(100, 42)
        Me.txTaxno.Name = "txTaxno"
        Me.txTaxno.Size = New System.Drawing.Size(199, 21)
        Me.txTaxno.TabIndex = 1295
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(4, 44)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(92, 13)
        Me.Label10.TabIndex = 44
        Me.Label10.Text = "Company Tax No."
        '
        'txLicen
        '
        Me.txLicen.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txLicen.Location = New System.Drawing.Point(370, 45)
        Me.txLicen.Name = "txLicen"
        Me.txLicen.Size = New System.Drawing.Size(296, 20)
        Me.txLicen.TabIndex = 42
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(306, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "License No"
        '
        'txt_carName
        '
        Me.txt_carName.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txt_carName.Location = New System.Drawing.Point(370, 19)
        Me.txt_carName.Name = "txt_carName"
        Me.txt_carName.Size = New System.Drawing.Size(296, 20)
        Me.txt_carName.TabIndex = 41
        '
        'txt_carCode
        '
        Me.txt_carCode.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txt_carCode.Location = New System.Drawing.Point(100, 19)
        Me.txt_carCode.Name = "txt_carCode"
        Me.txt_carCode.Size = New System.Drawing.Size(199, 20)
        Me.txt_carCode.TabIndex = 40
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(301, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Goods Desc"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Product Code"
        '
        'btn_list
        '
        Me.btn_list.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_list.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_list.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_list.Location = New System.Drawing.Point(669, 19)
        Me.btn_list.Name = "btn_list"
        Me.btn_list.Size = New System.Drawing.Size(55, 37)
        Me.btn_list.TabIndex = 43
        Me.btn_list.Text = "List"
        Me.btn_list.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.btAut)
        Me.GroupBox2.Controls.Add(Me.txIssue)
        Me.GroupBox2.Controls.Add(Me.txRecv)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txPermit)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txSeq)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txt_code_old)
        Me.GroupBox2.Controls.Add(Me.txt_taxno_old)
        Me.GroupBox2.Controls.Add(Me.txMaker)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txLicenseNo)
        Me.GroupBox2.Controls.Add(Me.Label55)
        Me.GroupBox2.Controls.Add(Me.txIssue_cb)
        Me.GroupBox2.Controls.Add(Me.Label56)
        Me.GroupBox2.Controls.Add(Me.txOriginCountry_Inv)
        Me.GroupBox2.Controls.Add(Me.Label44)
        Me.GroupBox2.Controls.Add(Me.cbOriginCountry_Inv)
        Me.GroupBox2.Controls.Add(Me.txCharacteristic)
        Me.GroupBox2.Controls.Add(Me.label46)
        Me.GroupBox2.Controls.Add(Me.txDGGoodsINform_Inv)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.bttariff)
        Me.GroupBox2.Controls.Add(Me.txTariff_Inv)
        Me.GroupBox2.Controls.Add(Me.txStatCode_Inv)
        Me.GroupBox2.Controls.Add(Me.label84)
        Me.GroupBox2.Controls.Add(Me.label99)
        Me.GroupBox2.Controls.Add(Me.txDGGoodsEN_Inv)
        Me.GroupBox2.Controls.Add(Me.txDGGoodsTH_Inv)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.txtGoodsDescriptionEnglish_Inv)
        Me.GroupBox2.Controls.Add(Me.txtGoodsDescriptionThai_Inv)
        Me.GroupBox2.Controls.Add(Me.label65)
        Me.GroupBox2.Controls.Add(Me.label66)
        Me.GroupBox2.Controls.Add(Me.txBrand_Inv)
        Me.GroupBox2.Controls.Add(Me.label7)
        Me.GroupBox2.Controls.Add(Me.txResGoods_Inv)
        Me.GroupBox2.Controls.Add(Me.cbResGoods_Inv)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.txt_taxno)
        Me.GroupBox2.Controls.Add(Me.txComName)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txt_code)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.MenuText
        Me.GroupBox2.Location = New System.Drawing.Point(4, 214)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(731, 347)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Product Detail"
        '
        'txRecv
        '
        Me.txRecv.Location = New System.Drawing.Point(400, 319)
        Me.txRecv.MaxLength = 12
        Me.txRecv.Name = "txRecv"
        Me.txRecv.Size = New System.Drawing.Size(231, 20)
        Me.txRecv.TabIndex = 20
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(357, 322)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(37, 13)
        Me.Label9.TabIndex = 1294
        Me.Label9.Text = "เลขรับ"
        '
        'txPermit
        '
        Me.txPermit.Location = New System.Drawing.Point(91, 319)
        Me.txPermit.MaxLength = 12
        Me.txPermit.Name = "txPermit"
        Me.txPermit.Size = New System.Drawing.Size(231, 20)
        Me.txPermit.TabIndex = 19
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(21, 322)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 13)
        Me.Label8.TabIndex = 1292
        Me.Label8.Text = "เลขใบสำคัญ"
        '
        'txSeq
        '
        Me.txSeq.Location = New System.Drawing.Point(400, 295)
        Me.txSeq.MaxLength = 3
        Me.txSeq.Name = "txSeq"
        Me.txSeq.Size = New System.Drawing.Size(77, 20)
        Me.txSeq.TabIndex = 18
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(355, 302)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 1289
        Me.Label6.Text = "ลำดับที่"
        '
        'txt_code_old
        '
        Me.txt_code_old.Location = New System.Drawing.Point(659, 98)
        Me.txt_code_old.MaxLength = 50
        Me.txt_code_old.Name = "txt_code_old"
        Me.txt_code_old.Size = New System.Drawing.Size(34, 20)
        Me.txt_code_old.TabIndex = 1288
        Me.txt_code_old.Visible = False
        '
        'txt_taxno_old
        '
        Me.txt_taxno_old.Location = New System.Drawing.Point(624, 98)
        Me.txt_taxno_old.MaxLength = 50
        Me.txt_taxno_old.Name = "txt_taxno_old"
        Me.txt_taxno_old.Size = New System.Drawing.Size(29, 20)
        Me.txt_taxno_old.TabIndex = 1287
        Me.txt_taxno_old.Visible = False
        '
        'txMaker
        '
        Me.txMaker.Location = New System.Drawing.Point(91, 271)
        Me.txMaker.MaxLength = 70
        Me.txMaker.Name = "txMaker"
        Me.txMaker.Size = New System.Drawing.Size(633, 20)
        Me.txMaker.TabIndex = 15
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(43, 274)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 13)
        Me.Label3.TabIndex = 1286
        Me.Label3.Text = "ชื่อผู้ผลิต"
        '
        'txLicenseNo
        '
        Me.txLicenseNo.Location = New System.Drawing.Point(352, 244)
        Me.txLicenseNo.Name = "txLicenseNo"
        Me.txLicenseNo.Size = New System.Drawing.Size(372, 20)
        Me.txLicenseNo.TabIndex = 14
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(285, 247)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(61, 13)
        Me.Label55.TabIndex = 1284
        Me.Label55.Text = "License No"
        '
        'txIssue_cb
        '
        Me.txIssue_cb.DropDownWidth = 400
        Me.txIssue_cb.FormattingEnabled = True
        Me.txIssue_cb.Location = New System.Drawing.Point(586, 98)
        Me.txIssue_cb.MaxLength = 170
        Me.txIssue_cb.Name = "txIssue_cb"
        Me.txIssue_cb.Size = New System.Drawing.Size(32, 21)
        Me.txIssue_cb.TabIndex = 13
        Me.txIssue_cb.Visible = False
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(14, 247)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(76, 13)
        Me.Label56.TabIndex = 1282
        Me.Label56.Text = "Autherity Issue"
        '
        'txOriginCountry_Inv
        '
        Me.txOriginCountry_Inv.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txOriginCountry_Inv.Enabled = False
        Me.txOriginCountry_Inv.Location = New System.Drawing.Point(160, 295)
        Me.txOriginCountry_Inv.Name = "txOriginCountry_Inv"
        Me.txOriginCountry_Inv.ReadOnly = True
        Me.txOriginCountry_Inv.Size = New System.Drawing.Size(185, 20)
        Me.txOriginCountry_Inv.TabIndex = 17
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.Black
        Me.Label44.Location = New System.Drawing.Point(-2, 298)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(92, 13)
        Me.Label44.TabIndex = 1254
        Me.Label44.Text = "ประเทศต้นกำเนิด"
        '
        'cbOriginCountry_Inv
        '
        Me.cbOriginCountry_Inv.DisplayMember = "TH"
        Me.cbOriginCountry_Inv.DropDownWidth = 100
        Me.cbOriginCountry_Inv.FormattingEnabled = True
        Me.cbOriginCountry_Inv.Location = New System.Drawing.Point(91, 294)
        Me.cbOriginCountry_Inv.MaxLength = 2
        Me.cbOriginCountry_Inv.Name = "cbOriginCountry_Inv"
        Me.cbOriginCountry_Inv.Size = New System.Drawing.Size(63, 21)
        Me.cbOriginCountry_Inv.TabIndex = 16
        '
        'txCharacteristic
        '
        Me.txCharacteristic.Location = New System.Drawing.Point(91, 218)
        Me.txCharacteristic.MaxLength = 255
        Me.txCharacteristic.Name = "txCharacteristic"
        Me.txCharacteristic.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txCharacteristic.Size = New System.Drawing.Size(633, 20)
        Me.txCharacteristic.TabIndex = 12
        '
        'label46
        '
        Me.label46.AutoSize = True
        Me.label46.Location = New System.Drawing.Point(19, 221)
        Me.label46.Name = "label46"
        Me.label46.Size = New System.Drawing.Size(71, 13)
        Me.label46.TabIndex = 1251
        Me.label46.Text = "Characteristic"
        '
        'txDGGoodsINform_Inv
        '
        Me.txDGGoodsINform_Inv.Location = New System.Drawing.Point(91, 191)
        Me.txDGGoodsINform_Inv.MaxLength = 512
        Me.txDGGoodsINform_Inv.Name = "txDGGoodsINform_Inv"
        Me.txDGGoodsINform_Inv.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txDGGoodsINform_Inv.Size = New System.Drawing.Size(633, 20)
        Me.txDGGoodsINform_Inv.TabIndex = 11
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(3, 185)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(87, 26)
        Me.Label19.TabIndex = 232
        Me.Label19.Text = "DG Goods " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Add. Information " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'bttariff
        '
        Me.bttariff.Location = New System.Drawing.Point(324, 95)
        Me.bttariff.Name = "bttariff"
        Me.bttariff.Size = New System.Drawing.Size(28, 23)
        Me.bttariff.TabIndex = 5
        Me.bttariff.Text = "..."
        Me.bttariff.UseVisualStyleBackColor = True
        '
        'txTariff_Inv
        '
        Me.txTariff_Inv.Location = New System.Drawing.Point(91, 97)
        Me.txTariff_Inv.MaxLength = 12
        Me.txTariff_Inv.Name = "txTariff_Inv"
        Me.txTariff_Inv.Size = New System.Drawing.Size(231, 20)
        Me.txTariff_Inv.TabIndex = 4
        '
        'txStatCode_Inv
        '
        Me.txStatCode_Inv.Location = New System.Drawing.Point(400, 97)
        Me.txStatCode_Inv.MaxLength = 3
        Me.txStatCode_Inv.Name = "txStatCode_Inv"
        Me.txStatCode_Inv.Size = New System.Drawing.Size(55, 20)
        Me.txStatCode_Inv.TabIndex = 6
        '
        'label84
        '
        Me.label84.AutoSize = True
        Me.label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label84.ForeColor = System.Drawing.Color.Red
        Me.label84.Location = New System.Drawing.Point(3, 101)
        Me.label84.Name = "label84"
        Me.label84.Size = New System.Drawing.Size(87, 13)
        Me.label84.TabIndex = 228
        Me.label84.Text = "รหัสพิกัดศุลกากร"
        '
        'label99
        '
        Me.label99.AutoSize = True
        Me.label99.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label99.ForeColor = System.Drawing.Color.Red
        Me.label99.Location = New System.Drawing.Point(352, 100)
        Me.label99.Name = "label99"
        Me.label99.Size = New System.Drawing.Size(46, 13)
        Me.label99.TabIndex = 229
        Me.label99.Text = "รหัสสถิติ"
        '
        'txDGGoodsEN_Inv
        '
        Me.txDGGoodsEN_Inv.Location = New System.Drawing.Point(464, 155)
        Me.txDGGoodsEN_Inv.MaxLength = 512
        Me.txDGGoodsEN_Inv.Multiline = True
        Me.txDGGoodsEN_Inv.Name = "txDGGoodsEN_Inv"
        Me.txDGGoodsEN_Inv.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txDGGoodsEN_Inv.Size = New System.Drawing.Size(260, 32)
        Me.txDGGoodsEN_Inv.TabIndex = 10
        '
        'txDGGoodsTH_Inv
        '
        Me.txDGGoodsTH_Inv.Location = New System.Drawing.Point(464, 123)
        Me.txDGGoodsTH_Inv.MaxLength = 512
        Me.txDGGoodsTH_Inv.Multiline = True
        Me.txDGGoodsTH_Inv.Name = "txDGGoodsTH_Inv"
        Me.txDGGoodsTH_Inv.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txDGGoodsTH_Inv.Size = New System.Drawing.Size(260, 28)
        Me.txDGGoodsTH_Inv.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(357, 126)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(101, 13)
        Me.Label11.TabIndex = 215
        Me.Label11.Text = "DG Goods Desc.(T)"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(357, 161)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(101, 13)
        Me.Label13.TabIndex = 214
        Me.Label13.Text = "DG Goods Desc.(E)"
        '
        'txtGoodsDescriptionEnglish_Inv
        '
        Me.txtGoodsDescriptionEnglish_Inv.Location = New System.Drawing.Point(91, 154)
        Me.txtGoodsDescriptionEnglish_Inv.MaxLength = 512
        Me.txtGoodsDescriptionEnglish_Inv.Multiline = True
        Me.txtGoodsDescriptionEnglish_Inv.Name = "txtGoodsDescriptionEnglish_Inv"
        Me.txtGoodsDescriptionEnglish_Inv.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtGoodsDescriptionEnglish_Inv.Size = New System.Drawing.Size(260, 32)
        Me.txtGoodsDescriptionEnglish_Inv.TabIndex = 8
        '
        'txtGoodsDescriptionThai_Inv
        '
        Me.txtGoodsDescriptionThai_Inv.Location = New System.Drawing.Point(91, 123)
        Me.txtGoodsDescriptionThai_Inv.MaxLength = 512
        Me.txtGoodsDescriptionThai_Inv.Multiline = True
        Me.txtGoodsDescriptionThai_Inv.Name = "txtGoodsDescriptionThai_Inv"
        Me.txtGoodsDescriptionThai_Inv.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtGoodsDescriptionThai_Inv.Size = New System.Drawing.Size(260, 28)
        Me.txtGoodsDescriptionThai_Inv.TabIndex = 7
        '
        'label65
        '
        Me.label65.AutoSize = True
        Me.label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label65.ForeColor = System.Drawing.Color.Red
        Me.label65.Location = New System.Drawing.Point(8, 126)
        Me.label65.Name = "label65"
        Me.label65.Size = New System.Drawing.Size(82, 13)
        Me.label65.TabIndex = 211
        Me.label65.Text = "Goods Desc.(T)"
        '
        'label66
        '
        Me.label66.AutoSize = True
        Me.label66.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label66.ForeColor = System.Drawing.Color.Red
        Me.label66.Location = New System.Drawing.Point(8, 160)
        Me.label66.Name = "label66"
        Me.label66.Size = New System.Drawing.Size(82, 13)
        Me.label66.TabIndex = 210
        Me.label66.Text = "Goods Desc.(E)"
        '
        'txBrand_Inv
        '
        Me.txBrand_Inv.Location = New System.Drawing.Point(397, 44)
        Me.txBrand_Inv.MaxLength = 35
        Me.txBrand_Inv.Name = "txBrand_Inv"
        Me.txBrand_Inv.Size = New System.Drawing.Size(206, 20)
        Me.txBrand_Inv.TabIndex = 2
        '
        'label7
        '
        Me.label7.AutoSize = True
        Me.label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label7.ForeColor = System.Drawing.Color.Black
        Me.label7.Location = New System.Drawing.Point(330, 47)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(66, 13)
        Me.label7.TabIndex = 207
        Me.label7.Text = "Brand Name"
        '
        'txResGoods_Inv
        '
        Me.txResGoods_Inv.Location = New System.Drawing.Point(335, 72)
        Me.txResGoods_Inv.MaxLength = 35
        Me.txResGoods_Inv.Name = "txResGoods_Inv"
        Me.txResGoods_Inv.ReadOnly = True
        Me.txResGoods_Inv.Size = New System.Drawing.Size(389, 20)
        Me.txResGoods_Inv.TabIndex = 3
        '
        'cbResGoods_Inv
        '
        Me.cbResGoods_Inv.DropDownWidth = 250
        Me.cbResGoods_Inv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbResGoods_Inv.FormattingEnabled = True
        Me.cbResGoods_Inv.Location = New System.Drawing.Point(91, 70)
        Me.cbResGoods_Inv.Name = "cbResGoods_Inv"
        Me.cbResGoods_Inv.Size = New System.Drawing.Size(231, 21)
        Me.cbResGoods_Inv.TabIndex = 3
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(1, 73)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(89, 13)
        Me.Label24.TabIndex = 205
        Me.Label24.Text = "Restricted Goods"
        '
        'txt_taxno
        '
        Me.txt_taxno.FormattingEnabled = True
        Me.txt_taxno.Location = New System.Drawing.Point(91, 17)
        Me.txt_taxno.Name = "txt_taxno"
        Me.txt_taxno.Size = New System.Drawing.Size(231, 21)
        Me.txt_taxno.TabIndex = 0
        '
        'txComName
        '
        Me.txComName.Enabled = False
        Me.txComName.Location = New System.Drawing.Point(335, 18)
        Me.txComName.MaxLength = 17
        Me.txComName.Name = "txComName"
        Me.txComName.ReadOnly = True
        Me.txComName.Size = New System.Drawing.Size(389, 20)
        Me.txComName.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Red
        Me.Label15.Location = New System.Drawing.Point(1, 22)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(89, 13)
        Me.Label15.TabIndex = 29
        Me.Label15.Text = "Company Tax No"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(18, 47)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Product Code"
        '
        'txt_code
        '
        Me.txt_code.Location = New System.Drawing.Point(91, 44)
        Me.txt_code.MaxLength = 35
        Me.txt_code.Name = "txt_code"
        Me.txt_code.Size = New System.Drawing.Size(231, 20)
        Me.txt_code.TabIndex = 1
        '
        'lst_Customer
        '
        Me.lst_Customer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lst_Customer.FullRowSelect = True
        Me.lst_Customer.Location = New System.Drawing.Point(4, 78)
        Me.lst_Customer.MultiSelect = False
        Me.lst_Customer.Name = "lst_Customer"
        Me.lst_Customer.Size = New System.Drawing.Size(725, 130)
        Me.lst_Customer.TabIndex = 2
        Me.lst_Customer.UseCompatibleStateImageBehavior = False
        Me.lst_Customer.View = System.Windows.Forms.View.Details
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.btImport)
        Me.GroupBox3.Controls.Add(Me.btn_close)
        Me.GroupBox3.Controls.Add(Me.btn_save)
        Me.GroupBox3.Controls.Add(Me.btn_del)
        Me.GroupBox3.Controls.Add(Me.btn_add)
        Me.GroupBox3.Location = New System.Drawing.Point(4, 561)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(731, 50)
        Me.GroupBox3.TabIndex = 30
        Me.GroupBox3.TabStop = False
        '
        'btImport
        '
        Me.btImport.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btImport.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btImport.Location = New System.Drawing.Point(115, 14)
        Me.btImport.Name = "btImport"
        Me.btImport.Size = New System.Drawing.Size(75, 31)
        Me.btImport.TabIndex = 30
        Me.btImport.Text = "Import"
        Me.btImport.UseVisualStyleBackColor = True
        '
        'btn_close
        '
        Me.btn_close.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_close.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_close.Location = New System.Drawing.Point(547, 14)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(75, 31)
        Me.btn_close.TabIndex = 34
        Me.btn_close.Text = "Close"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_save
        '
        Me.btn_save.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_save.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_save.Location = New System.Drawing.Point(438, 14)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(75, 31)
        Me.btn_save.TabIndex = 33
        Me.btn_save.Text = "Save"
        Me.btn_save.UseVisualStyleBackColor = True
        '
        'btn_del
        '
        Me.btn_del.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_del.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_del.Location = New System.Drawing.Point(330, 14)
        Me.btn_del.Name = "btn_del"
        Me.btn_del.Size = New System.Drawing.Size(75, 31)
        Me.btn_del.TabIndex = 32
        Me.btn_del.Text = "Delete"
        Me.btn_del.UseVisualStyleBackColor = True
        '
        'btn_add
        '
        Me.btn_add.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_add.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_add.Location = New System.Drawing.Point(221, 14)
        Me.btn_add.Name = "btn_add"
        Me.btn_add.Size = New System.Drawing.Size(75, 31)
        Me.btn_add.TabIndex = 31
        Me.btn_add.Text = "Add"
        Me.btn_add.UseVisualStyleBackColor = True
        '
        'btn_cancel
        '
        Me.btn_cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_cancel.Location = New System.Drawing.Point(403, 585)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(79, 24)
        Me.btn_cancel.TabIndex = 25
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'btn_select
        '
        Me.btn_select.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_select.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_select.Location = New System.Drawing.Point(263, 585)
        Me.btn_select.Name = "btn_select"
        Me.btn_select.Size = New System.Drawing.Size(79, 24)
        Me.btn_select.TabIndex = 24
        Me.btn_select.Text = "Select"
        Me.btn_select.UseVisualStyleBackColor = True
        '
        'txIssue
        '
        Me.txIssue.Location = New System.Drawing.Point(91, 244)
        Me.txIssue.MaxLength = 17
        Me.txIssue.Name = "txIssue"
        Me.txIssue.Size = New System.Drawing.Size(162, 20)
        Me.txIssue.TabIndex = 13
        '
        'btAut
        '
        Me.btAut.Location = New System.Drawing.Point(257, 241)
        Me.btAut.Name = "btAut"
        Me.btAut.Size = New System.Drawing.Size(28, 23)
        Me.btAut.TabIndex = 1295
        Me.btAut.Text = "..."
        Me.btAut.UseVisualStyleBackColor = True
        '
        'Master_Product
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(740, 614)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.btn_select)
        Me.Controls.Add(Me.lst_Customer)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Master_Product"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Master Product"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_list As System.Windows.Forms.Button
    Friend WithEvents txt_carName As System.Windows.Forms.TextBox
    Friend WithEvents txt_carCode As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lst_Customer As System.Windows.Forms.ListView
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_save As System.Windows.Forms.Button
    Friend WithEvents btn_del As System.Windows.Forms.Button
    Friend WithEvents btn_add As System.Windows.Forms.Button
    Friend WithEvents txt_code As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btn_select As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_taxno As System.Windows.Forms.ComboBox
    Friend WithEvents txComName As System.Windows.Forms.TextBox
    Private WithEvents txResGoods_Inv As System.Windows.Forms.TextBox
    Friend WithEvents cbResGoods_Inv As System.Windows.Forms.ComboBox
    Private WithEvents Label24 As System.Windows.Forms.Label
    Private WithEvents txBrand_Inv As System.Windows.Forms.TextBox
    Private WithEvents label7 As System.Windows.Forms.Label
    Private WithEvents txtGoodsDescriptionEnglish_Inv As System.Windows.Forms.TextBox
    Private WithEvents txtGoodsDescriptionThai_Inv As System.Windows.Forms.TextBox
    Private WithEvents label65 As System.Windows.Forms.Label
    Private WithEvents label66 As System.Windows.Forms.Label
    Private WithEvents txDGGoodsEN_Inv As System.Windows.Forms.TextBox
    Private WithEvents txDGGoodsTH_Inv As System.Windows.Forms.TextBox
    Private WithEvents Label11 As System.Windows.Forms.Label
    Private WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents bttariff As System.Windows.Forms.Button
    Private WithEvents txTariff_Inv As System.Windows.Forms.TextBox
    Private WithEvents txStatCode_Inv As System.Windows.Forms.TextBox
    Private WithEvents label84 As System.Windows.Forms.Label
    Private WithEvents label99 As System.Windows.Forms.Label
    Private WithEvents txDGGoodsINform_Inv As System.Windows.Forms.TextBox
    Private WithEvents Label19 As System.Windows.Forms.Label
    Private WithEvents txCharacteristic As System.Windows.Forms.TextBox
    Private WithEvents label46 As System.Windows.Forms.Label
    Private WithEvents txOriginCountry_Inv As System.Windows.Forms.TextBox
    Private WithEvents Label44 As System.Windows.Forms.Label
    Private WithEvents cbOriginCountry_Inv As System.Windows.Forms.ComboBox
    Friend WithEvents txIssue_cb As System.Windows.Forms.ComboBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents txLicenseNo As System.Windows.Forms.TextBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Private WithEvents txMaker As System.Windows.Forms.TextBox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_code_old As System.Windows.Forms.TextBox
    Friend WithEvents txt_taxno_old As System.Windows.Forms.TextBox
    Friend WithEvents btImport As System.Windows.Forms.Button
    Friend WithEvents txLicen As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents txRecv As System.Windows.Forms.TextBox
    Private WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents txPermit As System.Windows.Forms.TextBox
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents txSeq As System.Windows.Forms.TextBox
    Private WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txTaxno As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btAut As System.Windows.Forms.Button
    Private WithEvents txIssue As System.Windows.Forms.TextBox
End Class
