<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Search_Authority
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Search_Authority))
        Me.lst_Customer = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btOk = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.txGov = New System.Windows.Forms.TextBox()
        Me.cbGov = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txLicenseNo = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txTaxno = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txGrpName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lst_Customer
        '
        Me.lst_Customer.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader5, Me.ColumnHeader4})
        Me.lst_Customer.FullRowSelect = True
        Me.lst_Customer.GridLines = True
        Me.lst_Customer.Location = New System.Drawing.Point(12, 119)
        Me.lst_Customer.Name = "lst_Customer"
        Me.lst_Customer.Size = New System.Drawing.Size(619, 326)
        Me.lst_Customer.TabIndex = 0
        Me.lst_Customer.UseCompatibleStateImageBehavior = False
        Me.lst_Customer.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "License Issue "
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 150
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "License No."
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 350
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "ชื่อผลิตภัณฑ์"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader5.Width = 150
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Company Tax No."
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 150
        '
        'btOk
        '
        Me.btOk.Location = New System.Drawing.Point(174, 455)
        Me.btOk.Name = "btOk"
        Me.btOk.Size = New System.Drawing.Size(75, 23)
        Me.btOk.TabIndex = 1
        Me.btOk.Text = "Ok"
        Me.btOk.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.Location = New System.Drawing.Point(371, 455)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(75, 23)
        Me.btCancel.TabIndex = 2
        Me.btCancel.Text = "Cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'txGov
        '
        Me.txGov.Location = New System.Drawing.Point(247, 13)
        Me.txGov.Name = "txGov"
        Me.txGov.Size = New System.Drawing.Size(254, 20)
        Me.txGov.TabIndex = 34
        '
        'cbGov
        '
        Me.cbGov.DropDownWidth = 300
        Me.cbGov.FormattingEnabled = True
        Me.cbGov.Location = New System.Drawing.Point(166, 12)
        Me.cbGov.Name = "cbGov"
        Me.cbGov.Size = New System.Drawing.Size(77, 21)
        Me.cbGov.TabIndex = 33
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Location = New System.Drawing.Point(88, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "License Issue"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(507, 9)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(64, 45)
        Me.Button1.TabIndex = 31
        Me.Button1.Text = "List"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txLicenseNo
        '
        Me.txLicenseNo.Location = New System.Drawing.Point(166, 66)
        Me.txLicenseNo.Name = "txLicenseNo"
        Me.txLicenseNo.Size = New System.Drawing.Size(335, 20)
        Me.txLicenseNo.TabIndex = 1285
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(103, 69)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(61, 13)
        Me.Label55.TabIndex = 1286
        Me.Label55.Text = "License No"
        '
        'txTaxno
        '
        Me.txTaxno.FormattingEnabled = True
        Me.txTaxno.Location = New System.Drawing.Point(166, 39)
        Me.txTaxno.Name = "txTaxno"
        Me.txTaxno.Size = New System.Drawing.Size(335, 21)
        Me.txTaxno.TabIndex = 1297
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(70, 41)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(92, 13)
        Me.Label10.TabIndex = 1296
        Me.Label10.Text = "Company Tax No."
        '
        'txGrpName
        '
        Me.txGrpName.Location = New System.Drawing.Point(166, 92)
        Me.txGrpName.Name = "txGrpName"
        Me.txGrpName.Size = New System.Drawing.Size(335, 20)
        Me.txGrpName.TabIndex = 1298
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(103, 95)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 1299
        Me.Label1.Text = "ชื่อผลิตภัณฑ์"
        '
        'Search_Authority
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(643, 490)
        Me.Controls.Add(Me.txGrpName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txTaxno)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txLicenseNo)
        Me.Controls.Add(Me.Label55)
        Me.Controls.Add(Me.txGov)
        Me.Controls.Add(Me.cbGov)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOk)
        Me.Controls.Add(Me.lst_Customer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Search_Authority"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Search Authority"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lst_Customer As System.Windows.Forms.ListView
    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents txGov As System.Windows.Forms.TextBox
    Friend WithEvents cbGov As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txLicenseNo As System.Windows.Forms.TextBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents txTaxno As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txGrpName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
