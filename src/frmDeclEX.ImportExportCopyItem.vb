' Handles the import, export and item-copy actions of the declaration form, plus the keyboard
' behaviour of its entry fields. Import and export pass the current reference number and header
' values to other dialogs through variables held outside these methods, show those dialogs
' modally, then refresh or clear that state. The copy action duplicates one goods item of the
' current reference number under the next free item number, together with its authority rows and,
' for the FDA or OAEP agency code, its product or source rows, then reloads the grid and selects
' the new item. Numeric invoice fields accept only digits and a few control characters and are
' reformatted to three decimals when focus leaves them, and Return in most text fields moves focus
' forward as Tab would.
Imports Microsoft.Office.Interop
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmDeclEX
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Requires a reference number; when txRefNo is empty nothing is copied and no dialog opens.
    ''' The header values are copied into variables outside this method before Import_Detail opens,
    ''' so they must be assigned first.
    ''' </summary>
    Private Sub btImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImport.Click
        If txRefNo.Text = "" Then
            Exit Sub
        End If
        sReferenceNo = txRefNo.Text
        sInvNo = txInvoiceNo.Text
        ' Invoice date is written as dd/MM/yyyy but arrival date as yyyy-MM-dd; for example day 5
        ' of month 3 gives "05/03/yyyy" for one and "yyyy-03-05" for the other. Whatever reads
        ' these variables must expect the two different layouts.
        sInvDate = dtpInvoiceDate.Value.ToString("dd/MM/yyyy")
        sGovCode = cbGov.Text
        sArrDate = dtpArrival.Value.ToString("yyyy-MM-dd")
        sTaxNo = txComTax.Text
        sLicnType = cbLicenseType.Text
        ' ShowDialog blocks until Import_Detail is dismissed, so setGrid_Detail runs only after
        ' the dialog has closed.
        Import_Detail.ShowDialog()
        setGrid_Detail()
    End Sub

    ''' <summary>
    ''' Filters keystrokes by character code. Digits 48-57 pass, as do Backspace (8), Enter (13),
    ''' period (46) and space (32). Any other key is swallowed and a warning box is shown, so
    ''' letters, commas and minus signs are rejected. Text pasted into the box does not raise
    ''' KeyPress and is not checked here.
    ''' </summary>
    Private Sub txPackage_Inv_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txPackage_Inv.KeyPress
        Dim asci As Integer = Asc(e.KeyChar)
        If (asci >= 48 AndAlso asci <= 57) Then
            e.Handled = False
        Else
            If (asci = 8 OrElse asci = 13 OrElse asci = 46 OrElse asci = 32) Then
                e.Handled = False
            Else
                e.Handled = True
                MessageBox.Show("กรุณาระบุข้อมูลเป็นตัวเลขเท่านั้น")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same filter as txPackage_Inv. The allowed period lets decimal weights such as 12.5 be typed,
    ''' and the Leave and LostFocus handlers reformat them later.
    ''' </summary>
    Private Sub txWeight_Inv_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txWeight_Inv.KeyPress
        Dim asci As Integer = Asc(e.KeyChar)
        If (asci >= 48 AndAlso asci <= 57) Then
            e.Handled = False
        Else
            If (asci = 8 OrElse asci = 13 OrElse asci = 46 OrElse asci = 32) Then
                e.Handled = False
            Else
                e.Handled = True
                MessageBox.Show("กรุณาระบุข้อมูลเป็นตัวเลขเท่านั้น")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same digit filter as the package and weight fields. The result is later reformatted to three
    ''' decimals on leaving the box.
    ''' </summary>
    Private Sub txInvoiceQuantity_Inv_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txInvoiceQuantity_Inv.KeyPress
        Dim asci As Integer = Asc(e.KeyChar)
        If (asci >= 48 AndAlso asci <= 57) Then
            e.Handled = False
        Else
            If (asci = 8 OrElse asci = 13 OrElse asci = 46 OrElse asci = 32) Then
                e.Handled = False
            Else
                e.Handled = True
                MessageBox.Show("กรุณาระบุข้อมูลเป็นตัวเลขเท่านั้น")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hands the current reference number to Frm_ImportReport through sReferenceNo. After the modal
    ''' dialog closes, the variable is reset to an empty string so this reference does not linger in
    ''' it.
    ''' </summary>
    Private Sub btExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExport.Click
        sReferenceNo = txRefNo.Text
        Frm_ImportReport.ShowDialog()
        sReferenceNo = ""
    End Sub


    ''' <summary>
    ''' Return is turned into a Tab keystroke with SendKeys, so focus moves to the next control in
    ''' tab order. Every other key is left untouched.
    ''' </summary>
    Private Sub txWeight_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txWeight_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    ''' <summary>
    ''' Reformats the weight with thousands separators and three decimals; for example 1234.5
    ''' becomes 1,234.500 and .25 becomes 0.250. If CDec cannot parse the text, for instance when it
    ''' is empty or holds letters, the exception is caught and the text stays as typed.
    ''' </summary>
    Private Sub txWeight_Inv_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txWeight_Inv.Leave
        Try
            Me.txWeight_Inv.Text = CDec(Me.txWeight_Inv.Text).ToString("##,##0.000")
        Catch ex As Exception
            Me.txWeight_Inv.Text = Me.txWeight_Inv.Text
        End Try
    End Sub

    Private Sub txInvoiceQuantity_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txInvoiceQuantity_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    ''' <summary>
    ''' Applies the same three-decimal formatting as the weight field, for example 7 becomes 7.000.
    ''' </summary>
    Private Sub txInvoiceQuantity_Inv_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txInvoiceQuantity_Inv.Leave
        Try
            Me.txInvoiceQuantity_Inv.Text = CDec(Me.txInvoiceQuantity_Inv.Text).ToString("##,##0.000")
        Catch ex As Exception
            Me.txInvoiceQuantity_Inv.Text = Me.txInvoiceQuantity_Inv.Text
        End Try
    End Sub

    ''' <summary>
    ''' Repeats the formatting in txWeight_Inv_Leave. Both Leave and LostFocus fire when focus moves
    ''' away, so the formatting runs twice in a row.
    ''' </summary>
    Private Sub txWeight_Inv_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txWeight_Inv.LostFocus
        Try
            Me.txWeight_Inv.Text = CDec(Me.txWeight_Inv.Text).ToString("##,##0.000")
        Catch ex As Exception
            Me.txWeight_Inv.Text = Me.txWeight_Inv.Text
        End Try
    End Sub

    ''' <summary>
    ''' Twin of txInvoiceQuantity_Inv_Leave; both events reformat the quantity when focus leaves the
    ''' box.
    ''' </summary>
    Private Sub txInvoiceQuantity_Inv_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txInvoiceQuantity_Inv.LostFocus
        Try
            Me.txInvoiceQuantity_Inv.Text = CDec(Me.txInvoiceQuantity_Inv.Text).ToString("##,##0.000")
        Catch ex As Exception
            Me.txInvoiceQuantity_Inv.Text = Me.txInvoiceQuantity_Inv.Text
        End Try
    End Sub

    ''' <summary>
    ''' Blocks switching to the second tab (index 1) while dtpInvoiceDate differs from
    ''' dtpInvoiceDate_temp. In that case it warns the user, returns to the first tab and puts focus
    ''' on the invoice date. Selecting any other tab, or an unchanged date, passes through. The
    ''' comparison uses the full DateTime values, time of day included.
    ''' </summary>
    Private Sub TabCDetail_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabCDetail.SelectedIndexChanged
        If TabCDetail.SelectedIndex = 1 Then
            If dtpInvoiceDate.Value <> dtpInvoiceDate_temp.Value Then
                MsgBox("มีการเปลี่ยน Invoice Date กรุณาบันทึกก่อน ไปหน้าจอแสดงข้อมูล Detail ")
                TabCDetail.SelectTab(0)
                dtpInvoiceDate.Select()
            Else
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Each time the calendar drops down, the picker switches to a dd/MM/yyyy display and its value
    ''' is reset to today at midnight, replacing the date shown before. Opening the drop-down alone
    ''' can therefore make dtpInvoiceDate differ from dtpInvoiceDate_temp, which trips the tab check
    ''' above.
    ''' </summary>
    Private Sub dtpInvoiceDate_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpInvoiceDate.DropDown

        Me.dtpInvoiceDate.Format = DateTimePickerFormat.Custom
        Me.dtpInvoiceDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpInvoiceDate.Value = Date.Today


    End Sub

    ''' <summary>
    ''' Same drop-down behaviour as the invoice date: it sets the custom dd/MM/yyyy display and
    ''' resets the value to today. This picker takes no part in the tab check.
    ''' </summary>
    Private Sub dtpArrival_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpArrival.DropDown
        Me.dtpArrival.Format = DateTimePickerFormat.Custom
        Me.dtpArrival.CustomFormat = "dd/MM/yyyy"
        Me.dtpArrival.Value = Date.Today
    End Sub

    ''' <summary>
    ''' Duplicates the detail item named in txItemNo_Inv within the current reference number. It
    ''' reads the highest ItemNo and InvItem and adds one to each, then checks that the source item
    ''' exists. It next inserts a copy of the detail row, then the item's authority rows, then,
    ''' depending on cbGov, its product or source rows; each insert runs only if the previous one
    ''' reported success. All statements share the one connection opened here, which is closed on
    ''' both the normal and the exception path.
    ''' </summary>
    Private Sub btDCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDCopy.Click
        Dim itNo As Integer
        Dim itNoInv As Integer
        Dim strIT As String
        Dim strITInv As String
        Dim sQuery As String = ""
        Dim sInsertD As String = ""
        Dim sInsertA As String = ""
        Dim sInsertP As String = ""
        Dim bCheck As Boolean = False
        Dim sRefNo As String = txRefNo.Text
        ' Single quotes are doubled so the reference number can sit inside the quoted SQL literals
        ' used by every statement below.
        Dim sRefNoSql As String = Replace(sRefNo, "'", "''")
        ' Val reads the leading number of the item field, so "3" gives 3 and non-numeric text
        ' gives 0. CStr turns the number back into text for the unquoted ItemNo comparisons.
        Dim sItemNoSql As String = CStr(Val(txItemNo_Inv.Text))
        SqlConn = Conn.OpenConnection("")
        Try
            ' MAX without GROUP BY always returns exactly one row. When the reference has no
            ' details, that row holds NULL, ToString gives an empty string, CInt throws, and itNo
            ' falls back to 0.
            sQuery = "select max(itemno) as maxit from tblResGoodsDetail where refno = '" & sRefNoSql & "'"
            itNo = 0
            strIT = ""
            ds = Conn.SelectDataset(sQuery, "tblProduct", SqlConn)
            dt = ds.Tables("tblProduct")
            If dt.Rows.Count > 0 Then
                For Each dr In dt.Rows
                    Try
                        itNo = CInt(dr.Item("maxit").ToString)
                    Catch ex As Exception
                        itNo = 0
                    End Try
                Next
            End If
            ' The new item number is the maximum plus one; for example existing items 1, 2 and 5
            ' give 6, and a reference with no items starts at 1.
            itNo = itNo + 1
            strIT = itNo.ToString

            ' InvItem is numbered separately from ItemNo by the same max-plus-one rule, so the
            ' copy also gets a new invoice item number; for example a highest InvItem of 4 gives
            ' 5.
            sQuery = "select max(InvItem) as maxitinv from tblResGoodsDetail where refno = '" & sRefNoSql & "'"
            itNoInv = 0
            strITInv = ""
            ds = Conn.SelectDataset(sQuery, "maxitinv", SqlConn)
            dt = ds.Tables("maxitinv")
            If dt.Rows.Count > 0 Then
                For Each dr In dt.Rows
                    Try
                        itNoInv = CInt(dr.Item("maxitinv").ToString)
                    Catch ex As Exception
                        itNoInv = 0
                    End Try
                Next
            End If

            itNoInv = itNoInv + 1
            strITInv = itNoInv.ToString

            ' Confirms the source item exists before anything is inserted. A count of 0, as when
            ' the item field was empty and Val gave 0, closes the connection and aborts with the
            ' error box.
            sQuery = "select count(*) as cntit from tblResGoodsDetail where refno = '" & sRefNoSql & "' and ItemNo = " & sItemNoSql
            ds = Conn.SelectDataset(sQuery, "cntit", SqlConn)
            dt = ds.Tables("cntit")
            If dt.Rows.Count = 0 OrElse CInt(dt.Rows(0).Item("cntit")) = 0 Then
                Conn.CloseConnection(SqlConn)
                MsgBox("Copy Detail Error !!!! ")
                Exit Sub
            End If

            ' INSERT ... SELECT copies the source row column for column, replacing only RefNo,
            ' ItemNo, InvItem, Status, LastUpdate and LastUser. The INSERT column list and the
            ' SELECT list must keep the same order and count.
            sInsertD = "INSERT INTO [dbo].[tblResGoodsDetail]([RefNo],[ItemNo],[InvNo],[InvDate],[InvItem],[DeclarItem],[DescTH],[DescEN],[DGDescTH],[DGDescEN],[BrandName]"
            sInsertD = sInsertD + " ,[DGGoodsInform],[Characteristic],[TariffCode],[StatisticalCode],[RestrictedGoodsCode],[Qty],[QtyUnit],[NetWt],[NetWtUnit],[PackNo],[PackUnit]"
            sInsertD = sInsertD + " ,[Origin],[Purchase],[InvAmtForeign],[Currency],[ExchangeRate],[InvAmtBaht],[GLocationCode],[GLocationName],[Address],[District],[SubProvince]"
            sInsertD = sInsertD + " ,[Province],[Postcode],[Tel],[Fax],[Manufacture],[Remark],[CertificateAnalysis],[Status],[LastUpdate],[LastUser],[GOVCode],[ProductID])"


            sInsertD = sInsertD + " Select '" & sRefNoSql & "'," & strIT & ",[InvNo],[InvDate]," & strITInv & ",[DeclarItem],[DescTH],[DescEN],[DGDescTH],[DGDescEN],[BrandName]"
            sInsertD = sInsertD + " ,[DGGoodsInform],[Characteristic],[TariffCode],[StatisticalCode],[RestrictedGoodsCode],[Qty],[QtyUnit],[NetWt],[NetWtUnit],[PackNo],[PackUnit]"
            sInsertD = sInsertD + " ,[Origin],[Purchase],[InvAmtForeign],[Currency],[ExchangeRate],[InvAmtBaht],[GLocationCode],[GLocationName],[Address],[District],[SubProvince]"
            ' The copy is given status 'N', stamped with the database server's current time
            ' through getdate(), and attributed to sLoginUser with its quotes doubled.
            sInsertD = sInsertD + " ,[Province],[Postcode],[Tel],[Fax],[Manufacture],[Remark],[CertificateAnalysis],'N',getdate(),'" & Replace(sLoginUser, "'", "''") & "',[GOVCode],[ProductID]"
            sInsertD = sInsertD + " from tblResGoodsDetail Where RefNo = '" & sRefNoSql & "' and ItemNo = " & sItemNoSql
            bCheck = Conn.Update_Insert_Delete_Data(sInsertD, SqlConn)

            ' Authority rows are copied only after the detail insert reports success. Each copied
            ' row keeps its LicenseIssue and LicenseNo but takes the new item number.
            If bCheck = True Then
                sInsertA = "Insert INTO tblResGoodsAuthority(RefNo,ItemNo,LicenseIssue,LicenseNo) "
                sInsertA = sInsertA + " Select '" & sRefNoSql & "'," & strIT & ",LicenseIssue,LicenseNo "
                sInsertA = sInsertA + " from tblResGoodsAuthority Where RefNo = '" & sRefNoSql & "' and ItemNo = " & sItemNoSql

                bCheck = Conn.Update_Insert_Delete_Data(sInsertA, SqlConn)
            End If

            ' The trimmed agency code chooses the extra table. "FDA" copies lot and measurement
            ' rows from tblResGoodsProductDetail, "OAEP" copies material rows from
            ' tblResGoodsSource, and any other code copies nothing further.
            If bCheck = True Then
                If Trim(cbGov.Text) = "FDA" Then
                    sInsertP = "Insert INTO tblResGoodsProductDetail(RefNo,ItemNo,LotNo,ManufactureDate,ExpiryDate,Measurement,MeasurementUnit,Qty,QtyUnit,seqSort,NoLot) "
                    sInsertP = sInsertP + " Select '" & sRefNoSql & "'," & strIT & ",LotNo,ManufactureDate,ExpiryDate,Measurement,MeasurementUnit,Qty,QtyUnit,seqSort,NoLot "
                    sInsertP = sInsertP + " from tblResGoodsProductDetail Where RefNo = '" & sRefNoSql & "' and ItemNo = " & sItemNoSql

                    bCheck = Conn.Update_Insert_Delete_Data(sInsertP, SqlConn)
                ElseIf Trim(cbGov.Text) = "OAEP" Then
                    sInsertP = "Insert INTO tblResGoodsSource(RefNo,ItemNo,LicenseNo,SourceRefno,MaterialName,Qty,Unit,Amt) "
                    sInsertP = sInsertP + " Select '" & sRefNoSql & "'," & strIT & ",LicenseNo,SourceRefno,MaterialName,Qty,Unit,Amt"
                    sInsertP = sInsertP + " from tblResGoodsSource Where RefNo = '" & sRefNoSql & "' and ItemNo = " & sItemNoSql
                    bCheck = Conn.Update_Insert_Delete_Data(sInsertP, SqlConn)

                End If
            End If
            ' After the connection is closed, sReferenceNo is set to this reference and the grid
            ' is refreshed. goItemno then receives the new item number, and lvInvDet_Click is
            ' called directly with this handler's sender and arguments.
            Conn.CloseConnection(SqlConn)

            sReferenceNo = sRefNo
            setGrid_Detail()
            goItemno(strIT)
            lvInvDet_Click(sender, e)
            MsgBox("Copy Detail To Item No. : " + strIT + " Completed")
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MsgBox("Copy Detail Error !!!! ")
            Exit Sub
        End Try

    End Sub

    Private Sub txADischarge_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txADischarge.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txARelease_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txARelease.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txbase_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txbase_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txBrand_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txBrand_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txCertificateAnalysis_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txCertificateAnalysis_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    ''' <summary>
    ''' Marks the Enter character as handled so it is not typed into the box. The KeyUp handler then
    ''' moves focus on, so Enter acts as Tab instead of adding a line break.
    ''' </summary>
    Private Sub txCharacteristic_Inv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txCharacteristic_Inv.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            e.Handled = True
        End If
    End Sub

    Private Sub txCharacteristic_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txCharacteristic_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txComBranch_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txComBranch.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txComName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txComName.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txCtrlOfficeCode_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txCtrlOfficeCode.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txDeclarItem_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txDeclarItem_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txDestinationCountry_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txDestinationCountry.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txDGGoodsEN_Inv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txDGGoodsEN_Inv.KeyDown

    End Sub

    ''' <summary>
    ''' Same Enter suppression as txCharacteristic_Inv; together with the KeyUp handler below, Enter
    ''' leaves the field instead of entering a character.
    ''' </summary>
    Private Sub txDGGoodsEN_Inv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txDGGoodsEN_Inv.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            e.Handled = True
        End If
    End Sub

    Private Sub txDGGoodsEN_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txDGGoodsEN_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txDGGoodsINform_Inv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txDGGoodsINform_Inv.KeyDown

    End Sub

    ''' <summary>
    ''' Swallows Enter so the next KeyUp can move focus without leaving a line break in the text.
    ''' </summary>
    Private Sub txDGGoodsINform_Inv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txDGGoodsINform_Inv.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            e.Handled = True
        End If
    End Sub

    Private Sub txDGGoodsINform_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txDGGoodsINform_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txDGGoodsTH_Inv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txDGGoodsTH_Inv.KeyDown

    End Sub

    ''' <summary>
    ''' Enter is handled here for the same reason as in the other DG goods boxes.
    ''' </summary>
    Private Sub txDGGoodsTH_Inv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txDGGoodsTH_Inv.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            e.Handled = True
        End If
    End Sub

    Private Sub txDGGoodsTH_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txDGGoodsTH_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txDischarge_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txDischarge.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txGov_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txGov.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txInformId_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txInformId.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txInvItem_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txInvItem_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txInvNo_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txInvNo_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txInvoicedate_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txInvoicedate.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txInvoiceNo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txInvoiceNo.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txItemNo_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txItemNo_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txLicenseNo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txLicenseNo.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txLicenseType_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txLicenseType.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txLoading_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txLoading.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txLocationName_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txLocationName_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txLocattionCode_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txLocattionCode_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txManufacture_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txManufacture_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txOriginCountry_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txOriginCountry_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txPackage_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPackage_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txPD_cnt_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPD_cnt.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txPermit_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPermit.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txPermitDate_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPermitDate.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txPermitEXDate_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPermitEXDate.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txPurchaseCountry_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPurchaseCountry.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txPurchaseCountry_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPurchaseCountry_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txRate_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txRate_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    ''' <summary>
    ''' Enter in the reference field only moves focus. Nothing is loaded, imported or copied from
    ''' here; btImport and btDCopy read txRefNo when they are clicked.
    ''' </summary>
    Private Sub txRefNo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txRefNo.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txReqFactName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txReqFactName.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    ''' <summary>
    ''' Suppresses the typed Enter in the remark box; the paired KeyUp handler turns it into a move
    ''' to the next field.
    ''' </summary>
    Private Sub txRemark_Inv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txRemark_Inv.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            e.Handled = True
        End If
    End Sub

    Private Sub txRemark_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txRemark_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txResGoods_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txResGoods_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txSD_cnt_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txSD_cnt.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txSenderRegistrationID_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txSenderRegistrationID.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txStatCode_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txStatCode_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txStatus_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txStatus.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    ''' <summary>
    ''' txStatus and txStatus_Inv are separate controls, each with its own handler. A new field
    ''' needs its own Handles clause to get this Enter-to-Tab behaviour.
    ''' </summary>
    Private Sub txStatus_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txStatus_Inv.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

End Class
