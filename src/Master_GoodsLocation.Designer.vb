<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Master_GoodsLocation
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Master_GoodsLocation))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txt_carName = New System.Windows.Forms.TextBox
        Me.txt_carCode = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btn_list = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txt_Fax = New System.Windows.Forms.TextBox
        Me.txt_Tel = New System.Windows.Forms.TextBox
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
        Me.txt_carName.Location = New System.Drawing.Point(365, 26)
        Me.txt_carName.Name = "txt_carName"
        Me.txt_carName.Size = New System.Drawing.Size(299, 20)
        Me.txt_carName.TabIndex = 41
        '
        'txt_carCode
        '
        Me.txt_carCode.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txt_carCode.Location = New System.Drawing.Point(79, 26)
        Me.txt_carCode.Name = "txt_carCode"
        Me.txt_carCode.Size = New System.Drawing.Size(165, 20)
        Me.txt_carCode.TabIndex = 40
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(283, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Location Name"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Location Code"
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
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txt_Fax)
        Me.GroupBox2.Controls.Add(Me.txt_Tel)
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
        Me.GroupBox2.Size = New System.Drawing.Size(731, 229)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Goods Location Detail"
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(396, 179)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 13)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Fax"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(100, 179)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(22, 13)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Tel"
        '
        'txt_Fax
        '
        Me.txt_Fax.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_Fax.Location = New System.Drawing.Point(437, 176)
        Me.txt_Fax.MaxLength = 35
        Me.txt_Fax.Name = "txt_Fax"
        Me.txt_Fax.Size = New System.Drawing.Size(211, 20)
        Me.txt_Fax.TabIndex = 8
        '
        'txt_Tel
        '
        Me.txt_Tel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_Tel.Location = New System.Drawing.Point(131, 176)
        Me.txt_Tel.MaxLength = 35
        Me.txt_Tel.Name = "txt_Tel"
        Me.txt_Tel.Size = New System.Drawing.Size(211, 20)
        Me.txt_Tel.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(378, 150)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 13)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "Post Code"
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(76, 150)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Province"
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(54, 124)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 13)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Sub Province"
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(86, 98)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 13)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "District"
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(80, 71)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(45, 13)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "Address"
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(49, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Location Name"
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(49, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Location Code"
        '
        'txt_postcode
        '
        Me.txt_postcode.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_postcode.Location = New System.Drawing.Point(437, 147)
        Me.txt_postcode.MaxLength = 9
        Me.txt_postcode.Name = "txt_postcode"
        Me.txt_postcode.Size = New System.Drawing.Size(211, 20)
        Me.txt_postcode.TabIndex = 6
        '
        'txt_province
        '
        Me.txt_province.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_province.Location = New System.Drawing.Point(131, 147)
        Me.txt_province.MaxLength = 35
        Me.txt_province.Name = "txt_province"
        Me.txt_province.Size = New System.Drawing.Size(211, 20)
        Me.txt_province.TabIndex = 5
        '
        'txt_subprovince
        '
        Me.txt_subprovince.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_subprovince.Location = New System.Drawing.Point(131, 121)
        Me.txt_subprovince.MaxLength = 35
        Me.txt_subprovince.Name = "txt_subprovince"
        Me.txt_subprovince.Size = New System.Drawing.Size(211, 20)
        Me.txt_subprovince.TabIndex = 4
        '
        'txt_district
        '
        Me.txt_district.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_district.Location = New System.Drawing.Point(131, 95)
        Me.txt_district.MaxLength = 35
        Me.txt_district.Name = "txt_district"
        Me.txt_district.Size = New System.Drawing.Size(211, 20)
        Me.txt_district.TabIndex = 3
        '
        'txt_address
        '
        Me.txt_address.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_address.Location = New System.Drawing.Point(131, 68)
        Me.txt_address.MaxLength = 70
        Me.txt_address.Name = "txt_address"
        Me.txt_address.Size = New System.Drawing.Size(491, 20)
        Me.txt_address.TabIndex = 2
        '
        'txt_name
        '
        Me.txt_name.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_name.Location = New System.Drawing.Point(131, 42)
        Me.txt_name.MaxLength = 256
        Me.txt_name.Name = "txt_name"
        Me.txt_name.Size = New System.Drawing.Size(593, 20)
        Me.txt_name.TabIndex = 1
        '
        'txt_code
        '
        Me.txt_code.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_code.Location = New System.Drawing.Point(131, 16)
        Me.txt_code.MaxLength = 35
        Me.txt_code.Name = "txt_code"
        Me.txt_code.Size = New System.Drawing.Size(211, 20)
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
        Me.lst_Customer.Size = New System.Drawing.Size(725, 155)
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
        Me.GroupBox3.Location = New System.Drawing.Point(4, 464)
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
        Me.btn_close.TabIndex = 13
        Me.btn_close.Text = "Close"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_save
        '
        Me.btn_save.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_save.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_save.Location = New System.Drawing.Point(399, 11)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(75, 31)
        Me.btn_save.TabIndex = 12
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
        Me.btn_del.TabIndex = 11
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
        Me.btn_add.TabIndex = 10
        Me.btn_add.Text = "Add"
        Me.btn_add.UseVisualStyleBackColor = True
        '
        'btn_cancel
        '
        Me.btn_cancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_cancel.Location = New System.Drawing.Point(403, 518)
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
        Me.btn_select.Location = New System.Drawing.Point(279, 518)
        Me.btn_select.Name = "btn_select"
        Me.btn_select.Size = New System.Drawing.Size(79, 24)
        Me.btn_select.TabIndex = 4
        Me.btn_select.Text = "Select"
        Me.btn_select.UseVisualStyleBackColor = True
        '
        'Master_GoodsLocation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(740, 548)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.btn_select)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.lst_Customer)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Master_GoodsLocation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Master Goods Location"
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
    Friend WithEvents btn_select As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Fax As System.Windows.Forms.TextBox
    Friend WithEvents txt_Tel As System.Windows.Forms.TextBox
End Class
