<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Master_Broker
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Master_Broker))
        Me.btn_Cdel = New System.Windows.Forms.Button
        Me.btn_Csave = New System.Windows.Forms.Button
        Me.btn_close = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btSearch = New System.Windows.Forms.Button
        Me.DG_Transpot = New System.Windows.Forms.DataGridView
        Me.gbSearch = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.txSearch = New System.Windows.Forms.TextBox
        Me.cbSearch = New System.Windows.Forms.ComboBox
        Me.btSearchGB = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        CType(Me.DG_Transpot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSearch.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_Cdel
        '
        Me.btn_Cdel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_Cdel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_Cdel.Location = New System.Drawing.Point(107, 19)
        Me.btn_Cdel.Name = "btn_Cdel"
        Me.btn_Cdel.Size = New System.Drawing.Size(75, 27)
        Me.btn_Cdel.TabIndex = 5
        Me.btn_Cdel.Text = "Delete"
        Me.btn_Cdel.UseVisualStyleBackColor = True
        '
        'btn_Csave
        '
        Me.btn_Csave.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_Csave.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_Csave.Location = New System.Drawing.Point(218, 19)
        Me.btn_Csave.Name = "btn_Csave"
        Me.btn_Csave.Size = New System.Drawing.Size(75, 27)
        Me.btn_Csave.TabIndex = 6
        Me.btn_Csave.Text = "Save"
        Me.btn_Csave.UseVisualStyleBackColor = True
        '
        'btn_close
        '
        Me.btn_close.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_close.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_close.Location = New System.Drawing.Point(320, 19)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(75, 27)
        Me.btn_close.TabIndex = 7
        Me.btn_close.Text = "Close"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.btSearch)
        Me.GroupBox1.Controls.Add(Me.btn_close)
        Me.GroupBox1.Controls.Add(Me.btn_Csave)
        Me.GroupBox1.Controls.Add(Me.btn_Cdel)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 522)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(608, 60)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        '
        'btSearch
        '
        Me.btSearch.Location = New System.Drawing.Point(420, 19)
        Me.btSearch.Name = "btSearch"
        Me.btSearch.Size = New System.Drawing.Size(83, 27)
        Me.btSearch.TabIndex = 9
        Me.btSearch.Text = "Search"
        Me.btSearch.UseVisualStyleBackColor = True
        '
        'DG_Transpot
        '
        Me.DG_Transpot.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DG_Transpot.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG_Transpot.Location = New System.Drawing.Point(11, 6)
        Me.DG_Transpot.Name = "DG_Transpot"
        Me.DG_Transpot.Size = New System.Drawing.Size(608, 510)
        Me.DG_Transpot.TabIndex = 11
        '
        'gbSearch
        '
        Me.gbSearch.Controls.Add(Me.Button1)
        Me.gbSearch.Controls.Add(Me.txSearch)
        Me.gbSearch.Controls.Add(Me.cbSearch)
        Me.gbSearch.Controls.Add(Me.btSearchGB)
        Me.gbSearch.Location = New System.Drawing.Point(81, 521)
        Me.gbSearch.Name = "gbSearch"
        Me.gbSearch.Size = New System.Drawing.Size(461, 61)
        Me.gbSearch.TabIndex = 17
        Me.gbSearch.TabStop = False
        Me.gbSearch.Text = "Search"
        Me.gbSearch.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(383, 18)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(55, 23)
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "Close"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txSearch
        '
        Me.txSearch.Location = New System.Drawing.Point(136, 21)
        Me.txSearch.Name = "txSearch"
        Me.txSearch.Size = New System.Drawing.Size(180, 20)
        Me.txSearch.TabIndex = 10
        '
        'cbSearch
        '
        Me.cbSearch.FormattingEnabled = True
        Me.cbSearch.Items.AddRange(New Object() {"Broker_tax_no", "BrokerName"})
        Me.cbSearch.Location = New System.Drawing.Point(9, 21)
        Me.cbSearch.Name = "cbSearch"
        Me.cbSearch.Size = New System.Drawing.Size(121, 21)
        Me.cbSearch.TabIndex = 9
        '
        'btSearchGB
        '
        Me.btSearchGB.Location = New System.Drawing.Point(322, 19)
        Me.btSearchGB.Name = "btSearchGB"
        Me.btSearchGB.Size = New System.Drawing.Size(55, 23)
        Me.btSearchGB.TabIndex = 8
        Me.btSearchGB.Text = "Search"
        Me.btSearchGB.UseVisualStyleBackColor = True
        '
        'Master_Broker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(631, 588)
        Me.Controls.Add(Me.gbSearch)
        Me.Controls.Add(Me.DG_Transpot)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Master_Broker"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Master_Broker"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.DG_Transpot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSearch.ResumeLayout(False)
        Me.gbSearch.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_Cdel As System.Windows.Forms.Button
    Friend WithEvents btn_Csave As System.Windows.Forms.Button
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DG_Transpot As System.Windows.Forms.DataGridView
    Friend WithEvents btSearch As System.Windows.Forms.Button
    Friend WithEvents gbSearch As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txSearch As System.Windows.Forms.TextBox
    Friend WithEvents cbSearch As System.Windows.Forms.ComboBox
    Friend WithEvents btSearchGB As System.Windows.Forms.Button
End Class
