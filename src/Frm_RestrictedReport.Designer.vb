<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_RestrictedReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_RestrictedReport))
        Me.Button1 = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.cbRefNo = New System.Windows.Forms.ComboBox
        Me.label23 = New System.Windows.Forms.Label
        Me.btPreview = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.btBrowse = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.txPath = New System.Windows.Forms.TextBox
        Me.OPPath = New System.Windows.Forms.FolderBrowserDialog
        Me.lsIMHeader = New System.Windows.Forms.ListView
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.lstIMDecDetail = New System.Windows.Forms.ListView
        Me.ColumnHeader37 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader41 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader42 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader43 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader44 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader46 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader47 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader48 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader49 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.Location = New System.Drawing.Point(282, 55)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(98, 30)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Export Excel"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cbRefNo)
        Me.GroupBox3.Controls.Add(Me.label23)
        Me.GroupBox3.Controls.Add(Me.btPreview)
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Location = New System.Drawing.Point(108, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(656, 91)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "เงื่อนไข"
        '
        'cbRefNo
        '
        Me.cbRefNo.DropDownWidth = 150
        Me.cbRefNo.FormattingEnabled = True
        Me.cbRefNo.Location = New System.Drawing.Point(263, 19)
        Me.cbRefNo.Name = "cbRefNo"
        Me.cbRefNo.Size = New System.Drawing.Size(229, 21)
        Me.cbRefNo.TabIndex = 1205
        '
        'label23
        '
        Me.label23.AutoSize = True
        Me.label23.Location = New System.Drawing.Point(183, 22)
        Me.label23.Name = "label23"
        Me.label23.Size = New System.Drawing.Size(74, 13)
        Me.label23.TabIndex = 1206
        Me.label23.Text = "Reference No"
        '
        'btPreview
        '
        Me.btPreview.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btPreview.Location = New System.Drawing.Point(150, 55)
        Me.btPreview.Name = "btPreview"
        Me.btPreview.Size = New System.Drawing.Size(96, 26)
        Me.btPreview.TabIndex = 5
        Me.btPreview.Text = "Preview"
        Me.btPreview.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button3.Location = New System.Drawing.Point(414, 55)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(98, 30)
        Me.Button3.TabIndex = 7
        Me.Button3.Text = "Cancel"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'btBrowse
        '
        Me.btBrowse.Location = New System.Drawing.Point(725, 109)
        Me.btBrowse.Name = "btBrowse"
        Me.btBrowse.Size = New System.Drawing.Size(39, 29)
        Me.btBrowse.TabIndex = 11
        Me.btBrowse.Text = "...."
        Me.btBrowse.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(109, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(102, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Path สำหรับเก็บไฟล์"
        '
        'txPath
        '
        Me.txPath.Location = New System.Drawing.Point(220, 109)
        Me.txPath.Name = "txPath"
        Me.txPath.Size = New System.Drawing.Size(499, 20)
        Me.txPath.TabIndex = 9
        '
        'OPPath
        '
        Me.OPPath.RootFolder = System.Environment.SpecialFolder.MyComputer
        Me.OPPath.ShowNewFolderButton = False
        '
        'lsIMHeader
        '
        Me.lsIMHeader.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader6, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader15, Me.ColumnHeader14, Me.ColumnHeader3})
        Me.lsIMHeader.FullRowSelect = True
        Me.lsIMHeader.GridLines = True
        Me.lsIMHeader.Location = New System.Drawing.Point(12, 146)
        Me.lsIMHeader.Name = "lsIMHeader"
        Me.lsIMHeader.Size = New System.Drawing.Size(847, 125)
        Me.lsIMHeader.TabIndex = 26
        Me.lsIMHeader.UseCompatibleStateImageBehavior = False
        Me.lsIMHeader.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = ""
        Me.ColumnHeader6.Width = 0
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Reference No"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader8.Width = 120
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Invoice No"
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader9.Width = 150
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Company Tax No."
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader10.Width = 150
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Company Branch"
        Me.ColumnHeader11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader11.Width = 100
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Company Name"
        Me.ColumnHeader15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader15.Width = 250
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Arrival Date"
        Me.ColumnHeader14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader14.Width = 120
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "GOV Code"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 90
        '
        'lstIMDecDetail
        '
        Me.lstIMDecDetail.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader37, Me.ColumnHeader41, Me.ColumnHeader42, Me.ColumnHeader43, Me.ColumnHeader44, Me.ColumnHeader46, Me.ColumnHeader47, Me.ColumnHeader48, Me.ColumnHeader49})
        Me.lstIMDecDetail.GridLines = True
        Me.lstIMDecDetail.Location = New System.Drawing.Point(8, 19)
        Me.lstIMDecDetail.Name = "lstIMDecDetail"
        Me.lstIMDecDetail.Size = New System.Drawing.Size(832, 294)
        Me.lstIMDecDetail.TabIndex = 24
        Me.lstIMDecDetail.UseCompatibleStateImageBehavior = False
        Me.lstIMDecDetail.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader37
        '
        Me.ColumnHeader37.Text = ""
        Me.ColumnHeader37.Width = 0
        '
        'ColumnHeader41
        '
        Me.ColumnHeader41.Text = "Reference No"
        Me.ColumnHeader41.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader41.Width = 0
        '
        'ColumnHeader42
        '
        Me.ColumnHeader42.Text = "Declaration No"
        Me.ColumnHeader42.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader42.Width = 0
        '
        'ColumnHeader43
        '
        Me.ColumnHeader43.Text = "Item No"
        Me.ColumnHeader43.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader43.Width = 80
        '
        'ColumnHeader44
        '
        Me.ColumnHeader44.Text = "Product Name"
        Me.ColumnHeader44.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader44.Width = 350
        '
        'ColumnHeader46
        '
        Me.ColumnHeader46.Text = "Net Weight"
        Me.ColumnHeader46.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader46.Width = 120
        '
        'ColumnHeader47
        '
        Me.ColumnHeader47.Text = "Net Weight Unit"
        Me.ColumnHeader47.Width = 100
        '
        'ColumnHeader48
        '
        Me.ColumnHeader48.Text = "Qty "
        Me.ColumnHeader48.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader48.Width = 120
        '
        'ColumnHeader49
        '
        Me.ColumnHeader49.Text = "Qty Unit"
        Me.ColumnHeader49.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader49.Width = 80
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lstIMDecDetail)
        Me.GroupBox5.Location = New System.Drawing.Point(13, 277)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(846, 319)
        Me.GroupBox5.TabIndex = 27
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Document Detail"
        '
        'Frm_RestrictedReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(871, 608)
        Me.Controls.Add(Me.lsIMHeader)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.btBrowse)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txPath)
        Me.Controls.Add(Me.GroupBox3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_RestrictedReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Restricted Goods Permit Report"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btPreview As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents btBrowse As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txPath As System.Windows.Forms.TextBox
    Friend WithEvents OPPath As System.Windows.Forms.FolderBrowserDialog
    Private WithEvents cbRefNo As System.Windows.Forms.ComboBox
    Private WithEvents label23 As System.Windows.Forms.Label
    Friend WithEvents lsIMHeader As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstIMDecDetail As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader37 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader41 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader42 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader43 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader44 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader46 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader47 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader48 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader49 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
End Class
