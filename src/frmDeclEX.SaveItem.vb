Imports System.Data.SqlClient

Partial Public Class frmDeclEX
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves one detail line of the current reference. It checks the inputs, then copies the
    ''' invoice number and date from the header row. It rejects an invoice item already used by
    ''' another line, then inserts or updates the row in tblResGoodsDetail and writes an activity
    ''' log entry. Last, it renumbers every line's ItemNo to match the order of the grid.
    ''' </summary>
    Private Sub btSaveD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSaveD.Click
        ' A detail line needs a saved header (control) record, so an empty reference number stops
        ' the save before any database work.
        If txRefNo.Text = "" Then
            MsgBox("Please Save Control Before Save Detail !!!!")
            Exit Sub
        End If

        Dim i As Integer

        Dim sSaved As String
        Dim upd As Boolean
        Dim sSQLUpdate As String
        Dim sSQL As String

        Dim InvDate, InvNo As String
        Dim ItemNo As String
        Dim sSQLInsertHead As String
        Dim strSQL As String
        Dim itmnoindet As String
        Dim lItemNo As Integer

        ' Text for activity-log entries and for the user messages shown after a failure. ex1 and
        ' ex3 serve only as catch variables in the Try blocks below.
        Dim UpdateLog, SaveLogError, LogDesc, ActLog, InsrtActLog, UpdateLogError As String
        Dim InsrtActErr, SaveErrLog, sDeclarItem As String
        Dim ex1, ex3 As SqlException
        sSaved = ""
        sSQLInsertHead = ""
        ' upd stays False unless the insert or update call returns True. The logging, follow-up
        ' save and grid refresh run only in that case.
        upd = False
        Try
            'Open Connection 
            SqlConn = Conn.OpenConnection("")
            strSQL = ""
            ItemNo = ""


            ' The required-field checks run in order. The first blank field shows its message and
            ' leaves the method before anything is written.
            If Trim(txInvItem_Inv.Text) = "" Then
                MsgBox("Inv Item Data is Not Null")
                Exit Sub
            End If
            If Trim(txtGoodsDescriptionThai_Inv.Text) = "" Then
                MsgBox("Goods Desc.(T) is Not Null")
                Exit Sub
            End If


            If Trim(txtGoodsDescriptionEnglish_Inv.Text) = "" Then
                MsgBox("Goods Desc.(E) is Not Null")
                Exit Sub
            End If


            If Trim(txInvoiceQuantity_Inv.Text) = "" Then
                MsgBox("Qty is Not Null")
                Exit Sub
            End If
            If Trim(cbInvoiceQuantityUnit_Inv.Text) = "" Then
                MsgBox("Qty Unit is Not Null")
                Exit Sub
            End If
            If Trim(txTariff_Inv.Text) = "" Then
                MsgBox("Tariff Code is Not Null")
                Exit Sub
            End If
            If Trim(txStatCode_Inv.Text) = "" Then
                MsgBox("Statistic Code is Not Null")
                Exit Sub
            End If
            ' The FDA agency changes which fields are required. Brand, characteristic, purchase
            ' country and origin country become mandatory. Weight, package count, both amounts and
            ' the exchange rate become optional.
            If Trim(cbGov.Text) = "FDA" Then
                If Trim(txBrand_Inv.Text) = "" Then
                    MsgBox("Send To FDA : Brand Name is Not Null")
                    Exit Sub
                End If

                If Trim(txCharacteristic_Inv.Text) = "" Then
                    MsgBox("Send To FDA : Characteristic is Not Null")
                    Exit Sub
                End If
                If Trim(cbPurchaseCountry.Text) = "" Then
                    MsgBox("Send To FDA : ประเทศผู้ซื้อ is Not Null")
                    Exit Sub
                End If
                If Trim(cbOriginCountry_Inv.Text) = "" Then
                    MsgBox("Send To FDA : ประเทศต้นกำเนิด is Not Null")
                    Exit Sub
                End If

                ' These values go into the SQL unquoted as numbers, so an empty box becomes "0" to
                ' keep the statement valid. Only text that is exactly empty is replaced; text of
                ' spaces alone is left as typed.
                If txWeight_Inv.Text = "" Then txWeight_Inv.Text = "0"
                If txPackage_Inv.Text = "" Then txPackage_Inv.Text = "0"

                If txFOBBath_Inv.Text = "" Then txFOBBath_Inv.Text = "0"
                If txFOBForeign_Inv.Text = "" Then txFOBForeign_Inv.Text = "0"
                If txRate_Inv.Text = "" Then txRate_Inv.Text = "0"
            Else
                ' For any agency other than FDA, the five numeric fields must be filled in, since
                ' they are not defaulted.
                If Trim(txWeight_Inv.Text) = "" Then
                    MsgBox("Net Weigth is Not Null")
                    Exit Sub
                End If

                If Trim(txPackage_Inv.Text) = "" Then
                    MsgBox("No of Package Data is Not Null")
                    Exit Sub
                End If
                If Trim(txFOBBath_Inv.Text) = "" Then
                    MsgBox("Invoice Amount Baht Data is Not Null")
                    Exit Sub
                End If

                If Trim(txFOBForeign_Inv.Text) = "" Then
                    MsgBox("Invoice Amount Foreign Data is Not Null")
                    Exit Sub
                End If
                If Trim(txRate_Inv.Text) = "" Then
                    MsgBox("Exchange Rate Data is Not Null")
                    Exit Sub
                End If
            End If

            ' A blank declaration item turns into the bare SQL keyword null, so the column is
            ' stored as NULL. Any other value is written unquoted as a number.
            If Trim(txDeclarItem_Inv.Text) = "" Then
                sDeclarItem = "null"
            Else
                sDeclarItem = txDeclarItem_Inv.Text

            End If

            ' Reads the header for this reference. If the query returns several rows, the last
            ' row's invoice number and date win. If it returns none, both stay empty strings. The
            ' date is formatted as yyyy-MM-dd HH:mm:ss for the SQL literal and as dd/MM/yyyy for
            ' display.
            sSQL = "Select * from tblResGoodsControl Where RefNo = '" & txRefNo.Text & "'"

            InvNo = ""
            InvDate = ""
            ds = Conn.SelectDataset(sSQL, "Header", modGParam.SqlConn)
            dt = ds.Tables("Header")
            For Each dr In dt.Rows
                InvNo = Trim(dr.Item("INVNO").ToString)
                InvDate = CDate(dr.Item("INVDate").ToString).ToString("yyyy-MM-dd HH:mm:ss")
                txInvNo_Inv.Text = InvNo
                txInvoicedate.Text = CDate(dr.Item("INVDate").ToString).ToString("dd/MM/yyyy")
            Next dr

            i = 0
            itmnoindet = ""
            strSQL = "Select * from tblResGoodsDetail Where RefNo = '" & Trim(txRefNo.Text) & "' and InvItem = " & Trim(txInvItem_Inv.Text)

            Dim ds01 As New DataSet
            Dim dt01 As New DataTable
            ds01 = Conn.SelectDataset(strSQL, "DetInvItem", modGParam.SqlConn)
            dt01 = ds01.Tables("DetInvItem")
            ' With several matching rows, only the ItemNo of the last row is compared. For a new
            ' line the item-number box is empty, so any match at all rejects the save.
            If dt01.Rows.Count > 0 Then
                For Each row As Object In dt01.Rows
                    itmnoindet = row("ItemNo").ToString

                Next
                If itmnoindet <> txItemNo_Inv.Text Then

                    MessageBox.Show("Invoice Item : " & txInvItem_Inv.Text & " ซ้ำกับข้อมูลใน Item No. : " & itmnoindet & " กรุณาบันทึกใหม่", "RestrictedGoodsPermit")
                    Exit Sub
                End If
            End If


            If txItemNo_Inv.Text = "" Then
                ds = Conn.SelectDataset("Select Max(ItemNo) + 1 as max from tblResGoodsDetail Where RefNo = '" & txRefNo.Text & "'", "maxItem", modGParam.SqlConn)
                dt = ds.Tables("maxItem")
                If (dt.Rows.Count > 0) Then

                    ' With no detail rows yet, MAX returns NULL and NULL + 1 stays NULL. Its
                    ' ToString is empty, so the trimmed-empty test gives the first line number 1.
                    If IsDBNull(dt.Rows(0)("max").ToString) Or Trim(dt.Rows(0)("max").ToString) = "" Then
                        ItemNo = "1"
                    Else
                        ItemNo = dt.Rows(0)("max").ToString
                    End If
                Else
                    ItemNo = "1"
                End If


                ' The column list and the VALUES list built below must stay in the same order.
                ' Adding a column means inserting its value at the matching position.
                sSQLInsertHead = "INSERT INTO [dbo].[tblResGoodsDetail]([RefNo],[ItemNo],[InvNo],[InvDate],[InvItem],[DeclarItem],[DescTH],[DescEN],[DGDescTH],[DGDescEN],[BrandName]"
                sSQLInsertHead = sSQLInsertHead & " ,[DGGoodsInform],[Characteristic],[TariffCode],[StatisticalCode],[RestrictedGoodsCode],[Qty],[QtyUnit],[NetWt],[NetWtUnit],[PackNo],[PackUnit]"
                sSQLInsertHead = sSQLInsertHead & " ,[Origin],[Purchase],[InvAmtForeign],[Currency],[ExchangeRate],[InvAmtBaht],[GLocationCode],[GLocationName],[Address],[District],[SubProvince]"
                sSQLInsertHead = sSQLInsertHead & " ,[Province],[Postcode],[Tel],[Fax],[Manufacture],[Remark],[CertificateAnalysis],[Status],[LastUpdate],[LastUser],[ProductID],[GOVCode])"

                ' Free-text fields have each single quote doubled so the text stays inside its SQL
                ' string literal. Codes and combo-box texts are quoted without that step. InvDate
                ' is the value formatted from the header above.
                sSQLInsertHead = sSQLInsertHead & " VALUES('" & txRefNo.Text & "'," & ItemNo & ",'" & InvNo.Replace("'", "''") & "','" & InvDate & "'," & txInvItem_Inv.Text & "," & sDeclarItem & ",'" & txtGoodsDescriptionThai_Inv.Text.Replace("'", "''") & "','" & txtGoodsDescriptionEnglish_Inv.Text.Replace("'", "''") & "','" & txDGGoodsTH_Inv.Text.Replace("'", "''") & "','" & txDGGoodsEN_Inv.Text.Replace("'", "''") & "','" & txBrand_Inv.Text.Replace("'", "''") & "'"

                ' The tariff code is passed through FullZeroRunning with length 12 before storing.
                ' Quantity, weight and package count have thousands separators removed, so
                ' "1,250.50" is written as 1250.50.
                sSQLInsertHead = sSQLInsertHead & " ,'" & txDGGoodsINform_Inv.Text.Replace("'", "''") & "','" & txCharacteristic_Inv.Text.Replace("'", "''") & "','" & FullZeroRunning(txTariff_Inv.Text, 12) & "','" & txStatCode_Inv.Text & "','" & cbResGoods_Inv.Text & "'," & Replace(txInvoiceQuantity_Inv.Text, ",", "") & ",'" & cbInvoiceQuantityUnit_Inv.Text & "'," & Replace(txWeight_Inv.Text, ",", "") & ",'" & cbWeightUnit.Text & "'," & Replace(txPackage_Inv.Text, ",", "") & ",'" & cbPackageUnit_Inv.Text & "'"
                ' Both invoice amounts lose their commas in the same way, while the exchange rate
                ' is written exactly as typed.
                sSQLInsertHead = sSQLInsertHead & ",'" & cbOriginCountry_Inv.Text & "','" & cbPurchaseCountry_Inv.Text & "'," & Replace(txFOBForeign_Inv.Text, ",", "") & ",'" & cbCurr_Inv.Text & "'," & txRate_Inv.Text & "," & Replace(txFOBBath_Inv.Text, ",", "") & ",'" & txLocattionCode_Inv.Text & "','" & txLocationName_Inv.Text.Replace("'", "''") & "','" & txt_address.Text.Replace("'", "''") & "',"
                sSQLInsertHead = sSQLInsertHead & "'" & txt_district.Text.Replace("'", "''") & "','" & txt_subprovince.Text.Replace("'", "''") & "'"
                ' A new line starts with Status 'N'. It gets the server time from getdate() and
                ' the login user as LastUser.
                sSQLInsertHead = sSQLInsertHead & ",'" & txt_province.Text.Replace("'", "''") & "','" & txt_postcode.Text.Replace("'", "''") & "','" & txt_Tel.Text.Replace("'", "''") & "','" & txt_Fax.Text.Replace("'", "''") & "','" & txManufacture_Inv.Text.Replace("'", "''") & "','" & txRemark_Inv.Text.Replace("'", "''") & "','" & txCertificateAnalysis_Inv.Text.Replace("'", "''") & "','N',getdate(),'" & sLoginUser & "','" & cbProduct.Text.Replace("'", "''") & "','" & cbGov.Text & "')"

                ' A SqlException from the insert is caught here rather than by the outer handler.
                ' The upper-cased server message is matched against substrings to pick a Thai user
                ' message: duplicate key, NULL into a required column, truncated data, or the
                ' generic text. Execution then continues to the renumbering below, with upd still
                ' False.
                Try
                    upd = Conn.Update_Insert_Delete_Data(sSQLInsertHead, SqlConn)
                Catch ex As SqlException
                    SaveLogError = ""
                    If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        SaveLogError = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    Else
                        If InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                            SaveLogError = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                        Else
                            If InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                                SaveLogError = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                            Else
                                SaveLogError = "Other Error is Not Save"
                            End If
                        End If
                    End If
                    UpdateLogError = "Update Failed : " & SaveLogError
                    InsrtActErr = "Insert Into tblActivityLog(REFNO, INDICATOR, ITEM, DESCRIPT, USERNAME, LSTUpdate) "
                    InsrtActErr = InsrtActErr & "values('" & txRefNo.Text & "','DET','" & ItemNo & "','" & UpdateLogError & "','" & sUserName & "',getdate())"
                    ' Failure to write the error entry to the activity log is swallowed, so the
                    ' user still sees the mapped message.
                    Try
                        Conn.Update_Insert_Delete_Data(InsrtActErr, SqlConn)
                    Catch
                    End Try
                    MessageBox.Show(SaveLogError, "RestrictedGoodsPermit")
                End Try

                ' On success the new number goes into the item-number box, so the next save of
                ' this line takes the update branch instead of inserting again.
                If upd = True Then
                    UpdateLog = "Insert Detail"
                    InsrtActLog = "Insert Into tblActivityLog(REFNO, INDICATOR, ITEM, DESCRIPT, USERNAME, LSTUpdate) "
                    InsrtActLog = InsrtActLog & "values('" & txRefNo.Text & "','DET','" & ItemNo & "','" & UpdateLog & "','" & sUserName & "',getdate())"
                    Try
                        Conn.Update_Insert_Delete_Data(InsrtActLog, SqlConn)
                    Catch ex1
                    End Try
                    txItemNo_Inv.Text = ItemNo
                    ' Users whose role is not "N" also run the btn_saveDetail_Click handler, but
                    ' only when both the issue and licence fields are filled. VB's And evaluates
                    ' both comparisons.
                    If sRole <> "N" Then
                        If txIssue.Text <> "" And txLicenseNo.Text <> "" Then
                            btn_saveDetail_Click(sender, e)
                        End If
                    End If
                    setGrid_Detail()
                End If
            Else
                ' The update rewrites the same fields as the insert, plus LastUpdate, LastUser,
                ' ProductID and GOVCode. RefNo, ItemNo, InvNo, InvDate and Status are left as
                ' stored. The row is found by reference and the item number in the box.
                sSQLUpdate = "UPDATE [dbo].[tblResGoodsDetail] Set [InvItem] = " & txInvItem_Inv.Text & ",[DeclarItem] = " & sDeclarItem & ",[DescTH] = '" & txtGoodsDescriptionThai_Inv.Text.Replace("'", "''") & "',[DescEN] = '" & txtGoodsDescriptionEnglish_Inv.Text.Replace("'", "''") & "',[DGDescTH] = '" & txDGGoodsTH_Inv.Text.Replace("'", "''") & "',[DGDescEN] = '" & txDGGoodsEN_Inv.Text.Replace("'", "''") & "',[BrandName] = '" & txBrand_Inv.Text.Replace("'", "''") & "'"

                sSQLUpdate = sSQLUpdate & " ,[DGGoodsInform] = '" & txDGGoodsINform_Inv.Text.Replace("'", "''") & "',[Characteristic] = '" & txCharacteristic_Inv.Text.Replace("'", "''") & "',[TariffCode] = '" & FullZeroRunning(txTariff_Inv.Text, 12) & "',[StatisticalCode] = '" & txStatCode_Inv.Text & "',[RestrictedGoodsCode] = '" & cbResGoods_Inv.Text & "',[Qty] = " & Replace(txInvoiceQuantity_Inv.Text, ",", "") & ",[QtyUnit] = '" & cbInvoiceQuantityUnit_Inv.Text & "',[NetWt] = " & Replace(txWeight_Inv.Text, ",", "") & ",[NetWtUnit] = '" & cbWeightUnit.Text & "',[PackNo] = " & Replace(txPackage_Inv.Text, ",", "") & ",[PackUnit] = '" & cbPackageUnit_Inv.Text & "'"
                sSQLUpdate = sSQLUpdate & " ,[Origin] = '" & cbOriginCountry_Inv.Text & "',[Purchase] = '" & cbPurchaseCountry_Inv.Text & "',[InvAmtForeign] = " & Replace(txFOBForeign_Inv.Text, ",", "") & ",[Currency]  = '" & cbCurr_Inv.Text & "',[ExchangeRate] = " & txRate_Inv.Text & ",[InvAmtBaht]  = " & Replace(txFOBBath_Inv.Text, ",", "") & ",[GLocationCode] = '" & txLocattionCode_Inv.Text & "',[GLocationName] = '" & txLocationName_Inv.Text.Replace("'", "''") & "',[Address] = '" & txt_address.Text.Replace("'", "''") & "',[District] = '" & txt_district.Text.Replace("'", "''") & "',[SubProvince] = '" & txt_subprovince.Text.Replace("'", "''") & "'"
                sSQLUpdate = sSQLUpdate & " ,[Province] = '" & txt_province.Text.Replace("'", "''") & "',[Postcode] = '" & txt_postcode.Text.Replace("'", "''") & "',[Tel] = '" & txt_Tel.Text.Replace("'", "''") & "',[Fax]  = '" & txt_Fax.Text.Replace("'", "''") & "',[Manufacture] = '" & txManufacture_Inv.Text.Replace("'", "''") & "',[Remark] = '" & txRemark_Inv.Text.Replace("'", "''") & "',[CertificateAnalysis] = '" & txCertificateAnalysis_Inv.Text.Replace("'", "''") & "',[LastUpdate] = getdate(),[LastUser] = '" & sLoginUser & "' , [ProductID] = '" & cbProduct.Text.Replace("'", "''") & "' ,[GOVCode] = '" & cbGov.Text & "'"
                sSQLUpdate = sSQLUpdate & " Where Refno = '" & txRefNo.Text & "' and ItemNo = " & txItemNo_Inv.Text

                ' Insert and update failures map to the same messages. The logged text gets the
                ' "Update Failed : " prefix, and the log's ITEM column uses the number currently
                ' in the box.
                Try
                    upd = Conn.Update_Insert_Delete_Data(sSQLUpdate, SqlConn)
                Catch ex3
                    UpdateLogError = ""
                    If InStr(UCase(ex3.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        UpdateLogError = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    Else
                        If InStr(UCase(ex3.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                            UpdateLogError = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                        Else
                            If InStr(UCase(ex3.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                                UpdateLogError = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                            Else
                                UpdateLogError = "Other Error is Not Save"
                            End If
                        End If
                    End If
                    LogDesc = "Update Failed : " & UpdateLogError
                    InsrtActErr = "Insert Into tblActivityLog(REFNO, INDICATOR, ITEM, DESCRIPT, USERNAME, LSTUpdate) "
                    InsrtActErr = InsrtActErr & "values('" & txRefNo.Text & "','DET','" & txItemNo_Inv.Text & "','" & LogDesc & "','" & sUserName & "',getdate())"
                    Try
                        Conn.Update_Insert_Delete_Data(InsrtActErr, SqlConn)
                    Catch
                    End Try
                    MessageBox.Show(UpdateLogError, "RestrictedGoodsPermit")
                End Try
                ' This is the same follow-up as after an insert: log "Update Detail", run the
                ' optional second save, and reload the grid.
                If upd = True Then
                    UpdateLog = "Update Detail"
                    ActLog = "Insert Into tblActivityLog(REFNO, INDICATOR, ITEM, DESCRIPT, USERNAME, LSTUpdate) "
                    ActLog = ActLog & "values('" & txRefNo.Text & "','DET','" & txItemNo_Inv.Text & "','" & UpdateLog & "','" & sUserName & "',getdate())"
                    Try
                        Conn.Update_Insert_Delete_Data(ActLog, SqlConn)
                    Catch ex1
                    End Try
                    If sRole <> "N" Then
                        If txIssue.Text <> "" And txLicenseNo.Text <> "" Then
                            btn_saveDetail_Click(sender, e)
                        End If
                    End If
                    setGrid_Detail()
                End If
            End If

            strSQL = ""

            ' SqlConn is assigned again from OpenConnection before the renumbering statements run.
            SqlConn = Conn.OpenConnection("")
            For i = 0 To lvInvDet.Items.Count - 1
                lItemNo = i + 1
                strSQL = "Update tblResGoodsDetail Set ItemNo = " & lItemNo.ToString & " Where Refno = '" & txRefNo.Text & "' and ItemNo = '" & lvInvDet.Items(i).SubItems(2).Text & "'"
                Conn.Update_Insert_Delete_Data(strSQL, SqlConn)
            Next

            ' The grid is reloaded to show the new numbers. goItemno then receives the number
            ' still held in the item-number box.
            setGrid_Detail()
            goItemno(txItemNo_Inv.Text)
            MsgBox("Save Detail Completed")
            Conn.CloseConnection(SqlConn)
            Exit Sub
        Catch ex As SqlClient.SqlException
            SaveErrLog = ""
            If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                SaveErrLog = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
            Else
                If InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                    SaveErrLog = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                Else
                    If InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                        SaveErrLog = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        SaveErrLog = "Other Error is Not Save"
                    End If
                End If
            End If
            MessageBox.Show(SaveErrLog, "RestrictedGoodsPermit")
            Conn.CloseConnection(SqlConn)
            Exit Sub
        End Try

    End Sub

End Class
