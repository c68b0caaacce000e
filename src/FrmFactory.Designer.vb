<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFactory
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmFactory))
        Me.lst_user = New System.Windows.Forms.ListView
        Me.Id = New System.Windows.Forms.ColumnHeader
        Me.UserName = New System.Windows.Forms.ColumnHeader
        Me.Password = New System.Windows.Forms.ColumnHeader
        Me.Role = New System.Windows.Forms.ColumnHeader
        Me.Names = New System.Windows.Forms.ColumnHeader
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txt_id = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txt_TaxIncentive = New System.Windows.Forms.TextBox
        Me.btn_close = New System.Windows.Forms.Button
        Me.btn_save = New System.Windows.Forms.Button
        Me.btn_del = New System.Windows.Forms.Button
        Me.btn_add = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txt_name = New System.Windows.Forms.TextBox
        Me.txt_Branch = New System.Windows.Forms.TextBox
        Me.txt_ComTax = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lst_user
        '
        Me.lst_user.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lst_user.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Id, Me.UserName, Me.Password, Me.Role, Me.Names})
        Me.lst_user.FullRowSelect = True
        Me.lst_user.GridLines = True
        Me.lst_user.Location = New System.Drawing.Point(3, 197)
        Me.lst_user.Name = "lst_user"
        Me.lst_user.Size = New System.Drawing.Size(628, 295)
        Me.lst_user.TabIndex = 0
        Me.lst_user.UseCompatibleStateImageBehavior = False
        Me.lst_user.View = System.Windows.Forms.View.Details
        '
        'Id
        '
        Me.Id.Text = "Id"
        Me.Id.Width = 0
        '
        'UserName
        '
        Me.UserName.Text = "Company Tax No"
        Me.UserName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.UserName.Width = 150
        '
        'Password
        '
        Me.Password.Text = "Branch"
        Me.Password.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Password.Width = 100
        '
        'Role
        '
        Me.Role.Text = "Tax Incentive ID"
        Me.Role.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Role.Width = 150
        '
        'Names
        '
        Me.Names.Text = "Company Name"
        Me.Names.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Names.Width = 200
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.txt_id)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txt_TaxIncentive)
        Me.GroupBox1.Controls.Add(Me.btn_close)
        Me.GroupBox1.Controls.Add(Me.btn_save)
        Me.GroupBox1.Controls.Add(Me.btn_del)
        Me.GroupBox1.Controls.Add(Me.btn_add)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txt_name)
        Me.GroupBox1.Controls.Add(Me.txt_Branch)
        Me.GroupBox1.Controls.Add(Me.txt_ComTax)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(610, 181)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'txt_id
        '
        Me.txt_id.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txt_id.Location = New System.Drawing.Point(516, 17)
        Me.txt_id.Name = "txt_id"
        Me.txt_id.Size = New System.Drawing.Size(63, 20)
        Me.txt_id.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Location = New System.Drawing.Point(91, 101)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Tax Incentive ID"
        '
        'txt_TaxIncentive
        '
        Me.txt_TaxIncentive.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txt_TaxIncentive.Location = New System.Drawing.Point(183, 98)
        Me.txt_TaxIncentive.Name = "txt_TaxIncentive"
        Me.txt_TaxIncentive.Size = New System.Drawing.Size(211, 20)
        Me.txt_TaxIncentive.TabIndex = 10
        '
        'btn_close
        '
        Me.btn_close.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_close.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_close.Location = New System.Drawing.Point(419, 139)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(79, 23)
        Me.btn_close.TabIndex = 9
        Me.btn_close.Text = "Close"
        Me.btn_close.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_save
        '
        Me.btn_save.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_save.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_save.Location = New System.Drawing.Point(315, 139)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(79, 23)
        Me.btn_save.TabIndex = 8
        Me.btn_save.Text = "Save"
        Me.btn_save.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_save.UseVisualStyleBackColor = True
        '
        'btn_del
        '
        Me.btn_del.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_del.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_del.Location = New System.Drawing.Point(211, 139)
        Me.btn_del.Name = "btn_del"
        Me.btn_del.Size = New System.Drawing.Size(79, 23)
        Me.btn_del.TabIndex = 7
        Me.btn_del.Text = "Delete"
        Me.btn_del.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_del.UseVisualStyleBackColor = True
        '
        'btn_add
        '
        Me.btn_add.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_add.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_add.Location = New System.Drawing.Point(105, 139)
        Me.btn_add.Name = "btn_add"
        Me.btn_add.Size = New System.Drawing.Size(79, 23)
        Me.btn_add.TabIndex = 6
        Me.btn_add.Text = "Add"
        Me.btn_add.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_add.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.Location = New System.Drawing.Point(95, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Company Name"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label2.Location = New System.Drawing.Point(136, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Branch"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(88, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Company Tax No"
        '
        'txt_name
        '
        Me.txt_name.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txt_name.Location = New System.Drawing.Point(183, 71)
        Me.txt_name.Name = "txt_name"
        Me.txt_name.Size = New System.Drawing.Size(396, 20)
        Me.txt_name.TabIndex = 2
        '
        'txt_Branch
        '
        Me.txt_Branch.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txt_Branch.Location = New System.Drawing.Point(183, 44)
        Me.txt_Branch.Name = "txt_Branch"
        Me.txt_Branch.Size = New System.Drawing.Size(107, 20)
        Me.txt_Branch.TabIndex = 1
        '
        'txt_ComTax
        '
        Me.txt_ComTax.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txt_ComTax.Location = New System.Drawing.Point(183, 17)
        Me.txt_ComTax.Name = "txt_ComTax"
        Me.txt_ComTax.Size = New System.Drawing.Size(211, 20)
        Me.txt_ComTax.TabIndex = 0
        '
        'FrmFactory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(635, 504)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lst_user)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmFactory"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Factory List"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lst_user As System.Windows.Forms.ListView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_name As System.Windows.Forms.TextBox
    Friend WithEvents txt_Branch As System.Windows.Forms.TextBox
    Friend WithEvents txt_ComTax As System.Windows.Forms.TextBox
    Friend WithEvents btn_add As System.Windows.Forms.Button
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_save As System.Windows.Forms.Button
    Friend WithEvents btn_del As System.Windows.Forms.Button
    Friend WithEvents Id As System.Windows.Forms.ColumnHeader
    Friend WithEvents Password As System.Windows.Forms.ColumnHeader
    Friend WithEvents Names As System.Windows.Forms.ColumnHeader
    Friend WithEvents txt_TaxIncentive As System.Windows.Forms.TextBox
    Friend WithEvents Role As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents UserName As System.Windows.Forms.ColumnHeader
    Friend WithEvents txt_id As System.Windows.Forms.TextBox
End Class
