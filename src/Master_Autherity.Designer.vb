<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Master_Autherity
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Master_Autherity))
        Me.DG_Transpot = New System.Windows.Forms.DataGridView
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btImport = New System.Windows.Forms.Button
        Me.btn_close = New System.Windows.Forms.Button
        Me.btn_Csave = New System.Windows.Forms.Button
        Me.btn_Cdel = New System.Windows.Forms.Button
        Me.txGov = New System.Windows.Forms.TextBox
        Me.cbGov = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.btSearch = New System.Windows.Forms.Button
        Me.gbSearch = New System.Windows.Forms.GroupBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.txSearch = New System.Windows.Forms.TextBox
        Me.cbSearch = New System.Windows.Forms.ComboBox
        Me.btSearchGB = New System.Windows.Forms.Button
        CType(Me.DG_Transpot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.gbSearch.SuspendLayout()
        Me.SuspendLayout()
        '
        'DG_Transpot
        '
        Me.DG_Transpot.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DG_Transpot.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG_Transpot.Location = New System.Drawing.Point(7, 39)
        Me.DG_Transpot.Name = "DG_Transpot"
        Me.DG_Transpot.Size = New System.Drawing.Size(982, 479)
        Me.DG_Transpot.TabIndex = 13
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.gbSearch)
        Me.GroupBox1.Controls.Add(Me.btSearch)
        Me.GroupBox1.Controls.Add(Me.btImport)
        Me.GroupBox1.Controls.Add(Me.btn_close)
        Me.GroupBox1.Controls.Add(Me.btn_Csave)
        Me.GroupBox1.Controls.Add(Me.btn_Cdel)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 523)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(970, 60)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        '
        'btImport
        '
        Me.btImport.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btImport.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btImport.Location = New System.Drawing.Point(231, 17)
        Me.btImport.Name = "btImport"
        Me.btImport.Size = New System.Drawing.Size(75, 31)
        Me.btImport.TabIndex = 25
        Me.btImport.Text = "Import"
        Me.btImport.UseVisualStyleBackColor = True
        '
        'btn_close
        '
        Me.btn_close.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_close.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_close.Location = New System.Drawing.Point(522, 21)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(75, 27)
        Me.btn_close.TabIndex = 7
        Me.btn_close.Text = "Close"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_Csave
        '
        Me.btn_Csave.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_Csave.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_Csave.Location = New System.Drawing.Point(423, 19)
        Me.btn_Csave.Name = "btn_Csave"
        Me.btn_Csave.Size = New System.Drawing.Size(75, 27)
        Me.btn_Csave.TabIndex = 6
        Me.btn_Csave.Text = "Save"
        Me.btn_Csave.UseVisualStyleBackColor = True
        '
        'btn_Cdel
        '
        Me.btn_Cdel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_Cdel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_Cdel.Location = New System.Drawing.Point(327, 19)
        Me.btn_Cdel.Name = "btn_Cdel"
        Me.btn_Cdel.Size = New System.Drawing.Size(75, 27)
        Me.btn_Cdel.TabIndex = 5
        Me.btn_Cdel.Text = "Delete"
        Me.btn_Cdel.UseVisualStyleBackColor = True
        '
        'txGov
        '
        Me.txGov.Location = New System.Drawing.Point(420, 13)
        Me.txGov.Name = "txGov"
        Me.txGov.Size = New System.Drawing.Size(254, 20)
        Me.txGov.TabIndex = 30
        '
        'cbGov
        '
        Me.cbGov.DropDownWidth = 300
        Me.cbGov.FormattingEnabled = True
        Me.cbGov.Location = New System.Drawing.Point(339, 12)
        Me.cbGov.Name = "cbGov"
        Me.cbGov.Size = New System.Drawing.Size(77, 21)
        Me.cbGov.TabIndex = 29
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Location = New System.Drawing.Point(240, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 13)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Goverment Name"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(680, 9)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(52, 24)
        Me.Button1.TabIndex = 27
        Me.Button1.Text = "List"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btSearch
        '
        Me.btSearch.Location = New System.Drawing.Point(617, 22)
        Me.btSearch.Name = "btSearch"
        Me.btSearch.Size = New System.Drawing.Size(75, 27)
        Me.btSearch.TabIndex = 26
        Me.btSearch.Text = "Search"
        Me.btSearch.UseVisualStyleBackColor = True
        '
        'gbSearch
        '
        Me.gbSearch.Controls.Add(Me.Button2)
        Me.gbSearch.Controls.Add(Me.txSearch)
        Me.gbSearch.Controls.Add(Me.cbSearch)
        Me.gbSearch.Controls.Add(Me.btSearchGB)
        Me.gbSearch.Location = New System.Drawing.Point(180, 0)
        Me.gbSearch.Name = "gbSearch"
        Me.gbSearch.Size = New System.Drawing.Size(617, 60)
        Me.gbSearch.TabIndex = 27
        Me.gbSearch.TabStop = False
        Me.gbSearch.Text = "Search"
        Me.gbSearch.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(528, 20)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(55, 23)
        Me.Button2.TabIndex = 11
        Me.Button2.Text = "Close"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'txSearch
        '
        Me.txSearch.Location = New System.Drawing.Point(135, 22)
        Me.txSearch.Name = "txSearch"
        Me.txSearch.Size = New System.Drawing.Size(326, 20)
        Me.txSearch.TabIndex = 10
        '
        'cbSearch
        '
        Me.cbSearch.FormattingEnabled = True
        Me.cbSearch.Items.AddRange(New Object() {"LicenseIssue", "LicenseNo"})
        Me.cbSearch.Location = New System.Drawing.Point(8, 21)
        Me.cbSearch.Name = "cbSearch"
        Me.cbSearch.Size = New System.Drawing.Size(121, 21)
        Me.cbSearch.TabIndex = 9
        '
        'btSearchGB
        '
        Me.btSearchGB.Location = New System.Drawing.Point(467, 21)
        Me.btSearchGB.Name = "btSearchGB"
        Me.btSearchGB.Size = New System.Drawing.Size(55, 23)
        Me.btSearchGB.TabIndex = 8
        Me.btSearchGB.Text = "Search"
        Me.btSearchGB.UseVisualStyleBackColor = True
        '
        'Master_Autherity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(994, 588)
        Me.Controls.Add(Me.txGov)
        Me.Controls.Add(Me.cbGov)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.DG_Transpot)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Master_Autherity"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Master Authority Issue"
        CType(Me.DG_Transpot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.gbSearch.ResumeLayout(False)
        Me.gbSearch.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DG_Transpot As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_Csave As System.Windows.Forms.Button
    Friend WithEvents btn_Cdel As System.Windows.Forms.Button
    Friend WithEvents txGov As System.Windows.Forms.TextBox
    Friend WithEvents cbGov As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btImport As System.Windows.Forms.Button
    Friend WithEvents btSearch As System.Windows.Forms.Button
    Friend WithEvents gbSearch As System.Windows.Forms.GroupBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents txSearch As System.Windows.Forms.TextBox
    Friend WithEvents cbSearch As System.Windows.Forms.ComboBox
    Friend WithEvents btSearchGB As System.Windows.Forms.Button
End Class
