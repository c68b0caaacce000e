' Turns the invoice selected on the main screen into a restricted-goods permit request for the
' agency chosen in cbGOV_inv. It copies invoice header, item, license and measurement data into
' the tblResGoods tables under one reference number. btProcess_Click reads the company
' configuration to build the next reference from the carrier code and running counter. It then
' either creates a new control row with its item rows or, when a control row already exists for
' the invoice and agency, rebuilds the item rows under that existing reference. All SQL goes
' through Conn on the shared SqlConn, which the handler opens and closes itself, and ToSqlNumber
' turns culture-formatted screen numbers into invariant text for the statements.
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.Office.Interop
Imports System.Globalization


Partial Public Class mainscreen
    Inherits System.Windows.Forms.Form

    Private Sub btProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btProcess.Click
        Dim carrier_gid, strsql, xroute, carrier, REFX, InformName, UserID, xval, xtax, xbranch, XMLUserID, xitem, REF As String
        Dim numrec As Integer
        Dim chk As Boolean
        ' The agency must be chosen first because it selects the FDA branch of the header insert,
        ' filters tblGOVTax, is stored as GOVCode on the inserted rows and is appended to Act_TO.
        If cbGOV_inv.Text = "" Then
            MsgBox("Please Choose Goverment To Process !!!")
            Exit Sub
        End If
        ' Only the first selected invoice row is processed, even when several rows are selected.
        If lsEXHeader.SelectedItems.Count > 0 Then

            strsql = ""
            chk = False

            ' Columns 2, 4 and 5 of the selected header row supply the value matched as INVNO, the
            ' company tax number and the branch used by every lookup below.
            xval = lsEXHeader.SelectedItems(0).SubItems(2).Text
            xtax = lsEXHeader.SelectedItems(0).SubItems(4).Text
            xbranch = lsEXHeader.SelectedItems(0).SubItems(5).Text
            REF = ""
            UserID = ""
            XMLUserID = ""
            carrier = ""
            InformName = ""
            ' Pre_carrier is not declared in this handler, so it is reset here; otherwise a
            ' configuration miss would reuse the carrier code from an earlier click.
            Pre_carrier = ""
            GetImport(xval)
            SqlConn = Conn.OpenConnection("")

            ' Reads the active configuration row for this tax number and branch. If several rows
            ' match, the For Each leaves the last row's counter, carrier code and XMLUserID in
            ' place.
            strsql = "Select * from tblConfig where active = '1' and TaxNo = '" & Replace(Trim(xtax), "'", "''") & "' and Branch = '" & Replace(Trim(FullZero(xbranch, 6)), "'", "''") & "'"

            sSQLrec = Conn.SelectDataset(strsql, "tblRunning", SqlConn)

            dt = sSQLrec.Tables("tblRunning")

            For Each dr In dt.Rows
                Pre_Running = dr("PreArrivalRunning").ToString
                Pre_carrier = dr("CarrierCode").ToString
                XMLUserID = dr("XMLUserID").ToString

            Next


            ' An empty carrier code means that no active configuration row was found, or that the
            ' row had no carrier code. No reference can be built, so the handler stops before
            ' writing anything.
            If Trim(Pre_carrier) = "" Then

                MsgBox("ไม่พบ Mailbox ในการสร้าง Reference ตาม Company Tax : " & Trim(xtax) & " และ Branch : " & Trim(FullZero(xbranch, 6)) & " กรุณาตรวจสอบ System Configuration")
                Conn.CloseConnection(SqlConn)
                Exit Sub
            End If


            ' The counter is advanced in memory only. tblConfig is updated further down, and only
            ' when the inserts reported success, so a failed run leaves the stored counter
            ' unchanged. For example, a stored counter of 41 gives a reference built from the
            ' carrier code and FullZeroRunning(42).
            Pre_Running = Pre_Running + 1

            REF = Pre_carrier & FullZeroRunning(Pre_Running)

            ' This second read has no active filter, so AttorIDCard comes from the last
            ' configuration row for the tax number and branch, active or not. When there are no
            ' rows, UserID stays empty and is inserted empty.
            strsql = "Select * from tblConfig where TaxNo = '" & Replace(xtax, "'", "''") & "' and Branch = '" & Replace(Trim(FullZero(xbranch, 6)), "'", "''") & "'"

            sSQLrec = Conn.SelectDataset(strsql, "tblCustomer", SqlConn)

            dt = sSQLrec.Tables("tblCustomer")

            For Each dr In dt.Rows
                UserID = dr("AttorIDCard").ToString
            Next


            ' Any person flagged with FlagInform = 'Y' can supply the informant. When several are
            ' flagged, the last row read wins; when none is flagged, InformIDCard and InformName
            ' are inserted empty.
            modGParam.strsql = " Select PersonalID,PersonalName from tblPersonal Where FlagInform = 'Y'"
            sSQLrec = Conn.SelectDataset(modGParam.strsql, "tblPersonal", SqlConn)
            dt = sSQLrec.Tables("tblPersonal")

            For Each dr In dt.Rows

                InformName = dr("PersonalName").ToString
                carrier = dr("PersonalID").ToString
            Next

            Try

                carrier_gid = ""

                ' Check Status = N
                numrec = Conn.SelectData("Select * from tblResGoodsControl where INVNO = '" & Replace(xval, "'", "''") & "' and GOVCode = '" & Replace(cbGOV_inv.Text, "'", "''") & "'", "tblCheck", SqlConn)

                REFX = ""

                ' numrec and this dataset use the same invoice-and-agency filter. A numrec of zero
                ' or less takes the create path; otherwise the first row of dtb supplies the
                ' existing RefNo and Status.
                Dim Ds As New DataSet
                Dim dtb As New DataTable
                Ds = Conn.SelectDataset("Select * from tblResGoodsControl where INVNO = '" & Replace(xval, "'", "''") & "' and GOVCode = '" & Replace(cbGOV_inv.Text, "'", "''") & "'", "tblref", SqlConn)
                dtb = Ds.Tables("tblref")

                ' Create path. The header is copied from tblINV_HDR with INSERT ... SELECT.
                ' ArrivalDate and DepartureDate both take DEPAR_DATE, and Status starts as 'N'.
                If numrec <= 0 Then
                    strsql = "Insert INTO tblResGoodsControl([RefNo],[ReqFastName],[CompanyTaxNo],[CompanyBranch],[AttorIDCard],[InformIDCard],[InformName],[CompanyName],[ArrivalDate],[DepartureDate],[LicenseType],[VesselName]"
                    strsql = strsql & ",[ConsignmentCN],[DestinationCN],[DischargePort],[LoadPort],[SenderRegistrationID],[Status],[LastUser],[LastUpdate],[GOVCode],[INVNO],[INVDATE]) "

                    ' For FDA, LicenseType gets '0' and DischargePort and LoadPort are left blank.
                    ' Every other agency gets an empty LicenseType and the ports from the invoice
                    ' header.
                    If cbGOV_inv.Text = "FDA" Then
                        carrier_gid = "0"
                        strsql = strsql & " Select '" & Replace(REF, "'", "''") & "','คำขอใบแจ้งการนำเข้าส่งออกสินค้าควบคุม',COMP_TAX,'" & Replace(Trim(FullZero(xbranch, 6)), "'", "''") & "','" & Replace(UserID, "'", "''") & "','" & Replace(carrier, "'", "''") & "','" & Replace(InformName, "'", "''") & "',COMP_NAME,DEPAR_DATE,DEPAR_DATE,'" & carrier_gid & "',VES_NAME"
                        strsql = strsql & ",PUR_CO,DES_CO,'','','" & Replace(XMLUserID, "'", "''") & "','N','" & Replace(Trim(sLoginUser), "'", "''") & "','" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & Replace(cbGOV_inv.Text, "'", "''") & "',INVNO,INVDATE"
                        strsql = strsql & " from tblINV_HDR Where INVNO = '" & Replace(xval, "'", "''") & "'"

                        chk = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                    Else

                        carrier_gid = ""
                        strsql = strsql & " Select '" & Replace(REF, "'", "''") & "','คำขอใบแจ้งการนำเข้าส่งออกสินค้าควบคุม',COMP_TAX,'" & Replace(Trim(FullZero(xbranch, 6)), "'", "''") & "','" & Replace(UserID, "'", "''") & "','" & Replace(carrier, "'", "''") & "','" & Replace(InformName, "'", "''") & "',COMP_NAME,DEPAR_DATE,DEPAR_DATE,'" & carrier_gid & "',VES_NAME"

                        strsql = strsql & ",PUR_CO,DES_CO,DISC_PORT,LOAD_PORT,'" & Replace(XMLUserID, "'", "''") & "','N','" & Replace(Trim(sLoginUser), "'", "''") & "','" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & Replace(cbGOV_inv.Text, "'", "''") & "',INVNO,INVDATE"
                        strsql = strsql & " from tblINV_HDR Where INVNO = '" & Replace(xval, "'", "''") & "'"

                        chk = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                    End If

                    ' Item rows are added only after the header insert succeeds. Sq counts only
                    ' checked list items, so ItemNo runs without gaps; for example, checking list
                    ' items 0, 2 and 5 gives ItemNo 1, 2 and 3. The same ItemNo keys the authority
                    ' and product-detail rows.
                    If chk = True Then
                        Dim Sq As Integer = 0
                        For it As Integer = 0 To lstEXDecDetail.Items.Count - 1
                            If lstEXDecDetail.Items(it).Checked = True Then
                                Sq = Sq + 1
                                ' SubItems(2) is matched against INVITEM. SubItems(9) is stored as
                                ' ProductID and used to find licenses and measurements.
                                xitem = lstEXDecDetail.Items(it).SubItems(2).Text
                                xroute = lstEXDecDetail.Items(it).SubItems(9).Text
                                strsql = "Insert INTO tblResGoodsDetail([RefNo],[ItemNo],[InvNo],[InvDate],[InvItem],[DescTH],[DescEN],[BrandName],[TariffCode],[StatisticalCode],[Qty],[QtyUnit],[NetWt],[NetWtUnit]"
                                strsql = strsql & ",[PackNo],[PackUnit],[Origin],[Purchase],[InvAmtForeign],[Currency],[ExchangeRate],[InvAmtBaht],[Status],[LastUser],[LastUpdate],ProductID,Characteristic,GOVCode) "

                                strsql = strsql & " Select '" & Replace(REF, "'", "''") & "'," & Sq.ToString & ",INVNO,INVDATE,INVITEM,THDESC,ENDESC,BRAND,TARCL,TARST,QTY,QTYU,WEIGHT,WEIGHTU"
                                strsql = strsql & ",NUMPKG,UNITPKG,ORICTRY,PURCTY,AMTF,INVCURR,INVEXCH,AMTB,'N','" & Replace(Trim(sLoginUser), "'", "''") & "','" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & Replace(xroute, "'", "''") & "',Characteristic,'" & Replace(Trim(cbGOV_inv.Text), "'", "''") & "' "
                                ' ToSqlNumber lets the item number go in unquoted. An empty or
                                ' non-numeric item text makes Decimal.Parse throw, which lands in
                                ' the outer Catch and removes everything written under REF.
                                strsql = strsql & " from tblINV_DET Where INVNO = '" & Replace(xval, "'", "''") & "' and INVITEM = " & ToSqlNumber(xitem)

                                chk = Conn.Update_Insert_Delete_Data(strsql, SqlConn)


                                If chk = True Then
                                    Dim REPr As String = ""
                                    ' The agency's TaxID from tblGOVTax limits which invoice
                                    ' licenses are copied. With no matching agency row, REPr stays
                                    ' empty and only licenses with an empty LicenseIssue match.
                                    strsql = "Select * from tblGOVTax where SName = '" & Replace(Trim(cbGOV_inv.Text), "'", "''") & "' "
                                    sSQLrec = Conn.SelectDataset(strsql, "Gov", SqlConn)

                                    dt = sSQLrec.Tables("Gov")

                                    For Each dr In dt.Rows
                                        REPr = dr("TaxID").ToString
                                    Next


                                    strsql = "Insert INTO tblResGoodsAuthority(RefNo,ItemNo,LicenseIssue,LicenseNo) "

                                    strsql = strsql & " Select '" & Replace(REF, "'", "''") & "'," & Sq.ToString & ",LicenseIssue,LicenseNo"
                                    strsql = strsql & " from tblINV_ATH Where INVOICE = '" & Replace(xval, "'", "''") & "' and PRODUCT_ID = '" & Replace(xroute, "'", "''") & "' and LicenseIssue = '" & Replace(REPr, "'", "''") & "'"

                                    ' The chk value from this insert is overwritten by the
                                    ' product-detail insert below before anything reads it.
                                    chk = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                                    Dim ManDate As String = ""
                                    Dim vol As String = ""
                                    Dim volU As String = ""
                                    Dim qty As String = ""
                                    Dim qtyU As String = ""

                                    ' The item row just inserted is read back, so the product
                                    ' detail uses the values as stored in tblResGoodsDetail rather
                                    ' than the list view text.
                                    strsql = "Select * from tblResGoodsDetail Where RefNo = '" & Replace(REF, "'", "''") & "' and ItemNo = " & Sq.ToString
                                    sSQLrec = Conn.SelectDataset(strsql, "Detail", SqlConn)
                                    dt = sSQLrec.Tables("Detail")
                                    For Each dr In dt.Rows

                                        Try
                                            ' CDate parses InvDate in the current culture. An
                                            ' empty or unparsable value falls back to today's
                                            ' date, and both results are formatted as yyyyMMdd.
                                            ManDate = CDate(dr("InvDate").ToString).ToString("yyyyMMdd")
                                        Catch ex As Exception

                                            ManDate = Today.ToString("yyyyMMdd")
                                        End Try

                                        Dim ds2 As New DataSet
                                        Dim dt2 As New DataTable

                                        strsql = "Select * from tblMeasurement where ProductID = '" & Replace(Trim(xroute), "'", "''") & "'"
                                        ds2 = Conn.SelectDataset(strsql, "MEASure", SqlConn)
                                        dt2 = ds2.Tables("MEASure")

                                        ' A tblMeasurement row for the product supplies the
                                        ' measurement and its unit, taken from the last row if
                                        ' there are several. Without one, the item's net weight
                                        ' and weight unit are used instead.
                                        If dt2.Rows.Count > 0 Then
                                            For Each dr1 As DataRow In dt2.Rows
                                                vol = dr1("Volumn").ToString
                                                volU = dr1("VolumnUnit").ToString
                                            Next
                                        Else
                                            vol = dr("NetWt").ToString
                                            volU = dr("NetWtUnit").ToString
                                        End If

                                        qty = dr("Qty").ToString
                                        qtyU = dr("QtyUnit").ToString

                                    Next
                                    ' An empty quantity or measurement becomes 0 so that
                                    ' ToSqlNumber has something to parse. This also covers a
                                    ' read-back that found no row.
                                    If qty = "" Then
                                        qty = "0"
                                    End If

                                    If vol = "" Then
                                        vol = "0"
                                    End If

                                    ' Each item gets exactly one lot row: lot 'N/A', a manufacture
                                    ' date taken from the invoice date, a fixed expiry in the same
                                    ' yyyyMMdd form, seqSort 1 and NoLot 'Y'.
                                    strsql = "Insert INTO tblResGoodsProductDetail(RefNo,ItemNo,LotNo,ManufactureDate,ExpiryDate,Measurement,MeasurementUnit,Qty,QtyUnit,seqSort,NoLot) "
                                    strsql = strsql & "Values('" & Replace(REF, "'", "''") & "'," & Sq.ToString & ",'N/A','" & ManDate & "','99991231'," & ToSqlNumber(vol) & ",'" & Replace(volU, "'", "''") & "'," & ToSqlNumber(qty) & ",'" & Replace(qtyU, "'", "''") & "',1,'Y')"
                                    chk = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                                End If
                            End If
                        Next
                        ' chk here holds the result of the last statement run inside the loop, or
                        ' stays True from the header insert when no item is checked. A False value
                        ' raises an exception so that the Catch removes the partly written
                        ' reference.
                        If chk = False Then
                            Throw New Exception("Insert detail is not completed")
                        End If

                    End If

                    ' Only a successful create consumes the reference number and records the
                    ' agency on the invoice.
                    If chk = True Then

                        Dim upd As String

                        ' The stored counter is set to the value used in REF. The update matches
                        ' on carrier code among active rows, so every active configuration sharing
                        ' this carrier code gets the same counter.
                        upd = "Update tblConfig Set PreArrivalRunning = " & Pre_Running.ToString & " Where CarrierCode = '" & Replace(Pre_carrier, "'", "''") & "' and active = '1'"

                        Try

                            Conn.Update_Insert_Delete_Data(upd, SqlConn)

                        Catch ex As Exception
                            Dim mesx As String = "Update Running Reference ไม่สมบูรณ์ กรุณาตรวจสอบ System Configuration"
                            MessageBox.Show(mesx, "RestrictedGoodsPermit")
                            Conn.CloseConnection(SqlConn)
                        End Try

                        Dim Act_TO As String = ""
                        sSQLrec = Conn.SelectDataset("Select * from tblINV_HDR Where INVNO = '" & Replace(xval, "'", "''") & "'", "Act_TO", SqlConn)

                        dt = sSQLrec.Tables("Act_TO")

                        For Each dr In dt.Rows
                            Act_TO = dr("Act_TO").ToString
                        Next
                        ' Act_TO keeps the agencies the invoice was processed for as a
                        ' pipe-separated list. For example, an empty value becomes 'FDA', and
                        ' 'FDA' followed by an agency X becomes 'FDA|X'. The agency is appended
                        ' without checking whether it is already present.
                        If Act_TO = "" Then
                            Act_TO = cbGOV_inv.Text
                        Else
                            Act_TO = Act_TO & "|" & cbGOV_inv.Text
                        End If
                        upd = "Update tblINV_HDR Set Act_TO = '" & Replace(Act_TO, "'", "''") & "' Where INVNO = '" & Replace(xval, "'", "''") & "'"
                        Try

                            Conn.Update_Insert_Delete_Data(upd, SqlConn)

                        Catch ex As Exception
                            MsgBox(ex.ToString)
                            Conn.CloseConnection(SqlConn)
                            Exit Sub
                        End Try
                    End If


                    ' The result message follows chk as the inserts left it; the two updates above
                    ' do not change it.
                    Conn.CloseConnection(SqlConn)
                    If chk = True Then
                        MsgBox("Process Invoice To RestrictedGoodsPermit is Completed !!!!")
                    Else
                        MsgBox("Process Invoice To RestrictedGoodsPermit is Not Completed !!!!")
                    End If
                Else

                    ' add 20171226 check status reference 
                    If dtb.Rows(0).Item("Status").ToString = "A" Or dtb.Rows(0).Item("Status").ToString = "S" Then
                        ' A reference whose Status is 'A' or 'S' is left untouched. Any other
                        ' status lets the user rebuild its item rows.
                        MessageBox.Show("Invoice No : " & xval & ",Reference No : " & dtb.Rows(0).Item("RefNo").ToString & " มีสถานะเป็น Accept หรือ Send ไม่สามารถ Update ได้ ", "Warnong !!!")
                        Conn.CloseConnection(SqlConn)
                    Else
                        ' On Yes the existing RefNo is reused. The header row, the running counter
                        ' and Act_TO stay as they are, and only the three child tables are rebuilt
                        ' from the items currently checked.
                        If MessageBox.Show("หน่วยงาน : " & cbGOV_inv.Text & " Invoice No : " & xval & " ถูกนำไปทำ Reference ในการส่งข้อมูลแล้ว ต้องการเปลี่ยนแปลงข้อมูล Detail หรือไม่ [Yes/No] ?", "Warning!!!", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then

                            REFX = dtb.Rows(0).Item("RefNo").ToString
                            ' The Catch block deletes by REF only on the create path, so a
                            ' failure during this rebuild keeps this reference's header row.
                            REF = REFX

                            Dim Sq As Integer = 0
                            ' All item, authority and product-detail rows for the reference are
                            ' removed first, so the rebuild holds exactly the checked items,
                            ' numbered again from ItemNo 1.
                            strsql = "Delete From tblResGoodsDetail Where Refno = '" & Replace(REFX, "'", "''") & "'"
                            chk = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                            strsql = "Delete From tblResGoodsAuthority Where Refno = '" & Replace(REFX, "'", "''") & "'"
                            chk = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                            strsql = "Delete From tblResGoodsProductDetail Where Refno = '" & Replace(REFX, "'", "''") & "'"
                            chk = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                            ' Same per-item steps as the create path, keyed by REFX. A failed item
                            ' insert skips that item's authority and product rows, and the loop
                            ' goes on with the next checked item.
                            For it As Integer = 0 To lstEXDecDetail.Items.Count - 1
                                If lstEXDecDetail.Items(it).Checked = True Then
                                    Sq = Sq + 1
                                    xitem = lstEXDecDetail.Items(it).SubItems(2).Text
                                    xroute = lstEXDecDetail.Items(it).SubItems(9).Text
                                    strsql = "Insert INTO tblResGoodsDetail([RefNo],[ItemNo],[InvNo],[InvDate],[InvItem],[DescTH],[DescEN],[BrandName],[TariffCode],[StatisticalCode],[Qty],[QtyUnit],[NetWt],[NetWtUnit]"
                                    strsql = strsql & ",[PackNo],[PackUnit],[Origin],[Purchase],[InvAmtForeign],[Currency],[ExchangeRate],[InvAmtBaht],[Status],[LastUser],[LastUpdate],ProductID,Characteristic,GOVCode) "

                                    strsql = strsql & " Select '" & Replace(REFX, "'", "''") & "'," & Sq.ToString & ",INVNO,INVDATE,INVITEM,THDESC,ENDESC,BRAND,TARCL,TARST,QTY,QTYU,WEIGHT,WEIGHTU"
                                    strsql = strsql & ",NUMPKG,UNITPKG,ORICTRY,PURCTY,AMTF,INVCURR,INVEXCH,AMTB,'N','" & Replace(Trim(sLoginUser), "'", "''") & "','" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & Replace(xroute, "'", "''") & "',Characteristic,'" & Replace(Trim(cbGOV_inv.Text), "'", "''") & "' "
                                    strsql = strsql & " from tblINV_DET Where INVNO = '" & Replace(xval, "'", "''") & "' and INVITEM = " & ToSqlNumber(xitem)

                                    chk = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                                    If chk = True Then
                                        Dim REPr As String = ""

                                        strsql = "Select * from tblGOVTax where SName = '" & Replace(Trim(cbGOV_inv.Text), "'", "''") & "' "
                                        sSQLrec = Conn.SelectDataset(strsql, "Gov", SqlConn)

                                        dt = sSQLrec.Tables("Gov")

                                        For Each dr In dt.Rows
                                            REPr = dr("TaxID").ToString
                                        Next

                                        strsql = "Insert INTO tblResGoodsAuthority(RefNo,ItemNo,LicenseIssue,LicenseNo) "

                                        strsql = strsql & " Select '" & Replace(REFX, "'", "''") & "'," & Sq.ToString & ",LicenseIssue,LicenseNo"
                                        strsql = strsql & " from tblINV_ATH Where INVOICE = '" & Replace(xval, "'", "''") & "' and PRODUCT_ID = '" & Replace(xroute, "'", "''") & "' and LicenseIssue = '" & Replace(REPr, "'", "''") & "'"

                                        chk = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                                        Dim ManDate As String = ""
                                        Dim vol As String = ""
                                        Dim volU As String = ""
                                        Dim qty As String = ""
                                        Dim qtyU As String = ""

                                        strsql = "Select * from tblResGoodsDetail Where RefNo = '" & Replace(REFX, "'", "''") & "' and ItemNo = " & Sq.ToString
                                        sSQLrec = Conn.SelectDataset(strsql, "Detail", SqlConn)
                                        dt = sSQLrec.Tables("Detail")
                                        For Each dr In dt.Rows

                                            Try
                                                ManDate = CDate(dr("InvDate").ToString).ToString("yyyyMMdd")
                                            Catch ex As Exception

                                                ManDate = Today.ToString("yyyyMMdd")
                                            End Try

                                            Dim ds2 As New DataSet
                                            Dim dt2 As New DataTable

                                            strsql = "Select * from tblMeasurement where ProductID = '" & Replace(Trim(xroute), "'", "''") & "'"
                                            ds2 = Conn.SelectDataset(strsql, "MEASure", SqlConn)
                                            dt2 = ds2.Tables("MEASure")

                                            If dt2.Rows.Count > 0 Then
                                                For Each dr1 As DataRow In dt2.Rows
                                                    vol = dr1("Volumn").ToString
                                                    volU = dr1("VolumnUnit").ToString
                                                Next
                                            Else
                                                vol = dr("NetWt").ToString
                                                volU = dr("NetWtUnit").ToString
                                            End If

                                            qty = dr("Qty").ToString
                                            qtyU = dr("QtyUnit").ToString

                                        Next
                                        If qty = "" Then
                                            qty = "0"
                                        End If

                                        If vol = "" Then
                                            vol = "0"
                                        End If

                                        strsql = "Insert INTO tblResGoodsProductDetail(RefNo,ItemNo,LotNo,ManufactureDate,ExpiryDate,Measurement,MeasurementUnit,Qty,QtyUnit,seqSort,NoLot) "
                                        strsql = strsql & "Values('" & Replace(REFX, "'", "''") & "'," & Sq.ToString & ",'N/A','" & ManDate & "','99991231'," & ToSqlNumber(vol) & ",'" & Replace(volU, "'", "''") & "'," & ToSqlNumber(qty) & ",'" & Replace(qtyU, "'", "''") & "',1,'Y')"
                                        chk = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                                    End If
                                End If

                            Next
                            Conn.CloseConnection(SqlConn)
                            MsgBox("Process Invoice To RestrictedGoodsPermit is Completed !!!!")
                        Else
                            ' On No nothing is written, and only the connection is closed.
                            Conn.CloseConnection(SqlConn)
                        End If
                    End If
                End If


            Catch ex As Exception
                ' On an exception in the create path, all four tables are cleared for REF, the
                ' new number, which has not yet been written back to tblConfig.
                If numrec <= 0 Then
                    strsql = "Delete From tblResGoodsControl Where RefNo = '" & Replace(REF, "'", "''") & "'"
                    Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                    strsql = "Delete From tblResGoodsDetail Where RefNo = '" & Replace(REF, "'", "''") & "'"
                    Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                    strsql = "Delete From tblResGoodsAuthority Where RefNo = '" & Replace(REF, "'", "''") & "'"
                    Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                    strsql = "Delete From tblResGoodsProductDetail Where RefNo = '" & Replace(REF, "'", "''") & "'"
                    Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                End If

                MsgBox("Process Invoice To RestrictedGoodsPermit is Not Completed !!!!")
                Conn.CloseConnection(SqlConn)
            End Try

            ' Both grids are reloaded after the Try finishes on either path, newest reference and
            ' newest invoice first. The Exit Sub statements above return before this refresh.
            StrSqlControl = "Select * from tblResGoodsControl Order By RefNo desc"
            Call Setdata_byRef()

            StrSql3Control = "Select * from tblINV_HDR Order By INVNO desc"
            Call Setdata_3Party()

        Else
            MsgBox("Please Choose Invoice Before Process !!!")
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Parses text formatted for the current culture and returns it in invariant form, ready to
    ''' embed in SQL without quotes. For example, under a culture using ',' for decimals, '1.234,5'
    ''' becomes 1234.5 and is returned as '1234.5'. Under en-US, '1,234.50' returns '1234.50',
    ''' because Decimal keeps the trailing zero. Empty or non-numeric text makes Decimal.Parse throw
    ''' a FormatException, and callers here guard quantities and measurements with '0' beforehand.
    ''' </summary>
    Private Function ToSqlNumber(ByVal value As String) As String
        Dim number As Decimal = Decimal.Parse(Trim(value), NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture)
        Return number.ToString(CultureInfo.InvariantCulture)
    End Function

End Class
