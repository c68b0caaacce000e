<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Report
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Report))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboZoom = New System.Windows.Forms.ComboBox
        Me.cmdRefresh = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblPage = New System.Windows.Forms.Label
        Me.txtPage = New System.Windows.Forms.TextBox
        Me.cmdGoTo = New System.Windows.Forms.Button
        Me.cmdMoveLast = New System.Windows.Forms.Button
        Me.cmdMoveNext = New System.Windows.Forms.Button
        Me.cmdMovePrevious = New System.Windows.Forms.Button
        Me.cmdMoveFirst = New System.Windows.Forms.Button
        Me.crvDisplay = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cboZoom)
        Me.GroupBox2.Controls.Add(Me.cmdRefresh)
        Me.GroupBox2.Controls.Add(Me.cmdPrint)
        Me.GroupBox2.Location = New System.Drawing.Point(557, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(328, 60)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Report Manage"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(170, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Zoom : "
        '
        'cboZoom
        '
        Me.cboZoom.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cboZoom.FormattingEnabled = True
        Me.cboZoom.Location = New System.Drawing.Point(216, 25)
        Me.cboZoom.Name = "cboZoom"
        Me.cboZoom.Size = New System.Drawing.Size(103, 21)
        Me.cboZoom.TabIndex = 3
        '
        'cmdRefresh
        '
        Me.cmdRefresh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdRefresh.Location = New System.Drawing.Point(89, 25)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(75, 23)
        Me.cmdRefresh.TabIndex = 2
        Me.cmdRefresh.Text = "Refresh"
        Me.cmdRefresh.UseVisualStyleBackColor = True
        '
        'cmdPrint
        '
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPrint.Location = New System.Drawing.Point(8, 25)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(75, 23)
        Me.cmdPrint.TabIndex = 0
        Me.cmdPrint.Text = "Print..."
        Me.cmdPrint.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.GroupBox1.Controls.Add(Me.lblPage)
        Me.GroupBox1.Controls.Add(Me.txtPage)
        Me.GroupBox1.Controls.Add(Me.cmdGoTo)
        Me.GroupBox1.Controls.Add(Me.cmdMoveLast)
        Me.GroupBox1.Controls.Add(Me.cmdMoveNext)
        Me.GroupBox1.Controls.Add(Me.cmdMovePrevious)
        Me.GroupBox1.Controls.Add(Me.cmdMoveFirst)
        Me.GroupBox1.Location = New System.Drawing.Point(229, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(322, 60)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Report Control"
        '
        'lblPage
        '
        Me.lblPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPage.Location = New System.Drawing.Point(55, 25)
        Me.lblPage.Name = "lblPage"
        Me.lblPage.Size = New System.Drawing.Size(90, 22)
        Me.lblPage.TabIndex = 6
        '
        'txtPage
        '
        Me.txtPage.Location = New System.Drawing.Point(199, 25)
        Me.txtPage.MaxLength = 3
        Me.txtPage.Name = "txtPage"
        Me.txtPage.Size = New System.Drawing.Size(55, 20)
        Me.txtPage.TabIndex = 4
        Me.txtPage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdGoTo
        '
        Me.cmdGoTo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdGoTo.Location = New System.Drawing.Point(260, 23)
        Me.cmdGoTo.Name = "cmdGoTo"
        Me.cmdGoTo.Size = New System.Drawing.Size(47, 23)
        Me.cmdGoTo.TabIndex = 5
        Me.cmdGoTo.Text = "Go To"
        Me.cmdGoTo.UseVisualStyleBackColor = True
        '
        'cmdMoveLast
        '
        Me.cmdMoveLast.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMoveLast.Location = New System.Drawing.Point(170, 24)
        Me.cmdMoveLast.Name = "cmdMoveLast"
        Me.cmdMoveLast.Size = New System.Drawing.Size(25, 23)
        Me.cmdMoveLast.TabIndex = 3
        Me.cmdMoveLast.Text = ">|"
        Me.cmdMoveLast.UseVisualStyleBackColor = True
        '
        'cmdMoveNext
        '
        Me.cmdMoveNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMoveNext.Location = New System.Drawing.Point(145, 24)
        Me.cmdMoveNext.Name = "cmdMoveNext"
        Me.cmdMoveNext.Size = New System.Drawing.Size(25, 23)
        Me.cmdMoveNext.TabIndex = 2
        Me.cmdMoveNext.Text = ">"
        Me.cmdMoveNext.UseVisualStyleBackColor = True
        '
        'cmdMovePrevious
        '
        Me.cmdMovePrevious.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMovePrevious.Location = New System.Drawing.Point(30, 24)
        Me.cmdMovePrevious.Name = "cmdMovePrevious"
        Me.cmdMovePrevious.Size = New System.Drawing.Size(25, 23)
        Me.cmdMovePrevious.TabIndex = 1
        Me.cmdMovePrevious.Text = "<"
        Me.cmdMovePrevious.UseVisualStyleBackColor = True
        '
        'cmdMoveFirst
        '
        Me.cmdMoveFirst.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMoveFirst.Location = New System.Drawing.Point(6, 24)
        Me.cmdMoveFirst.Name = "cmdMoveFirst"
        Me.cmdMoveFirst.Size = New System.Drawing.Size(25, 23)
        Me.cmdMoveFirst.TabIndex = 0
        Me.cmdMoveFirst.Text = "|<"
        Me.cmdMoveFirst.UseVisualStyleBackColor = True
        '
        'crvDisplay
        '
        Me.crvDisplay.ActiveViewIndex = -1
        Me.crvDisplay.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.crvDisplay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.crvDisplay.Cursor = System.Windows.Forms.Cursors.Default
        Me.crvDisplay.DisplayBackgroundEdge = False
        Me.crvDisplay.DisplayToolbar = False
        Me.crvDisplay.Location = New System.Drawing.Point(12, 78)
        Me.crvDisplay.Name = "crvDisplay"
        Me.crvDisplay.SelectionFormula = ""
        Me.crvDisplay.Size = New System.Drawing.Size(1064, 525)
        Me.crvDisplay.TabIndex = 5
        Me.crvDisplay.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
        Me.crvDisplay.ViewTimeSelectionFormula = ""
        '
        'Frm_Report
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1088, 608)
        Me.Controls.Add(Me.crvDisplay)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_Report"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Print Report"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboZoom As System.Windows.Forms.ComboBox
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPage As System.Windows.Forms.Label
    Friend WithEvents txtPage As System.Windows.Forms.TextBox
    Friend WithEvents cmdGoTo As System.Windows.Forms.Button
    Friend WithEvents cmdMoveLast As System.Windows.Forms.Button
    Friend WithEvents cmdMoveNext As System.Windows.Forms.Button
    Friend WithEvents cmdMovePrevious As System.Windows.Forms.Button
    Friend WithEvents cmdMoveFirst As System.Windows.Forms.Button
    Friend WithEvents crvDisplay As CrystalDecisions.Windows.Forms.CrystalReportViewer
End Class
