<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Entry_ProductDetail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Entry_ProductDetail))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txSeq = New System.Windows.Forms.TextBox
        Me.chkNoLot = New System.Windows.Forms.CheckBox
        Me.chkExpire = New System.Windows.Forms.CheckBox
        Me.txExpireDate = New System.Windows.Forms.DateTimePicker
        Me.txManuDate = New System.Windows.Forms.DateTimePicker
        Me.txQUnit = New System.Windows.Forms.ComboBox
        Me.txMUnit = New System.Windows.Forms.ComboBox
        Me.txMesure = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txQty = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txLicenseNo = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txRefNo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txItemNo = New System.Windows.Forms.TextBox
        Me.lst_detail = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.seq = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
        Me.btn_saveDetail = New System.Windows.Forms.Button
        Me.btn_close = New System.Windows.Forms.Button
        Me.btn_addH = New System.Windows.Forms.Button
        Me.btDel = New System.Windows.Forms.Button
        Me.btImport = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txSeq)
        Me.GroupBox1.Controls.Add(Me.chkNoLot)
        Me.GroupBox1.Controls.Add(Me.chkExpire)
        Me.GroupBox1.Controls.Add(Me.txExpireDate)
        Me.GroupBox1.Controls.Add(Me.txManuDate)
        Me.GroupBox1.Controls.Add(Me.txQUnit)
        Me.GroupBox1.Controls.Add(Me.txMUnit)
        Me.GroupBox1.Controls.Add(Me.txMesure)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txQty)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txLicenseNo)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txRefNo)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txItemNo)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 137)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(647, 161)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Source Detail"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(559, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 13)
        Me.Label9.TabIndex = 85
        Me.Label9.Text = "ลำดับที่"
        '
        'txSeq
        '
        Me.txSeq.Location = New System.Drawing.Point(604, 17)
        Me.txSeq.Name = "txSeq"
        Me.txSeq.ReadOnly = True
        Me.txSeq.Size = New System.Drawing.Size(37, 20)
        Me.txSeq.TabIndex = 84
        '
        'chkNoLot
        '
        Me.chkNoLot.AutoSize = True
        Me.chkNoLot.Location = New System.Drawing.Point(420, 16)
        Me.chkNoLot.Name = "chkNoLot"
        Me.chkNoLot.Size = New System.Drawing.Size(105, 17)
        Me.chkNoLot.TabIndex = 83
        Me.chkNoLot.Text = "ไม่มี Lot การผลิต"
        Me.chkNoLot.UseVisualStyleBackColor = True
        '
        'chkExpire
        '
        Me.chkExpire.AutoSize = True
        Me.chkExpire.Location = New System.Drawing.Point(208, 90)
        Me.chkExpire.Name = "chkExpire"
        Me.chkExpire.Size = New System.Drawing.Size(101, 17)
        Me.chkExpire.TabIndex = 82
        Me.chkExpire.Text = "Not Expire Date"
        Me.chkExpire.UseVisualStyleBackColor = True
        '
        'txExpireDate
        '
        Me.txExpireDate.CustomFormat = "dd/MM/yyyy"
        Me.txExpireDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txExpireDate.Location = New System.Drawing.Point(103, 88)
        Me.txExpireDate.Name = "txExpireDate"
        Me.txExpireDate.Size = New System.Drawing.Size(99, 20)
        Me.txExpireDate.TabIndex = 5
        '
        'txManuDate
        '
        Me.txManuDate.CustomFormat = "dd/MM/yyyy"
        Me.txManuDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txManuDate.Location = New System.Drawing.Point(103, 62)
        Me.txManuDate.Name = "txManuDate"
        Me.txManuDate.Size = New System.Drawing.Size(99, 20)
        Me.txManuDate.TabIndex = 4
        '
        'txQUnit
        '
        Me.txQUnit.FormattingEnabled = True
        Me.txQUnit.Location = New System.Drawing.Point(365, 134)
        Me.txQUnit.MaxLength = 3
        Me.txQUnit.Name = "txQUnit"
        Me.txQUnit.Size = New System.Drawing.Size(121, 21)
        Me.txQUnit.TabIndex = 9
        '
        'txMUnit
        '
        Me.txMUnit.FormattingEnabled = True
        Me.txMUnit.Location = New System.Drawing.Point(365, 111)
        Me.txMUnit.MaxLength = 3
        Me.txMUnit.Name = "txMUnit"
        Me.txMUnit.Size = New System.Drawing.Size(121, 21)
        Me.txMUnit.TabIndex = 7
        '
        'txMesure
        '
        Me.txMesure.Location = New System.Drawing.Point(103, 112)
        Me.txMesure.MaxLength = 20
        Me.txMesure.Name = "txMesure"
        Me.txMesure.Size = New System.Drawing.Size(225, 20)
        Me.txMesure.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(26, 115)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 13)
        Me.Label8.TabIndex = 81
        Me.Label8.Text = "Measurement"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(35, 91)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 13)
        Me.Label7.TabIndex = 79
        Me.Label7.Text = "Expire Date"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(333, 115)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(26, 13)
        Me.Label6.TabIndex = 77
        Me.Label6.Text = "Unit"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(333, 138)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(26, 13)
        Me.Label5.TabIndex = 75
        Me.Label5.Text = "Unit"
        '
        'txQty
        '
        Me.txQty.Location = New System.Drawing.Point(103, 135)
        Me.txQty.MaxLength = 20
        Me.txQty.Name = "txQty"
        Me.txQty.Size = New System.Drawing.Size(225, 20)
        Me.txQty.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(51, 138)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 73
        Me.Label4.Text = "Quantity"
        '
        'txLicenseNo
        '
        Me.txLicenseNo.Location = New System.Drawing.Point(103, 38)
        Me.txLicenseNo.MaxLength = 30
        Me.txLicenseNo.Name = "txLicenseNo"
        Me.txLicenseNo.Size = New System.Drawing.Size(374, 20)
        Me.txLicenseNo.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(25, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 71
        Me.Label3.Text = "Lot No"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 65)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(101, 13)
        Me.Label10.TabIndex = 69
        Me.Label10.Text = "Manufacturing Date"
        '
        'txRefNo
        '
        Me.txRefNo.Enabled = False
        Me.txRefNo.Location = New System.Drawing.Point(103, 14)
        Me.txRefNo.Name = "txRefNo"
        Me.txRefNo.ReadOnly = True
        Me.txRefNo.Size = New System.Drawing.Size(121, 20)
        Me.txRefNo.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(240, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Item No."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Reference No."
        '
        'txItemNo
        '
        Me.txItemNo.Location = New System.Drawing.Point(293, 14)
        Me.txItemNo.Name = "txItemNo"
        Me.txItemNo.ReadOnly = True
        Me.txItemNo.Size = New System.Drawing.Size(121, 20)
        Me.txItemNo.TabIndex = 2
        '
        'lst_detail
        '
        Me.lst_detail.CheckBoxes = True
        Me.lst_detail.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader6, Me.ColumnHeader2, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader5, Me.seq, Me.ColumnHeader11})
        Me.lst_detail.FullRowSelect = True
        Me.lst_detail.GridLines = True
        Me.lst_detail.Location = New System.Drawing.Point(12, 12)
        Me.lst_detail.Name = "lst_detail"
        Me.lst_detail.Size = New System.Drawing.Size(647, 119)
        Me.lst_detail.TabIndex = 1
        Me.lst_detail.UseCompatibleStateImageBehavior = False
        Me.lst_detail.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Select All"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Reference No."
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 150
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Item No"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 100
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Lot No."
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader6.Width = 150
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Manufacturing Date"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 120
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Expiry Date"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader7.Width = 100
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Measure"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader8.Width = 100
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Measure Unit"
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader9.Width = 100
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Qty"
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader10.Width = 100
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Qty Unit"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader5.Width = 100
        '
        'seq
        '
        Me.seq.Text = "Seq"
        Me.seq.Width = 0
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Nolot"
        Me.ColumnHeader11.Width = 0
        '
        'btn_saveDetail
        '
        Me.btn_saveDetail.Location = New System.Drawing.Point(279, 304)
        Me.btn_saveDetail.Name = "btn_saveDetail"
        Me.btn_saveDetail.Size = New System.Drawing.Size(97, 23)
        Me.btn_saveDetail.TabIndex = 21
        Me.btn_saveDetail.Text = "Save Item"
        Me.btn_saveDetail.UseVisualStyleBackColor = True
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(533, 304)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(90, 23)
        Me.btn_close.TabIndex = 22
        Me.btn_close.Text = "Close"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_addH
        '
        Me.btn_addH.Location = New System.Drawing.Point(157, 304)
        Me.btn_addH.Name = "btn_addH"
        Me.btn_addH.Size = New System.Drawing.Size(92, 23)
        Me.btn_addH.TabIndex = 20
        Me.btn_addH.Text = "Add Item"
        Me.btn_addH.UseVisualStyleBackColor = True
        '
        'btDel
        '
        Me.btDel.Location = New System.Drawing.Point(405, 304)
        Me.btDel.Name = "btDel"
        Me.btDel.Size = New System.Drawing.Size(97, 23)
        Me.btDel.TabIndex = 23
        Me.btDel.Text = "Delete Item"
        Me.btDel.UseVisualStyleBackColor = True
        '
        'btImport
        '
        Me.btImport.Location = New System.Drawing.Point(40, 304)
        Me.btImport.Name = "btImport"
        Me.btImport.Size = New System.Drawing.Size(92, 23)
        Me.btImport.TabIndex = 24
        Me.btImport.Text = "Import Lot"
        Me.btImport.UseVisualStyleBackColor = True
        '
        'Entry_ProductDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(669, 339)
        Me.ControlBox = False
        Me.Controls.Add(Me.btImport)
        Me.Controls.Add(Me.btDel)
        Me.Controls.Add(Me.btn_addH)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.btn_saveDetail)
        Me.Controls.Add(Me.lst_detail)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Entry_ProductDetail"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Entry Product Detail"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lst_detail As System.Windows.Forms.ListView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txItemNo As System.Windows.Forms.TextBox
    Friend WithEvents txRefNo As System.Windows.Forms.TextBox
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btn_saveDetail As System.Windows.Forms.Button
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_addH As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txLicenseNo As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txQty As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txMesure As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txMUnit As System.Windows.Forms.ComboBox
    Friend WithEvents txQUnit As System.Windows.Forms.ComboBox
    Friend WithEvents txExpireDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txManuDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkExpire As System.Windows.Forms.CheckBox
    Friend WithEvents btDel As System.Windows.Forms.Button
    Friend WithEvents chkNoLot As System.Windows.Forms.CheckBox
    Friend WithEvents btImport As System.Windows.Forms.Button
    Friend WithEvents txSeq As System.Windows.Forms.TextBox
    Friend WithEvents seq As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
End Class
