<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Config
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Config))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txRunning = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txID = New System.Windows.Forms.TextBox
        Me.txMailbox = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txt_userid = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.cbInformant = New System.Windows.Forms.ComboBox
        Me.txInformant = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txInformName = New System.Windows.Forms.ComboBox
        Me.txAttorneyIDCard = New System.Windows.Forms.TextBox
        Me.label71 = New System.Windows.Forms.Label
        Me.txBranch = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.cbTaxNo = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txt_company = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btRecv = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.txt_pathrecv = New System.Windows.Forms.TextBox
        Me.btSchema = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.txt_pathErrschema = New System.Windows.Forms.TextBox
        Me.btProgram = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.txt_pathprogram = New System.Windows.Forms.TextBox
        Me.btAudit = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.txt_audilog = New System.Windows.Forms.TextBox
        Me.btSend = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.txt_pathsend = New System.Windows.Forms.TextBox
        Me.FBDFile = New System.Windows.Forms.FolderBrowserDialog
        Me.btn_close = New System.Windows.Forms.Button
        Me.btn_del = New System.Windows.Forms.Button
        Me.btn_save = New System.Windows.Forms.Button
        Me.lst_Customer = New System.Windows.Forms.ListView
        Me.btAdd = New System.Windows.Forms.Button
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txRunning)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txID)
        Me.GroupBox2.Controls.Add(Me.txMailbox)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txt_userid)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 185)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(770, 51)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "XML USER ID"
        '
        'txRunning
        '
        Me.txRunning.Location = New System.Drawing.Point(653, 22)
        Me.txRunning.MaxLength = 20
        Me.txRunning.Name = "txRunning"
        Me.txRunning.Size = New System.Drawing.Size(98, 20)
        Me.txRunning.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(600, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 13)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Running : "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(444, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "MailBox : "
        '
        'txID
        '
        Me.txID.Location = New System.Drawing.Point(738, 15)
        Me.txID.MaxLength = 20
        Me.txID.Name = "txID"
        Me.txID.Size = New System.Drawing.Size(26, 20)
        Me.txID.TabIndex = 14
        Me.txID.Visible = False
        '
        'txMailbox
        '
        Me.txMailbox.Location = New System.Drawing.Point(498, 22)
        Me.txMailbox.MaxLength = 4
        Me.txMailbox.Name = "txMailbox"
        Me.txMailbox.Size = New System.Drawing.Size(99, 20)
        Me.txMailbox.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "XML USER ID : "
        '
        'txt_userid
        '
        Me.txt_userid.Location = New System.Drawing.Point(97, 22)
        Me.txt_userid.MaxLength = 35
        Me.txt_userid.Name = "txt_userid"
        Me.txt_userid.Size = New System.Drawing.Size(343, 20)
        Me.txt_userid.TabIndex = 1
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cbInformant)
        Me.GroupBox3.Controls.Add(Me.txInformant)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.txInformName)
        Me.GroupBox3.Controls.Add(Me.txAttorneyIDCard)
        Me.GroupBox3.Controls.Add(Me.label71)
        Me.GroupBox3.Controls.Add(Me.txBranch)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.cbTaxNo)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.txt_company)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 237)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(770, 89)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Company Profile"
        '
        'cbInformant
        '
        Me.cbInformant.DropDownWidth = 250
        Me.cbInformant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbInformant.FormattingEnabled = True
        Me.cbInformant.Location = New System.Drawing.Point(264, 62)
        Me.cbInformant.Name = "cbInformant"
        Me.cbInformant.Size = New System.Drawing.Size(295, 21)
        Me.cbInformant.TabIndex = 72
        Me.cbInformant.Visible = False
        '
        'txInformant
        '
        Me.txInformant.Enabled = False
        Me.txInformant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txInformant.Location = New System.Drawing.Point(97, 63)
        Me.txInformant.MaxLength = 35
        Me.txInformant.Name = "txInformant"
        Me.txInformant.ReadOnly = True
        Me.txInformant.Size = New System.Drawing.Size(161, 20)
        Me.txInformant.TabIndex = 71
        Me.txInformant.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 67)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(90, 13)
        Me.Label11.TabIndex = 70
        Me.Label11.Text = "Informant ID Card"
        Me.Label11.Visible = False
        '
        'txInformName
        '
        Me.txInformName.DropDownWidth = 250
        Me.txInformName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txInformName.FormattingEnabled = True
        Me.txInformName.Location = New System.Drawing.Point(456, 37)
        Me.txInformName.Name = "txInformName"
        Me.txInformName.Size = New System.Drawing.Size(295, 21)
        Me.txInformName.TabIndex = 69
        '
        'txAttorneyIDCard
        '
        Me.txAttorneyIDCard.Enabled = False
        Me.txAttorneyIDCard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txAttorneyIDCard.Location = New System.Drawing.Point(289, 38)
        Me.txAttorneyIDCard.MaxLength = 35
        Me.txAttorneyIDCard.Name = "txAttorneyIDCard"
        Me.txAttorneyIDCard.ReadOnly = True
        Me.txAttorneyIDCard.Size = New System.Drawing.Size(161, 20)
        Me.txAttorneyIDCard.TabIndex = 68
        '
        'label71
        '
        Me.label71.AutoSize = True
        Me.label71.Location = New System.Drawing.Point(198, 42)
        Me.label71.Name = "label71"
        Me.label71.Size = New System.Drawing.Size(85, 13)
        Me.label71.TabIndex = 66
        Me.label71.Text = "Attorney ID Card"
        '
        'txBranch
        '
        Me.txBranch.Location = New System.Drawing.Point(97, 39)
        Me.txBranch.MaxLength = 6
        Me.txBranch.Name = "txBranch"
        Me.txBranch.Size = New System.Drawing.Size(95, 20)
        Me.txBranch.TabIndex = 14
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(41, 42)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 13)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Branch : "
        '
        'cbTaxNo
        '
        Me.cbTaxNo.FormattingEnabled = True
        Me.cbTaxNo.Location = New System.Drawing.Point(97, 13)
        Me.cbTaxNo.Name = "cbTaxNo"
        Me.cbTaxNo.Size = New System.Drawing.Size(167, 21)
        Me.cbTaxNo.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(31, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Company : "
        '
        'txt_company
        '
        Me.txt_company.Location = New System.Drawing.Point(270, 14)
        Me.txt_company.Name = "txt_company"
        Me.txt_company.Size = New System.Drawing.Size(481, 20)
        Me.txt_company.TabIndex = 5
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btRecv)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.txt_pathrecv)
        Me.GroupBox4.Controls.Add(Me.btSchema)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.txt_pathErrschema)
        Me.GroupBox4.Controls.Add(Me.btProgram)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.txt_pathprogram)
        Me.GroupBox4.Controls.Add(Me.btAudit)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.txt_audilog)
        Me.GroupBox4.Controls.Add(Me.btSend)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.txt_pathsend)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 327)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(770, 158)
        Me.GroupBox4.TabIndex = 12
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Program and Path For Send Receive XML"
        '
        'btRecv
        '
        Me.btRecv.Location = New System.Drawing.Point(724, 45)
        Me.btRecv.Name = "btRecv"
        Me.btRecv.Size = New System.Drawing.Size(27, 23)
        Me.btRecv.TabIndex = 26
        Me.btRecv.Text = "..."
        Me.btRecv.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(62, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(81, 13)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Path Receive : "
        '
        'txt_pathrecv
        '
        Me.txt_pathrecv.Location = New System.Drawing.Point(147, 45)
        Me.txt_pathrecv.Name = "txt_pathrecv"
        Me.txt_pathrecv.Size = New System.Drawing.Size(571, 20)
        Me.txt_pathrecv.TabIndex = 7
        '
        'btSchema
        '
        Me.btSchema.Location = New System.Drawing.Point(724, 129)
        Me.btSchema.Name = "btSchema"
        Me.btSchema.Size = New System.Drawing.Size(27, 23)
        Me.btSchema.TabIndex = 23
        Me.btSchema.Text = "..."
        Me.btSchema.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(38, 132)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(105, 13)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Path Error Schema : "
        '
        'txt_pathErrschema
        '
        Me.txt_pathErrschema.Location = New System.Drawing.Point(147, 129)
        Me.txt_pathErrschema.Name = "txt_pathErrschema"
        Me.txt_pathErrschema.Size = New System.Drawing.Size(571, 20)
        Me.txt_pathErrschema.TabIndex = 12
        '
        'btProgram
        '
        Me.btProgram.Location = New System.Drawing.Point(724, 100)
        Me.btProgram.Name = "btProgram"
        Me.btProgram.Size = New System.Drawing.Size(27, 23)
        Me.btProgram.TabIndex = 20
        Me.btProgram.Text = "..."
        Me.btProgram.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(57, 103)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 13)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Path NetAgent : "
        '
        'txt_pathprogram
        '
        Me.txt_pathprogram.Location = New System.Drawing.Point(147, 100)
        Me.txt_pathprogram.Name = "txt_pathprogram"
        Me.txt_pathprogram.Size = New System.Drawing.Size(571, 20)
        Me.txt_pathprogram.TabIndex = 11
        '
        'btAudit
        '
        Me.btAudit.Location = New System.Drawing.Point(724, 72)
        Me.btAudit.Name = "btAudit"
        Me.btAudit.Size = New System.Drawing.Size(27, 23)
        Me.btAudit.TabIndex = 17
        Me.btAudit.Text = "..."
        Me.btAudit.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(57, 75)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(86, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Path Audit Log : "
        '
        'txt_audilog
        '
        Me.txt_audilog.Location = New System.Drawing.Point(147, 72)
        Me.txt_audilog.Name = "txt_audilog"
        Me.txt_audilog.Size = New System.Drawing.Size(571, 20)
        Me.txt_audilog.TabIndex = 10
        '
        'btSend
        '
        Me.btSend.Location = New System.Drawing.Point(724, 19)
        Me.btSend.Name = "btSend"
        Me.btSend.Size = New System.Drawing.Size(27, 23)
        Me.btSend.TabIndex = 14
        Me.btSend.Text = "..."
        Me.btSend.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(77, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Path Send : "
        '
        'txt_pathsend
        '
        Me.txt_pathsend.Location = New System.Drawing.Point(147, 19)
        Me.txt_pathsend.Name = "txt_pathsend"
        Me.txt_pathsend.Size = New System.Drawing.Size(571, 20)
        Me.txt_pathsend.TabIndex = 6
        '
        'btn_close
        '
        Me.btn_close.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_close.Location = New System.Drawing.Point(531, 490)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(75, 24)
        Me.btn_close.TabIndex = 15
        Me.btn_close.Text = "Close"
        Me.btn_close.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_del
        '
        Me.btn_del.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_del.Location = New System.Drawing.Point(274, 490)
        Me.btn_del.Name = "btn_del"
        Me.btn_del.Size = New System.Drawing.Size(75, 24)
        Me.btn_del.TabIndex = 13
        Me.btn_del.Text = "Delete"
        Me.btn_del.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_del.UseVisualStyleBackColor = True
        '
        'btn_save
        '
        Me.btn_save.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_save.Location = New System.Drawing.Point(403, 490)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(75, 24)
        Me.btn_save.TabIndex = 14
        Me.btn_save.Text = "Save"
        Me.btn_save.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_save.UseVisualStyleBackColor = True
        '
        'lst_Customer
        '
        Me.lst_Customer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lst_Customer.FullRowSelect = True
        Me.lst_Customer.Location = New System.Drawing.Point(12, 12)
        Me.lst_Customer.MultiSelect = False
        Me.lst_Customer.Name = "lst_Customer"
        Me.lst_Customer.Size = New System.Drawing.Size(770, 168)
        Me.lst_Customer.TabIndex = 16
        Me.lst_Customer.UseCompatibleStateImageBehavior = False
        Me.lst_Customer.View = System.Windows.Forms.View.Details
        '
        'btAdd
        '
        Me.btAdd.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btAdd.Location = New System.Drawing.Point(168, 490)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(75, 24)
        Me.btAdd.TabIndex = 17
        Me.btAdd.Text = "Add"
        Me.btAdd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(794, 526)
        Me.Controls.Add(Me.btAdd)
        Me.Controls.Add(Me.lst_Customer)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.btn_del)
        Me.Controls.Add(Me.btn_save)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Config"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuration Restricted Goods Permit"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_userid As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_pathsend As System.Windows.Forms.TextBox
    Friend WithEvents btRecv As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_pathrecv As System.Windows.Forms.TextBox
    Friend WithEvents btSchema As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_pathErrschema As System.Windows.Forms.TextBox
    Friend WithEvents btProgram As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_pathprogram As System.Windows.Forms.TextBox
    Friend WithEvents btAudit As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_audilog As System.Windows.Forms.TextBox
    Friend WithEvents btSend As System.Windows.Forms.Button
    Friend WithEvents FBDFile As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents cbTaxNo As System.Windows.Forms.ComboBox
    Friend WithEvents txt_company As System.Windows.Forms.TextBox
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_del As System.Windows.Forms.Button
    Friend WithEvents btn_save As System.Windows.Forms.Button
    Friend WithEvents lst_Customer As System.Windows.Forms.ListView
    Friend WithEvents txRunning As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txMailbox As System.Windows.Forms.TextBox
    Friend WithEvents btAdd As System.Windows.Forms.Button
    Friend WithEvents txBranch As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txID As System.Windows.Forms.TextBox
    Private WithEvents label71 As System.Windows.Forms.Label
    Friend WithEvents txAttorneyIDCard As System.Windows.Forms.TextBox
    Friend WithEvents txInformName As System.Windows.Forms.ComboBox
    Friend WithEvents cbInformant As System.Windows.Forms.ComboBox
    Friend WithEvents txInformant As System.Windows.Forms.TextBox
    Private WithEvents Label11 As System.Windows.Forms.Label
End Class
