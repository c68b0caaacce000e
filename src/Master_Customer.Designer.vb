<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Master_Customer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Master_Customer))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txt_carName = New System.Windows.Forms.TextBox
        Me.txt_carCode = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btn_list = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txt_code_old = New System.Windows.Forms.TextBox
        Me.txAttorneyIDCard = New System.Windows.Forms.TextBox
        Me.label71 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.txt_nameEng = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.txt_branch = New System.Windows.Forms.TextBox
        Me.txt_taxno = New System.Windows.Forms.TextBox
        Me.cb_country = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txt_postcode = New System.Windows.Forms.TextBox
        Me.txt_province = New System.Windows.Forms.TextBox
        Me.txt_subprovince = New System.Windows.Forms.TextBox
        Me.txt_district = New System.Windows.Forms.TextBox
        Me.txt_address = New System.Windows.Forms.TextBox
        Me.txt_name = New System.Windows.Forms.TextBox
        Me.txt_code = New System.Windows.Forms.TextBox
        Me.lst_Customer = New System.Windows.Forms.ListView
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btn_close = New System.Windows.Forms.Button
        Me.btn_save = New System.Windows.Forms.Button
        Me.btn_del = New System.Windows.Forms.Button
        Me.btn_add = New System.Windows.Forms.Button
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.btn_select = New System.Windows.Forms.Button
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
        'txt_carName
        '
        Me.txt_carName.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txt_carName.Location = New System.Drawing.Point(368, 26)
        Me.txt_carName.Name = "txt_carName"
        Me.txt_carName.Size = New System.Drawing.Size(296, 20)
        Me.txt_carName.TabIndex = 5
        '
        'txt_carCode
        '
        Me.txt_carCode.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txt_carCode.Location = New System.Drawing.Point(83, 26)
        Me.txt_carCode.Name = "txt_carCode"
        Me.txt_carCode.Size = New System.Drawing.Size(161, 20)
        Me.txt_carCode.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(256, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Customer Name (TH)"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Customer Code"
        '
        'btn_list
        '
        Me.btn_list.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_list.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_list.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_list.Location = New System.Drawing.Point(670, 17)
        Me.btn_list.Name = "btn_list"
        Me.btn_list.Size = New System.Drawing.Size(55, 37)
        Me.btn_list.TabIndex = 0
        Me.btn_list.Text = "List"
        Me.btn_list.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.txt_code_old)
        Me.GroupBox2.Controls.Add(Me.txAttorneyIDCard)
        Me.GroupBox2.Controls.Add(Me.label71)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.txt_nameEng)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.txt_branch)
        Me.GroupBox2.Controls.Add(Me.txt_taxno)
        Me.GroupBox2.Controls.Add(Me.cb_country)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txt_postcode)
        Me.GroupBox2.Controls.Add(Me.txt_province)
        Me.GroupBox2.Controls.Add(Me.txt_subprovince)
        Me.GroupBox2.Controls.Add(Me.txt_district)
        Me.GroupBox2.Controls.Add(Me.txt_address)
        Me.GroupBox2.Controls.Add(Me.txt_name)
        Me.GroupBox2.Controls.Add(Me.txt_code)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.MenuText
        Me.GroupBox2.Location = New System.Drawing.Point(4, 236)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(731, 206)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Customer Detail"
        '
        'txt_code_old
        '
        Me.txt_code_old.Location = New System.Drawing.Point(660, 50)
        Me.txt_code_old.MaxLength = 50
        Me.txt_code_old.Name = "txt_code_old"
        Me.txt_code_old.Size = New System.Drawing.Size(64, 20)
        Me.txt_code_old.TabIndex = 65
        Me.txt_code_old.Visible = False
        '
        'txAttorneyIDCard
        '
        Me.txAttorneyIDCard.Location = New System.Drawing.Point(424, 17)
        Me.txAttorneyIDCard.MaxLength = 17
        Me.txAttorneyIDCard.Name = "txAttorneyIDCard"
        Me.txAttorneyIDCard.Size = New System.Drawing.Size(199, 20)
        Me.txAttorneyIDCard.TabIndex = 1
        '
        'label71
        '
        Me.label71.AutoSize = True
        Me.label71.Location = New System.Drawing.Point(336, 21)
        Me.label71.Name = "label71"
        Me.label71.Size = New System.Drawing.Size(85, 13)
        Me.label71.TabIndex = 64
        Me.label71.Text = "Attorney ID Card"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(22, 102)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(110, 13)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "Customer Name (Eng)"
        '
        'txt_nameEng
        '
        Me.txt_nameEng.Location = New System.Drawing.Point(131, 99)
        Me.txt_nameEng.MaxLength = 70
        Me.txt_nameEng.Name = "txt_nameEng"
        Me.txt_nameEng.Size = New System.Drawing.Size(491, 20)
        Me.txt_nameEng.TabIndex = 5
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(377, 50)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(41, 13)
        Me.Label14.TabIndex = 30
        Me.Label14.Text = "Branch"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(39, 50)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(89, 13)
        Me.Label15.TabIndex = 29
        Me.Label15.Text = "Company Tax No"
        '
        'txt_branch
        '
        Me.txt_branch.Location = New System.Drawing.Point(424, 47)
        Me.txt_branch.MaxLength = 6
        Me.txt_branch.Name = "txt_branch"
        Me.txt_branch.Size = New System.Drawing.Size(110, 20)
        Me.txt_branch.TabIndex = 3
        '
        'txt_taxno
        '
        Me.txt_taxno.Location = New System.Drawing.Point(131, 47)
        Me.txt_taxno.MaxLength = 17
        Me.txt_taxno.Name = "txt_taxno"
        Me.txt_taxno.Size = New System.Drawing.Size(198, 20)
        Me.txt_taxno.TabIndex = 2
        '
        'cb_country
        '
        Me.cb_country.FormattingEnabled = True
        Me.cb_country.Location = New System.Drawing.Point(412, 208)
        Me.cb_country.Name = "cb_country"
        Me.cb_country.Size = New System.Drawing.Size(210, 21)
        Me.cb_country.TabIndex = 24
        Me.cb_country.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(362, 210)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(43, 13)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "Country"
        Me.Label12.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(72, 210)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 13)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "PostCode"
        Me.Label9.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(357, 213)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Province"
        Me.Label8.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(55, 213)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 13)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Sub Province"
        Me.Label7.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(86, 213)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 13)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "District"
        Me.Label10.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(80, 128)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(45, 13)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "Address"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(22, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(106, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Customer Name (TH)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(49, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Customer Code"
        '
        'txt_postcode
        '
        Me.txt_postcode.Location = New System.Drawing.Point(131, 207)
        Me.txt_postcode.MaxLength = 35
        Me.txt_postcode.Name = "txt_postcode"
        Me.txt_postcode.Size = New System.Drawing.Size(211, 20)
        Me.txt_postcode.TabIndex = 7
        Me.txt_postcode.Visible = False
        '
        'txt_province
        '
        Me.txt_province.Location = New System.Drawing.Point(412, 210)
        Me.txt_province.MaxLength = 35
        Me.txt_province.Name = "txt_province"
        Me.txt_province.Size = New System.Drawing.Size(211, 20)
        Me.txt_province.TabIndex = 6
        Me.txt_province.Visible = False
        '
        'txt_subprovince
        '
        Me.txt_subprovince.Location = New System.Drawing.Point(132, 210)
        Me.txt_subprovince.MaxLength = 35
        Me.txt_subprovince.Name = "txt_subprovince"
        Me.txt_subprovince.Size = New System.Drawing.Size(211, 20)
        Me.txt_subprovince.TabIndex = 5
        Me.txt_subprovince.Visible = False
        '
        'txt_district
        '
        Me.txt_district.Location = New System.Drawing.Point(131, 210)
        Me.txt_district.MaxLength = 35
        Me.txt_district.Name = "txt_district"
        Me.txt_district.Size = New System.Drawing.Size(211, 20)
        Me.txt_district.TabIndex = 4
        Me.txt_district.Visible = False
        '
        'txt_address
        '
        Me.txt_address.Location = New System.Drawing.Point(131, 125)
        Me.txt_address.MaxLength = 512
        Me.txt_address.Multiline = True
        Me.txt_address.Name = "txt_address"
        Me.txt_address.Size = New System.Drawing.Size(491, 76)
        Me.txt_address.TabIndex = 6
        '
        'txt_name
        '
        Me.txt_name.Location = New System.Drawing.Point(131, 73)
        Me.txt_name.MaxLength = 120
        Me.txt_name.Name = "txt_name"
        Me.txt_name.Size = New System.Drawing.Size(491, 20)
        Me.txt_name.TabIndex = 4
        '
        'txt_code
        '
        Me.txt_code.Location = New System.Drawing.Point(131, 20)
        Me.txt_code.MaxLength = 50
        Me.txt_code.Name = "txt_code"
        Me.txt_code.Size = New System.Drawing.Size(198, 20)
        Me.txt_code.TabIndex = 0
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
        Me.lst_Customer.Size = New System.Drawing.Size(725, 144)
        Me.lst_Customer.TabIndex = 2
        Me.lst_Customer.UseCompatibleStateImageBehavior = False
        Me.lst_Customer.View = System.Windows.Forms.View.Details
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.btn_close)
        Me.GroupBox3.Controls.Add(Me.btn_save)
        Me.GroupBox3.Controls.Add(Me.btn_del)
        Me.GroupBox3.Controls.Add(Me.btn_add)
        Me.GroupBox3.Location = New System.Drawing.Point(4, 446)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(731, 50)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        '
        'btn_close
        '
        Me.btn_close.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_close.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_close.Location = New System.Drawing.Point(547, 11)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(75, 31)
        Me.btn_close.TabIndex = 9
        Me.btn_close.Text = "Close"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_save
        '
        Me.btn_save.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_save.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_save.Location = New System.Drawing.Point(403, 13)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(75, 31)
        Me.btn_save.TabIndex = 8
        Me.btn_save.Text = "Save"
        Me.btn_save.UseVisualStyleBackColor = True
        '
        'btn_del
        '
        Me.btn_del.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_del.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_del.Location = New System.Drawing.Point(251, 11)
        Me.btn_del.Name = "btn_del"
        Me.btn_del.Size = New System.Drawing.Size(75, 31)
        Me.btn_del.TabIndex = 7
        Me.btn_del.Text = "Delete"
        Me.btn_del.UseVisualStyleBackColor = True
        '
        'btn_add
        '
        Me.btn_add.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_add.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_add.Location = New System.Drawing.Point(103, 11)
        Me.btn_add.Name = "btn_add"
        Me.btn_add.Size = New System.Drawing.Size(75, 31)
        Me.btn_add.TabIndex = 6
        Me.btn_add.Text = "Add"
        Me.btn_add.UseVisualStyleBackColor = True
        '
        'btn_cancel
        '
        Me.btn_cancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_cancel.Location = New System.Drawing.Point(384, 512)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(79, 24)
        Me.btn_cancel.TabIndex = 5
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'btn_select
        '
        Me.btn_select.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_select.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_select.Location = New System.Drawing.Point(260, 512)
        Me.btn_select.Name = "btn_select"
        Me.btn_select.Size = New System.Drawing.Size(79, 24)
        Me.btn_select.TabIndex = 4
        Me.btn_select.Text = "Select"
        Me.btn_select.UseVisualStyleBackColor = True
        '
        'Master_Customer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(740, 537)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.btn_select)
        Me.Controls.Add(Me.lst_Customer)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Master_Customer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Master Customer"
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
    Friend WithEvents txt_name As System.Windows.Forms.TextBox
    Friend WithEvents txt_postcode As System.Windows.Forms.TextBox
    Friend WithEvents txt_province As System.Windows.Forms.TextBox
    Friend WithEvents txt_subprovince As System.Windows.Forms.TextBox
    Friend WithEvents txt_district As System.Windows.Forms.TextBox
    Friend WithEvents txt_address As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cb_country As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btn_select As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_branch As System.Windows.Forms.TextBox
    Friend WithEvents txt_taxno As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_nameEng As System.Windows.Forms.TextBox
    Private WithEvents txAttorneyIDCard As System.Windows.Forms.TextBox
    Private WithEvents label71 As System.Windows.Forms.Label
    Friend WithEvents txt_code_old As System.Windows.Forms.TextBox
End Class
