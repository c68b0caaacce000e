<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Master_Statistic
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Master_Statistic))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.gbSearch = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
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
        Me.DG_Country = New System.Windows.Forms.DataGridView
        Me.OPFile = New System.Windows.Forms.OpenFileDialog
        Me.FBDFile = New System.Windows.Forms.FolderBrowserDialog
        Me.GroupBox1.SuspendLayout()
        Me.gbSearch.SuspendLayout()
        CType(Me.DG_Country, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.GroupBox1.Location = New System.Drawing.Point(12, 484)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(650, 103)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        '
        'gbSearch
        '
        Me.gbSearch.Controls.Add(Me.Button1)
        Me.gbSearch.Controls.Add(Me.txSearch)
        Me.gbSearch.Controls.Add(Me.cbSearch)
        Me.gbSearch.Controls.Add(Me.btSearchGB)
        Me.gbSearch.Location = New System.Drawing.Point(0, 0)
        Me.gbSearch.Name = "gbSearch"
        Me.gbSearch.Size = New System.Drawing.Size(650, 103)
        Me.gbSearch.TabIndex = 18
        Me.gbSearch.TabStop = False
        Me.gbSearch.Text = "Search"
        Me.gbSearch.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(533, 44)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(55, 23)
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "Close"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txSearch
        '
        Me.txSearch.Location = New System.Drawing.Point(195, 47)
        Me.txSearch.Name = "txSearch"
        Me.txSearch.Size = New System.Drawing.Size(271, 20)
        Me.txSearch.TabIndex = 10
        '
        'cbSearch
        '
        Me.cbSearch.FormattingEnabled = True
        Me.cbSearch.Items.AddRange(New Object() {"Tariff Code", "THAIDESCR", "ENGDESCR"})
        Me.cbSearch.Location = New System.Drawing.Point(68, 47)
        Me.cbSearch.Name = "cbSearch"
        Me.cbSearch.Size = New System.Drawing.Size(121, 21)
        Me.cbSearch.TabIndex = 9
        '
        'btSearchGB
        '
        Me.btSearchGB.Location = New System.Drawing.Point(472, 45)
        Me.btSearchGB.Name = "btSearchGB"
        Me.btSearchGB.Size = New System.Drawing.Size(55, 23)
        Me.btSearchGB.TabIndex = 8
        Me.btSearchGB.Text = "Search"
        Me.btSearchGB.UseVisualStyleBackColor = True
        '
        'btSearch
        '
        Me.btSearch.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btSearch.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btSearch.Location = New System.Drawing.Point(380, 59)
        Me.btSearch.Name = "btSearch"
        Me.btSearch.Size = New System.Drawing.Size(75, 23)
        Me.btSearch.TabIndex = 9
        Me.btSearch.Text = "Search"
        Me.btSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btSearch.UseVisualStyleBackColor = True
        '
        'btn_Import
        '
        Me.btn_Import.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_Import.Location = New System.Drawing.Point(473, 17)
        Me.btn_Import.Name = "btn_Import"
        Me.btn_Import.Size = New System.Drawing.Size(71, 46)
        Me.btn_Import.TabIndex = 8
        Me.btn_Import.Text = "Import"
        Me.btn_Import.UseVisualStyleBackColor = True
        '
        'btn_close
        '
        Me.btn_close.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_close.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_close.Location = New System.Drawing.Point(282, 59)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(75, 23)
        Me.btn_close.TabIndex = 7
        Me.btn_close.Text = "Close"
        Me.btn_close.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_Csave
        '
        Me.btn_Csave.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_Csave.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_Csave.Location = New System.Drawing.Point(184, 59)
        Me.btn_Csave.Name = "btn_Csave"
        Me.btn_Csave.Size = New System.Drawing.Size(75, 23)
        Me.btn_Csave.TabIndex = 6
        Me.btn_Csave.Text = "Save"
        Me.btn_Csave.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Csave.UseVisualStyleBackColor = True
        '
        'btn_Cdel
        '
        Me.btn_Cdel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_Cdel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_Cdel.Location = New System.Drawing.Point(86, 59)
        Me.btn_Cdel.Name = "btn_Cdel"
        Me.btn_Cdel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cdel.TabIndex = 5
        Me.btn_Cdel.Text = "Delete"
        Me.btn_Cdel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cdel.UseVisualStyleBackColor = True
        '
        'txt_filename
        '
        Me.txt_filename.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_filename.Location = New System.Drawing.Point(149, 19)
        Me.txt_filename.Name = "txt_filename"
        Me.txt_filename.Size = New System.Drawing.Size(291, 20)
        Me.txt_filename.TabIndex = 1
        '
        'btn_browe
        '
        Me.btn_browe.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_browe.Location = New System.Drawing.Point(444, 17)
        Me.btn_browe.Name = "btn_browe"
        Me.btn_browe.Size = New System.Drawing.Size(27, 23)
        Me.btn_browe.TabIndex = 3
        Me.btn_browe.Text = "...."
        Me.btn_browe.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.MenuText
        Me.Label1.Location = New System.Drawing.Point(101, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Filename"
        '
        'DG_Country
        '
        Me.DG_Country.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DG_Country.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG_Country.Location = New System.Drawing.Point(12, 12)
        Me.DG_Country.Name = "DG_Country"
        Me.DG_Country.Size = New System.Drawing.Size(650, 466)
        Me.DG_Country.TabIndex = 5
        '
        'Master_Statistic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(674, 599)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.DG_Country)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Master_Statistic"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Master Statistic Code"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gbSearch.ResumeLayout(False)
        Me.gbSearch.PerformLayout()
        CType(Me.DG_Country, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_Import As System.Windows.Forms.Button
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_Csave As System.Windows.Forms.Button
    Friend WithEvents btn_Cdel As System.Windows.Forms.Button
    Friend WithEvents txt_filename As System.Windows.Forms.TextBox
    Friend WithEvents btn_browe As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DG_Country As System.Windows.Forms.DataGridView
    Friend WithEvents OPFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FBDFile As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btSearch As System.Windows.Forms.Button
    Friend WithEvents gbSearch As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txSearch As System.Windows.Forms.TextBox
    Friend WithEvents cbSearch As System.Windows.Forms.ComboBox
    Friend WithEvents btSearchGB As System.Windows.Forms.Button
End Class
