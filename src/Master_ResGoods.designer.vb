<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Master_ResGoods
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Master_ResGoods))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.gbSearch = New System.Windows.Forms.GroupBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.txSearch = New System.Windows.Forms.TextBox
        Me.cbSearch = New System.Windows.Forms.ComboBox
        Me.btSearchGB = New System.Windows.Forms.Button
        Me.btSearch = New System.Windows.Forms.Button
        Me.btn_Import = New System.Windows.Forms.Button
        Me.btn_close = New System.Windows.Forms.Button
        Me.btn_Csave = New System.Windows.Forms.Button
        Me.btn_Cdel = New System.Windows.Forms.Button
        Me.txt_filename = New System.Windows.Forms.TextBox
        Me.btn_browe = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.OPFile = New System.Windows.Forms.OpenFileDialog
        Me.FBDFile = New System.Windows.Forms.FolderBrowserDialog
        Me.DG_RTCPort = New System.Windows.Forms.DataGridView
        Me.Button1 = New System.Windows.Forms.Button
        Me.txGov = New System.Windows.Forms.TextBox
        Me.cbGov = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.gbSearch.SuspendLayout()
        CType(Me.DG_RTCPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.gbSearch)
        Me.GroupBox1.Controls.Add(Me.btSearch)
        Me.GroupBox1.Controls.Add(Me.btn_Import)
        Me.GroupBox1.Controls.Add(Me.btn_close)
        Me.GroupBox1.Controls.Add(Me.btn_Csave)
        Me.GroupBox1.Controls.Add(Me.btn_Cdel)
        Me.GroupBox1.Controls.Add(Me.txt_filename)
        Me.GroupBox1.Controls.Add(Me.btn_browe)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(112, 468)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(461, 86)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        '
        'gbSearch
        '
        Me.gbSearch.Controls.Add(Me.Button2)
        Me.gbSearch.Controls.Add(Me.txSearch)
        Me.gbSearch.Controls.Add(Me.cbSearch)
        Me.gbSearch.Controls.Add(Me.btSearchGB)
        Me.gbSearch.Location = New System.Drawing.Point(0, 0)
        Me.gbSearch.Name = "gbSearch"
        Me.gbSearch.Size = New System.Drawing.Size(461, 86)
        Me.gbSearch.TabIndex = 27
        Me.gbSearch.TabStop = False
        Me.gbSearch.Text = "Search"
        Me.gbSearch.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(383, 31)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(55, 23)
        Me.Button2.TabIndex = 11
        Me.Button2.Text = "Close"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'txSearch
        '
        Me.txSearch.Location = New System.Drawing.Point(136, 34)
        Me.txSearch.Name = "txSearch"
        Me.txSearch.Size = New System.Drawing.Size(180, 20)
        Me.txSearch.TabIndex = 10
        '
        'cbSearch
        '
        Me.cbSearch.FormattingEnabled = True
        Me.cbSearch.Items.AddRange(New Object() {"RestrictedGoodsCode", "RestrictedGoodsDesc"})
        Me.cbSearch.Location = New System.Drawing.Point(9, 34)
        Me.cbSearch.Name = "cbSearch"
        Me.cbSearch.Size = New System.Drawing.Size(121, 21)
        Me.cbSearch.TabIndex = 9
        '
        'btSearchGB
        '
        Me.btSearchGB.Location = New System.Drawing.Point(322, 32)
        Me.btSearchGB.Name = "btSearchGB"
        Me.btSearchGB.Size = New System.Drawing.Size(55, 23)
        Me.btSearchGB.TabIndex = 8
        Me.btSearchGB.Text = "Search"
        Me.btSearchGB.UseVisualStyleBackColor = True
        '
        'btSearch
        '
        Me.btSearch.Location = New System.Drawing.Point(336, 39)
        Me.btSearch.Name = "btSearch"
        Me.btSearch.Size = New System.Drawing.Size(79, 23)
        Me.btSearch.TabIndex = 9
        Me.btSearch.Text = "Search"
        Me.btSearch.UseVisualStyleBackColor = True
        '
        'btn_Import
        '
        Me.btn_Import.Location = New System.Drawing.Point(380, 12)
        Me.btn_Import.Name = "btn_Import"
        Me.btn_Import.Size = New System.Drawing.Size(75, 24)
        Me.btn_Import.TabIndex = 8
        Me.btn_Import.Text = "Import"
        Me.btn_Import.UseVisualStyleBackColor = True
        Me.btn_Import.Visible = False
        '
        'btn_close
        '
        Me.btn_close.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_close.Location = New System.Drawing.Point(237, 40)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(75, 21)
        Me.btn_close.TabIndex = 7
        Me.btn_close.Text = "Close"
        Me.btn_close.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_Csave
        '
        Me.btn_Csave.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_Csave.Location = New System.Drawing.Point(131, 40)
        Me.btn_Csave.Name = "btn_Csave"
        Me.btn_Csave.Size = New System.Drawing.Size(75, 21)
        Me.btn_Csave.TabIndex = 6
        Me.btn_Csave.Text = "Save"
        Me.btn_Csave.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Csave.UseVisualStyleBackColor = True
        '
        'btn_Cdel
        '
        Me.btn_Cdel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_Cdel.Location = New System.Drawing.Point(25, 40)
        Me.btn_Cdel.Name = "btn_Cdel"
        Me.btn_Cdel.Size = New System.Drawing.Size(75, 21)
        Me.btn_Cdel.TabIndex = 5
        Me.btn_Cdel.Text = "Delete"
        Me.btn_Cdel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cdel.UseVisualStyleBackColor = True
        '
        'txt_filename
        '
        Me.txt_filename.Location = New System.Drawing.Point(56, 14)
        Me.txt_filename.Name = "txt_filename"
        Me.txt_filename.Size = New System.Drawing.Size(291, 20)
        Me.txt_filename.TabIndex = 1
        Me.txt_filename.Visible = False
        '
        'btn_browe
        '
        Me.btn_browe.Location = New System.Drawing.Point(349, 12)
        Me.btn_browe.Name = "btn_browe"
        Me.btn_browe.Size = New System.Drawing.Size(27, 23)
        Me.btn_browe.TabIndex = 3
        Me.btn_browe.Text = "...."
        Me.btn_browe.UseVisualStyleBackColor = True
        Me.btn_browe.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.MenuText
        Me.Label1.Location = New System.Drawing.Point(6, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Filename"
        Me.Label1.Visible = False
        '
        'DG_RTCPort
        '
        Me.DG_RTCPort.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DG_RTCPort.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG_RTCPort.Location = New System.Drawing.Point(7, 41)
        Me.DG_RTCPort.Name = "DG_RTCPort"
        Me.DG_RTCPort.Size = New System.Drawing.Size(684, 421)
        Me.DG_RTCPort.TabIndex = 5
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(521, 11)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(52, 24)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "List"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txGov
        '
        Me.txGov.Location = New System.Drawing.Point(261, 15)
        Me.txGov.Name = "txGov"
        Me.txGov.Size = New System.Drawing.Size(254, 20)
        Me.txGov.TabIndex = 26
        '
        'cbGov
        '
        Me.cbGov.DropDownWidth = 300
        Me.cbGov.FormattingEnabled = True
        Me.cbGov.Location = New System.Drawing.Point(178, 14)
        Me.cbGov.Name = "cbGov"
        Me.cbGov.Size = New System.Drawing.Size(77, 21)
        Me.cbGov.TabIndex = 25
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Location = New System.Drawing.Point(82, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 13)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Goverment Name"
        '
        'Master_ResGoods
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(698, 564)
        Me.Controls.Add(Me.txGov)
        Me.Controls.Add(Me.cbGov)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.DG_RTCPort)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Master_ResGoods"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Master Restricted Goods"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gbSearch.ResumeLayout(False)
        Me.gbSearch.PerformLayout()
        CType(Me.DG_RTCPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_Import As System.Windows.Forms.Button
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_Csave As System.Windows.Forms.Button
    Friend WithEvents btn_Cdel As System.Windows.Forms.Button
    Friend WithEvents txt_filename As System.Windows.Forms.TextBox
    Friend WithEvents btn_browe As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OPFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FBDFile As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents DG_RTCPort As System.Windows.Forms.DataGridView
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txGov As System.Windows.Forms.TextBox
    Friend WithEvents cbGov As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btSearch As System.Windows.Forms.Button
    Friend WithEvents gbSearch As System.Windows.Forms.GroupBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents txSearch As System.Windows.Forms.TextBox
    Friend WithEvents cbSearch As System.Windows.Forms.ComboBox
    Friend WithEvents btSearchGB As System.Windows.Forms.Button
End Class
