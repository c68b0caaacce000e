Partial Class mainscreen
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mainscreen))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txInv = New System.Windows.Forms.TextBox
        Me.txRef = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.btNewRef = New System.Windows.Forms.Button
        Me.txGov = New System.Windows.Forms.TextBox
        Me.cbGov = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btn_resend = New System.Windows.Forms.Button
        Me.txt_edate = New System.Windows.Forms.DateTimePicker
        Me.txt_sdate = New System.Windows.Forms.DateTimePicker
        Me.btn_list = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lsIMResponse = New System.Windows.Forms.ListView
        Me.ColumnHeader25 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader27 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader17 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader26 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader33 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader29 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader30 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.lstIMDecDetail = New System.Windows.Forms.ListView
        Me.ColumnHeader37 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader38 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader41 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader42 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader43 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader44 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader46 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader47 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader48 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader49 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.lsIMHeader = New System.Windows.Forms.ListView
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.lsEXHeader = New System.Windows.Forms.ListView
        Me.ColumnHeader24 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader32 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader35 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader36 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader39 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader40 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader45 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader50 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.lstEXDecDetail = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader18 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader19 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader22 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader20 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txInvoiceSR = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txGov_Inv = New System.Windows.Forms.TextBox
        Me.cbGOV_inv = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.btProcess = New System.Windows.Forms.Button
        Me.dtp_edate2 = New System.Windows.Forms.DateTimePicker
        Me.dtp_sdate2 = New System.Windows.Forms.DateTimePicker
        Me.bt_list2 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.ColumnHeader21 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader23 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader28 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader31 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        'GroupBox1
        Me.GroupBox1.Controls.Add(Me.txInv)
        Me.GroupBox1.Controls.Add(Me.txRef)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.btNewRef)
        Me.GroupBox1.Controls.Add(Me.txGov)
        Me.GroupBox1.Controls.Add(Me.cbGov)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.btn_resend)
        Me.GroupBox1.Controls.Add(Me.txt_edate)
        Me.GroupBox1.Controls.Add(Me.txt_sdate)
        Me.GroupBox1.Controls.Add(Me.btn_list)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(999, 68)
        Me.GroupBox1.TabIndex = 21
        Me.GroupBox1.TabStop = False
        'txInv
        Me.txInv.Location = New System.Drawing.Point(79, 39)
        Me.txInv.Name = "txInv"
        Me.txInv.Size = New System.Drawing.Size(181, 20)
        Me.txInv.TabIndex = 25
        'txRef
        Me.txRef.Location = New System.Drawing.Point(79, 12)
        Me.txRef.Name = "txRef"
        Me.txRef.Size = New System.Drawing.Size(181, 20)
        Me.txRef.TabIndex = 24
        'Label8
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label8.Location = New System.Drawing.Point(11, 42)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(62, 13)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Invoice No."
        'Label7
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label7.Location = New System.Drawing.Point(29, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(44, 13)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Ref No."
        'btNewRef
        Me.btNewRef.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btNewRef.Location = New System.Drawing.Point(878, 10)
        Me.btNewRef.Name = "btNewRef"
        Me.btNewRef.Size = New System.Drawing.Size(77, 50)
        Me.btNewRef.TabIndex = 21
        Me.btNewRef.Text = "New Reference"
        Me.btNewRef.UseVisualStyleBackColor = True
        'txGov
        Me.txGov.Location = New System.Drawing.Point(467, 35)
        Me.txGov.Name = "txGov"
        Me.txGov.Size = New System.Drawing.Size(243, 20)
        Me.txGov.TabIndex = 20
        'cbGov
        Me.cbGov.DropDownWidth = 300
        Me.cbGov.FormattingEnabled = True
        Me.cbGov.Location = New System.Drawing.Point(384, 35)
        Me.cbGov.Name = "cbGov"
        Me.cbGov.Size = New System.Drawing.Size(77, 21)
        Me.cbGov.TabIndex = 19
        'Label3
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.Location = New System.Drawing.Point(288, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Goverment Name"
        'btn_resend
        Me.btn_resend.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_resend.Location = New System.Drawing.Point(795, 10)
        Me.btn_resend.Name = "btn_resend"
        Me.btn_resend.Size = New System.Drawing.Size(77, 50)
        Me.btn_resend.TabIndex = 17
        Me.btn_resend.Text = "Resend"
        Me.btn_resend.UseVisualStyleBackColor = True
        'txt_edate
        Me.txt_edate.CustomFormat = "dd/MM/yyyy"
        Me.txt_edate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txt_edate.Location = New System.Drawing.Point(579, 12)
        Me.txt_edate.Name = "txt_edate"
        Me.txt_edate.Size = New System.Drawing.Size(131, 20)
        Me.txt_edate.TabIndex = 16
        'txt_sdate
        Me.txt_sdate.CustomFormat = "dd/MM/yyyy"
        Me.txt_sdate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txt_sdate.Location = New System.Drawing.Point(384, 12)
        Me.txt_sdate.Name = "txt_sdate"
        Me.txt_sdate.Size = New System.Drawing.Size(131, 20)
        Me.txt_sdate.TabIndex = 15
        'btn_list
        Me.btn_list.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_list.Location = New System.Drawing.Point(719, 13)
        Me.btn_list.Name = "btn_list"
        Me.btn_list.Size = New System.Drawing.Size(70, 47)
        Me.btn_list.TabIndex = 14
        Me.btn_list.Text = "Search"
        Me.btn_list.UseVisualStyleBackColor = True
        'Label2
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label2.Location = New System.Drawing.Point(521, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "End Date"
        'Label1
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(295, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Issue Start Date"
        'lsIMResponse
        Me.lsIMResponse.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader25, Me.ColumnHeader27, Me.ColumnHeader17, Me.ColumnHeader26, Me.ColumnHeader33, Me.ColumnHeader29, Me.ColumnHeader16, Me.ColumnHeader30})
        Me.lsIMResponse.FullRowSelect = True
        Me.lsIMResponse.GridLines = True
        Me.lsIMResponse.Location = New System.Drawing.Point(8, 18)
        Me.lsIMResponse.Name = "lsIMResponse"
        Me.lsIMResponse.Size = New System.Drawing.Size(981, 143)
        Me.lsIMResponse.TabIndex = 22
        Me.lsIMResponse.UseCompatibleStateImageBehavior = False
        Me.lsIMResponse.View = System.Windows.Forms.View.Details
        'ColumnHeader25
        Me.ColumnHeader25.Text = ""
        Me.ColumnHeader25.Width = 0
        'ColumnHeader27
        Me.ColumnHeader27.Text = "Send Date"
        Me.ColumnHeader27.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader27.Width = 130
        'ColumnHeader17
        Me.ColumnHeader17.Text = "Recv Date"
        Me.ColumnHeader17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader17.Width = 100
        'ColumnHeader26
        Me.ColumnHeader26.Text = "Status"
        Me.ColumnHeader26.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'ColumnHeader33
        Me.ColumnHeader33.Text = "Invoice No."
        Me.ColumnHeader33.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader33.Width = 150
        'ColumnHeader29
        Me.ColumnHeader29.Text = "Item No"
        Me.ColumnHeader29.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader29.Width = 100
        'ColumnHeader16
        Me.ColumnHeader16.Text = "License Permit"
        Me.ColumnHeader16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader16.Width = 120
        'ColumnHeader30
        Me.ColumnHeader30.Text = "Message"
        Me.ColumnHeader30.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader30.Width = 400
        'GroupBox2
        Me.GroupBox2.Controls.Add(Me.lsIMResponse)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 403)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(995, 168)
        Me.GroupBox2.TabIndex = 23
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Response History"
        'TabControl1
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(0, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1016, 602)
        Me.TabControl1.TabIndex = 24
        'TabPage3
        Me.TabPage3.Controls.Add(Me.GroupBox5)
        Me.TabPage3.Controls.Add(Me.lsIMHeader)
        Me.TabPage3.Controls.Add(Me.GroupBox1)
        Me.TabPage3.Controls.Add(Me.GroupBox2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(1008, 576)
        Me.TabPage3.TabIndex = 0
        Me.TabPage3.Text = "Restricted Goods Permit Document"
        Me.TabPage3.UseVisualStyleBackColor = True
        'GroupBox5
        Me.GroupBox5.Controls.Add(Me.lstIMDecDetail)
        Me.GroupBox5.Location = New System.Drawing.Point(10, 211)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(992, 186)
        Me.GroupBox5.TabIndex = 25
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Document Detail"
        'lstIMDecDetail
        Me.lstIMDecDetail.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader37, Me.ColumnHeader38, Me.ColumnHeader41, Me.ColumnHeader42, Me.ColumnHeader43, Me.ColumnHeader21, Me.ColumnHeader44, Me.ColumnHeader23, Me.ColumnHeader28, Me.ColumnHeader31, Me.ColumnHeader46, Me.ColumnHeader47, Me.ColumnHeader48, Me.ColumnHeader49})
        Me.lstIMDecDetail.GridLines = True
        Me.lstIMDecDetail.Location = New System.Drawing.Point(8, 19)
        Me.lstIMDecDetail.Name = "lstIMDecDetail"
        Me.lstIMDecDetail.Size = New System.Drawing.Size(978, 150)
        Me.lstIMDecDetail.TabIndex = 24
        Me.lstIMDecDetail.UseCompatibleStateImageBehavior = False
        Me.lstIMDecDetail.View = System.Windows.Forms.View.Details
        'ColumnHeader37
        Me.ColumnHeader37.Text = ""
        Me.ColumnHeader37.Width = 0
        'ColumnHeader38
        Me.ColumnHeader38.Text = "Status"
        Me.ColumnHeader38.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader38.Width = 90
        'ColumnHeader41
        Me.ColumnHeader41.Text = "Reference No"
        Me.ColumnHeader41.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader41.Width = 0
        'ColumnHeader42
        Me.ColumnHeader42.Text = "Declaration No"
        Me.ColumnHeader42.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader42.Width = 0
        'ColumnHeader43
        Me.ColumnHeader43.Text = "Item No"
        Me.ColumnHeader43.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader43.Width = 80
        'ColumnHeader44
        Me.ColumnHeader44.Text = "Product Name"
        Me.ColumnHeader44.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader44.Width = 250
        'ColumnHeader46
        Me.ColumnHeader46.Text = "Net Weight"
        Me.ColumnHeader46.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader46.Width = 120
        'ColumnHeader47
        Me.ColumnHeader47.Text = "Net Weight Unit"
        Me.ColumnHeader47.Width = 100
        'ColumnHeader48
        Me.ColumnHeader48.Text = "Qty "
        Me.ColumnHeader48.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader48.Width = 120
        'ColumnHeader49
        Me.ColumnHeader49.Text = "Qty Unit"
        Me.ColumnHeader49.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader49.Width = 80
        'lsIMHeader
        Me.lsIMHeader.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader15, Me.ColumnHeader14, Me.ColumnHeader3})
        Me.lsIMHeader.FullRowSelect = True
        Me.lsIMHeader.GridLines = True
        Me.lsIMHeader.Location = New System.Drawing.Point(10, 80)
        Me.lsIMHeader.Name = "lsIMHeader"
        Me.lsIMHeader.Size = New System.Drawing.Size(992, 125)
        Me.lsIMHeader.TabIndex = 3
        Me.lsIMHeader.UseCompatibleStateImageBehavior = False
        Me.lsIMHeader.View = System.Windows.Forms.View.Details
        'ColumnHeader6
        Me.ColumnHeader6.Text = ""
        Me.ColumnHeader6.Width = 0
        'ColumnHeader7
        Me.ColumnHeader7.Text = "Status"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader7.Width = 90
        'ColumnHeader8
        Me.ColumnHeader8.Text = "Reference No"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader8.Width = 120
        'ColumnHeader9
        Me.ColumnHeader9.Text = "Invoice No"
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader9.Width = 150
        'ColumnHeader10
        Me.ColumnHeader10.Text = "Company Tax No."
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader10.Width = 150
        'ColumnHeader11
        Me.ColumnHeader11.Text = "Company Branch"
        Me.ColumnHeader11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader11.Width = 100
        'ColumnHeader15
        Me.ColumnHeader15.Text = "Company Name"
        Me.ColumnHeader15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader15.Width = 250
        'ColumnHeader14
        Me.ColumnHeader14.Text = "Arrival Date"
        Me.ColumnHeader14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader14.Width = 120
        'ColumnHeader3
        Me.ColumnHeader3.Text = "GOV Code"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 90
        'TabPage4
        Me.TabPage4.Controls.Add(Me.lsEXHeader)
        Me.TabPage4.Controls.Add(Me.GroupBox6)
        Me.TabPage4.Controls.Add(Me.GroupBox3)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(1008, 576)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "Invoice Data"
        Me.TabPage4.UseVisualStyleBackColor = True
        'lsEXHeader
        Me.lsEXHeader.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader24, Me.ColumnHeader32, Me.ColumnHeader35, Me.ColumnHeader36, Me.ColumnHeader39, Me.ColumnHeader40, Me.ColumnHeader45, Me.ColumnHeader50})
        Me.lsEXHeader.FullRowSelect = True
        Me.lsEXHeader.GridLines = True
        Me.lsEXHeader.Location = New System.Drawing.Point(12, 86)
        Me.lsEXHeader.Name = "lsEXHeader"
        Me.lsEXHeader.Size = New System.Drawing.Size(987, 150)
        Me.lsEXHeader.TabIndex = 25
        Me.lsEXHeader.UseCompatibleStateImageBehavior = False
        Me.lsEXHeader.View = System.Windows.Forms.View.Details
        'ColumnHeader24
        Me.ColumnHeader24.Text = ""
        Me.ColumnHeader24.Width = 0
        'ColumnHeader32
        Me.ColumnHeader32.Text = "Status"
        Me.ColumnHeader32.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader32.Width = 0
        'ColumnHeader35
        Me.ColumnHeader35.Text = "Invoice No"
        Me.ColumnHeader35.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader35.Width = 120
        'ColumnHeader36
        Me.ColumnHeader36.Text = "Invoice Date"
        Me.ColumnHeader36.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader36.Width = 150
        'ColumnHeader39
        Me.ColumnHeader39.Text = "Company Tax No."
        Me.ColumnHeader39.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader39.Width = 150
        'ColumnHeader40
        Me.ColumnHeader40.Text = "Company Branch"
        Me.ColumnHeader40.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader40.Width = 100
        'ColumnHeader45
        Me.ColumnHeader45.Text = "Company Name"
        Me.ColumnHeader45.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader45.Width = 250
        'ColumnHeader50
        Me.ColumnHeader50.Text = "Arrival Date"
        Me.ColumnHeader50.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader50.Width = 150
        'GroupBox6
        Me.GroupBox6.Controls.Add(Me.lstEXDecDetail)
        Me.GroupBox6.Location = New System.Drawing.Point(13, 237)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(986, 336)
        Me.GroupBox6.TabIndex = 28
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Invoice Detail"
        'lstEXDecDetail
        Me.lstEXDecDetail.CheckBoxes = True
        Me.lstEXDecDetail.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader12, Me.ColumnHeader2, Me.ColumnHeader13, Me.ColumnHeader18, Me.ColumnHeader19, Me.ColumnHeader22, Me.ColumnHeader20})
        Me.lstEXDecDetail.GridLines = True
        Me.lstEXDecDetail.Location = New System.Drawing.Point(10, 16)
        Me.lstEXDecDetail.Name = "lstEXDecDetail"
        Me.lstEXDecDetail.Size = New System.Drawing.Size(970, 312)
        Me.lstEXDecDetail.TabIndex = 25
        Me.lstEXDecDetail.UseCompatibleStateImageBehavior = False
        Me.lstEXDecDetail.View = System.Windows.Forms.View.Details
        'ColumnHeader1
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 30
        'ColumnHeader4
        Me.ColumnHeader4.Text = "Invoice No"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 0
        'ColumnHeader5
        Me.ColumnHeader5.Text = "Item No"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader5.Width = 80
        'ColumnHeader12
        Me.ColumnHeader12.Text = "Goods Description EN"
        Me.ColumnHeader12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader12.Width = 250
        'ColumnHeader2
        Me.ColumnHeader2.Text = "Goods Description TH"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 250
        'ColumnHeader13
        Me.ColumnHeader13.Text = "Net Weight"
        Me.ColumnHeader13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader13.Width = 120
        'ColumnHeader18
        Me.ColumnHeader18.Text = "Net Weight Unit"
        Me.ColumnHeader18.Width = 90
        'ColumnHeader19
        Me.ColumnHeader19.Text = "Qty "
        Me.ColumnHeader19.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader19.Width = 120
        'ColumnHeader22
        Me.ColumnHeader22.Text = "Qty Unit"
        Me.ColumnHeader22.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader22.Width = 80
        'ColumnHeader20
        Me.ColumnHeader20.Text = "ProductCode"
        Me.ColumnHeader20.Width = 0
        'GroupBox3
        Me.GroupBox3.Controls.Add(Me.txInvoiceSR)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.txGov_Inv)
        Me.GroupBox3.Controls.Add(Me.cbGOV_inv)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.btProcess)
        Me.GroupBox3.Controls.Add(Me.dtp_edate2)
        Me.GroupBox3.Controls.Add(Me.dtp_sdate2)
        Me.GroupBox3.Controls.Add(Me.bt_list2)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(993, 74)
        Me.GroupBox3.TabIndex = 25
        Me.GroupBox3.TabStop = False
        'txInvoiceSR
        Me.txInvoiceSR.Location = New System.Drawing.Point(71, 44)
        Me.txInvoiceSR.Name = "txInvoiceSR"
        Me.txInvoiceSR.Size = New System.Drawing.Size(278, 20)
        Me.txInvoiceSR.TabIndex = 25
        'Label9
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label9.Location = New System.Drawing.Point(8, 47)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(62, 13)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Invoice No."
        'txGov_Inv
        Me.txGov_Inv.Location = New System.Drawing.Point(639, 15)
        Me.txGov_Inv.Name = "txGov_Inv"
        Me.txGov_Inv.Size = New System.Drawing.Size(278, 20)
        Me.txGov_Inv.TabIndex = 23
        'cbGOV_inv
        Me.cbGOV_inv.DropDownWidth = 300
        Me.cbGOV_inv.FormattingEnabled = True
        Me.cbGOV_inv.Location = New System.Drawing.Point(558, 14)
        Me.cbGOV_inv.Name = "cbGOV_inv"
        Me.cbGOV_inv.Size = New System.Drawing.Size(77, 21)
        Me.cbGOV_inv.TabIndex = 22
        'Label4
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Location = New System.Drawing.Point(459, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 13)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Goverment Name"
        'btProcess
        Me.btProcess.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btProcess.Location = New System.Drawing.Point(921, 10)
        Me.btProcess.Name = "btProcess"
        Me.btProcess.Size = New System.Drawing.Size(66, 30)
        Me.btProcess.TabIndex = 17
        Me.btProcess.Text = "Process"
        Me.btProcess.UseVisualStyleBackColor = True
        'dtp_edate2
        Me.dtp_edate2.CustomFormat = "dd/MM/yyyy"
        Me.dtp_edate2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_edate2.Location = New System.Drawing.Point(263, 13)
        Me.dtp_edate2.Name = "dtp_edate2"
        Me.dtp_edate2.Size = New System.Drawing.Size(131, 20)
        Me.dtp_edate2.TabIndex = 16
        'dtp_sdate2
        Me.dtp_sdate2.CustomFormat = "dd/MM/yyyy"
        Me.dtp_sdate2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_sdate2.Location = New System.Drawing.Point(71, 13)
        Me.dtp_sdate2.Name = "dtp_sdate2"
        Me.dtp_sdate2.Size = New System.Drawing.Size(131, 20)
        Me.dtp_sdate2.TabIndex = 15
        'bt_list2
        Me.bt_list2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_list2.Location = New System.Drawing.Point(397, 9)
        Me.bt_list2.Name = "bt_list2"
        Me.bt_list2.Size = New System.Drawing.Size(56, 30)
        Me.bt_list2.TabIndex = 14
        Me.bt_list2.Text = "Search"
        Me.bt_list2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_list2.UseVisualStyleBackColor = True
        'Label5
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label5.Location = New System.Drawing.Point(207, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "End Date"
        'Label6
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label6.Location = New System.Drawing.Point(6, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Start Date"
        'ColumnHeader21
        Me.ColumnHeader21.Text = "Product ID"
        Me.ColumnHeader21.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader21.Width = 100
        'ColumnHeader23
        Me.ColumnHeader23.Text = "Characteristic"
        Me.ColumnHeader23.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader23.Width = 100
        'ColumnHeader28
        Me.ColumnHeader28.Text = "Measurement"
        Me.ColumnHeader28.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader28.Width = 100
        'ColumnHeader31
        Me.ColumnHeader31.Text = "Measurement Unit"
        Me.ColumnHeader31.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader31.Width = 100
        'mainscreen
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1018, 610)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "mainscreen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Main Screen Data"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
