<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImpDecl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImpDecl))
        Me.dtp_sDate = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.dtp_eDate = New System.Windows.Forms.DateTimePicker
        Me.btSave = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.btClose = New System.Windows.Forms.Button
        Me.btImport = New System.Windows.Forms.Button
        Me.lsImDecl = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.rbImport = New System.Windows.Forms.RadioButton
        Me.rbExport = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'dtp_sDate
        '
        Me.dtp_sDate.CustomFormat = "dd/MM/yyyy"
        Me.dtp_sDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_sDate.Location = New System.Drawing.Point(295, 38)
        Me.dtp_sDate.Name = "dtp_sDate"
        Me.dtp_sDate.Size = New System.Drawing.Size(107, 20)
        Me.dtp_sDate.TabIndex = 41
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(170, 38)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 13)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "วันที่นำเข้า/ส่งออก From"
        '
        'dtp_eDate
        '
        Me.dtp_eDate.CustomFormat = "dd/MM/yyyy"
        Me.dtp_eDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_eDate.Location = New System.Drawing.Point(474, 36)
        Me.dtp_eDate.Name = "dtp_eDate"
        Me.dtp_eDate.Size = New System.Drawing.Size(107, 20)
        Me.dtp_eDate.TabIndex = 39
        '
        'btSave
        '
        Me.btSave.Location = New System.Drawing.Point(302, 63)
        Me.btSave.Margin = New System.Windows.Forms.Padding(4)
        Me.btSave.Name = "btSave"
        Me.btSave.Size = New System.Drawing.Size(100, 28)
        Me.btSave.TabIndex = 38
        Me.btSave.Text = "Import"
        Me.btSave.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(447, 38)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(20, 13)
        Me.Label1.TabIndex = 37
        Me.Label1.Text = "To"
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(481, 63)
        Me.btClose.Margin = New System.Windows.Forms.Padding(4)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(100, 28)
        Me.btClose.TabIndex = 36
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'btImport
        '
        Me.btImport.Location = New System.Drawing.Point(612, 30)
        Me.btImport.Margin = New System.Windows.Forms.Padding(4)
        Me.btImport.Name = "btImport"
        Me.btImport.Size = New System.Drawing.Size(66, 28)
        Me.btImport.TabIndex = 35
        Me.btImport.Text = "List"
        Me.btImport.UseVisualStyleBackColor = True
        '
        'lsImDecl
        '
        Me.lsImDecl.CheckBoxes = True
        Me.lsImDecl.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader4, Me.ColumnHeader3, Me.ColumnHeader6, Me.ColumnHeader8, Me.ColumnHeader2, Me.ColumnHeader5})
        Me.lsImDecl.FullRowSelect = True
        Me.lsImDecl.GridLines = True
        Me.lsImDecl.Location = New System.Drawing.Point(13, 99)
        Me.lsImDecl.Margin = New System.Windows.Forms.Padding(4)
        Me.lsImDecl.Name = "lsImDecl"
        Me.lsImDecl.Size = New System.Drawing.Size(842, 450)
        Me.lsImDecl.TabIndex = 34
        Me.lsImDecl.UseCompatibleStateImageBehavior = False
        Me.lsImDecl.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 30
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "เลขที่ Invoice"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 238
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "จำนวนรายการ"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 188
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "วันที่บันทึกใบขนฯ"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader6.Width = 166
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "วันที่นำเข้า/ส่งออก"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader8.Width = 196
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "RefNo"
        Me.ColumnHeader2.Width = 0
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Doctype"
        '
        'rbImport
        '
        Me.rbImport.AutoSize = True
        Me.rbImport.Checked = True
        Me.rbImport.Location = New System.Drawing.Point(328, 12)
        Me.rbImport.Name = "rbImport"
        Me.rbImport.Size = New System.Drawing.Size(74, 17)
        Me.rbImport.TabIndex = 42
        Me.rbImport.TabStop = True
        Me.rbImport.Text = "EzyPlusIM"
        Me.rbImport.UseVisualStyleBackColor = True
        '
        'rbExport
        '
        Me.rbExport.AutoSize = True
        Me.rbExport.Location = New System.Drawing.Point(459, 12)
        Me.rbExport.Name = "rbExport"
        Me.rbExport.Size = New System.Drawing.Size(74, 17)
        Me.rbExport.TabIndex = 43
        Me.rbExport.Text = "EzyPlusEx"
        Me.rbExport.UseVisualStyleBackColor = True
        '
        'frmImpDecl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(866, 552)
        Me.Controls.Add(Me.rbExport)
        Me.Controls.Add(Me.rbImport)
        Me.Controls.Add(Me.dtp_sDate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dtp_eDate)
        Me.Controls.Add(Me.btSave)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.btImport)
        Me.Controls.Add(Me.lsImDecl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmImpDecl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import ข้อมูล Invoice"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dtp_sDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtp_eDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents btSave As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents btImport As System.Windows.Forms.Button
    Friend WithEvents lsImDecl As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents rbImport As System.Windows.Forms.RadioButton
    Friend WithEvents rbExport As System.Windows.Forms.RadioButton
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
End Class
