' Saves the header of a restricted-goods declaration from the form's fields to the database when
' the save button is clicked. Validation runs first, and each failed check returns before any
' connection is opened. When no reference number exists yet, it reads a running counter and
' carrier code from tblConfig, builds a new reference, inserts the control row, logs the activity,
' writes the incremented counter back and copies the invoice data onto the detail rows. When a
' reference already exists, it updates that row instead and also sets manufacture dates on
' lot-less product rows. Both paths share one connection and finish by calling Setdata_byRef.
Imports System.Data.SqlClient
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices

Partial Public Class frmDeclEX
    Inherits System.Windows.Forms.Form

#Region "Button"

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure: a message is shown, focus moves
    ''' to the offending control, and the handler returns with nothing written.
    ''' </summary>
    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        Dim sSQLUpdate As String
        Dim Pre_SQL As String, New_reference As String, New_InvNo_log As String, msg As String
        Dim strxlm As String = ""
        Dim sReference As String = ""
        Dim sNewRefence As String = ""
        Dim ret As Boolean = False


        If Trim(cbLicenseType.Text) = "" Then
            MsgBox("Please Input License Type Before Save !!!!")
            cbLicenseType.Select()
            Return
        End If
        If Trim(txInvoiceNo.Text) = "" Then
            MsgBox("Please Input Invoice No. Before Save !!!!")
            txInvoiceNo.Select()
            Return
        End If
        If Trim(dtpInvoiceDate.Text) = "" Then
            MsgBox("Please Input Invoice Date. Before Save !!!!")
            dtpInvoiceDate.Select()
            Return
        End If

        ' An arrival date is not required, so an empty one only clears the text. The insert and
        ' update below still write whatever dtpArrival.Value holds.
        If Trim(dtpArrival.Text) = "" Then
            dtpArrival.Text = ""
        End If
        If Trim(cbPurchaseCountry.Text) = "" Then
            MsgBox("Please Input ประเทศต้นทางบรรทุก Before Save !!!!")
            cbPurchaseCountry.Select()
            Return
        End If

        If Trim(txInformId.Text) = "" Then
            MsgBox("Please Input Informant ID Card Before Save !!!!")
            txInformId.Select()
            Return
        End If
        If Trim(txInformName.Text) = "" Then
            MsgBox("Please Input Informant Name Before Save !!!!")
            txInformName.Select()
            Return
        End If
        ' The attorney ID card is optional, but when given it must match the informant ID card
        ' after trimming. For example, " 123" and "123" pass, while "123" and "124" are rejected.
        If Trim(txAttorneyIDCard.Text) <> "" Then
            If Trim(txAttorneyIDCard.Text) <> Trim(txInformId.Text) Then
                MsgBox("กรณีป้อนค่า Attorney ID Card จะต้องเท่ากับ Informant ID Card กรุณาแก้ไข !!!!")
                txAttorneyIDCard.Select()
                Return
            End If
        End If

        ' These extra required fields apply only when the agency is FDA. The loading place is
        ' further required only for license type "1", and other agencies skip all three checks.
        If Trim(cbGov.Text) = "FDA" Then
            If Trim(txReqFactName.Text) = "" Then
                MsgBox("Send To 'FDA' Please Input Request Fact Name Before Save !!!!")
                txReqFactName.Select()
                Return
            End If
            If Trim(cbDestinationCountry.Text) = "" Then
                MsgBox("Send To 'FDA' Please Input ประเทศปลายทาง Before Save !!!!")
                cbDestinationCountry.Select()
                Return
            End If
            If Trim(cbLicenseType.Text) = "1" Then
                If Trim(cbLoading.Text) = "" Then
                    MsgBox("Send To 'FDA' Please Input สถานที่ส่งออก Before Save !!!!")
                    cbLoading.Select()
                    Return
                End If
            End If
        Else
        End If


        Try

            ' This one connection serves every query below. The early exits and the SqlException
            ' handler each close it through Conn.CloseConnection before leaving.
            SqlConn = Conn.OpenConnection("")

            ' An empty reference number marks a new declaration. Any other value updates the
            ' existing tblResGoodsControl row with that RefNo.
            If txRefNo.Text = "" Then

                New_reference = ""
                ' When the attorney box is blank, config rows with a null AttorIDCard also match.
                ' When it is filled, only rows with exactly that AttorIDCard match.
                If Trim(txAttorneyIDCard.Text) = "" Then
                    sSQLUpdate = "Select * from tblConfig where active = '1' and TaxNo = '" & Trim(txComTax.Text).Replace("'", "''") & "' and Branch = '" & Trim(txComBranch.Text).Replace("'", "''") & "' and (AttorIDCard = '" & Trim(txAttorneyIDCard.Text).Replace("'", "''") & "'  or AttorIDCard is null )"
                Else
                    sSQLUpdate = "Select * from tblConfig where active = '1' and TaxNo = '" & Trim(txComTax.Text).Replace("'", "''") & "' and Branch = '" & Trim(txComBranch.Text).Replace("'", "''") & "' and AttorIDCard = '" & Trim(txAttorneyIDCard.Text).Replace("'", "''") & "'"
                End If
                sSQLrec = Conn.SelectDataset(sSQLUpdate, "tblRunning", SqlConn)
                dt = sSQLrec.Tables("tblRunning")
                ' When several configuration rows match, the values from the last row win. When
                ' none match, Pre_Running and Pre_carrier stay cleared, so nothing from an earlier
                ' save on this form is reused.
                Pre_Running = 0
                Pre_carrier = ""
                For Each dr In dt.Rows
                    Pre_Running = dr.Item("PreArrivalRunning").ToString()
                    Pre_carrier = dr.Item("CarrierCode").ToString()

                    strxlm = dr.Item("XMLUserID").ToString()

                Next

                ' An empty carrier code means no usable configuration row matched, so no reference
                ' can be built. The save stops before anything is written.
                If Trim(Pre_carrier) = "" Then
                    MsgBox("ไม่พบ Mailbox ในการสร้าง Reference ตาม Company Tax : " & Trim(txComTax.Text) & " และ Branch : " & Trim(txComBranch.Text) & " กรุณาตรวจสอบ System Configuration")
                    Conn.CloseConnection(SqlConn)
                    Exit Sub
                End If

                ' The stored counter is advanced and appended to the carrier code. For example,
                ' with PreArrivalRunning 41 the new reference is the carrier code followed by
                ' FullZeroRunning(42, 0).
                Pre_Running = Pre_Running + 1
                New_reference = Pre_carrier & FullZeroRunning(Pre_Running, 0)


                ' If the matching config row has no XMLUserID, the sender registration ID typed on
                ' the form is stored instead.
                If strxlm = "" Then
                    strxlm = txSenderRegistrationID.Text

                End If


                ' The column list and the VALUES list are built in the same order across these
                ' lines, so adding a column means editing both in step. Each form value has its
                ' single quotes doubled before concatenation. Status starts as 'N', LastUpdate
                ' takes the server clock through getdate(), and dates are written as yyyy-MM-dd
                ' HH:mm:ss.
                Pre_SQL = "INSERT INTO [dbo].[tblResGoodsControl]([RefNo],[ReqFastName],[CtrlAgentCode],[CompanyTaxNo],[CompanyBranch],[AttorIDCard],[CompanyName],[ArrivalDate]"
                Pre_SQL = Pre_SQL & " ,[LicenseType],[VesselName],[ConsignmentCN],[DestinationCN],[DischargePort],[LoadPort],[CtrlDischargePort],[CtrlReleasePort]"
                Pre_SQL = Pre_SQL & " ,[InformIDCard],[InformName],[SenderRegistrationID],[Status],[LastUpdate],[LastUser],[GOVCode],[INVNO],[INVDate])"
                Pre_SQL = Pre_SQL & " VALUES('" & New_reference.Replace("'", "''") & "','" & txReqFactName.Text.Replace("'", "''") & "','" & cbCtrlOfficeCode.Text.Replace("'", "''") & "','" & txComTax.Text.Replace("'", "''") & "','" & txComBranch.Text.Replace("'", "''") & "','" & txAttorneyIDCard.Text.Replace("'", "''") & "','" & txComName.Text.Replace("'", "''") & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'"
                Pre_SQL = Pre_SQL & ",'" & cbLicenseType.Text.Replace("'", "''") & "','" & txVesselName.Text.Replace("'", "''") & "','" & cbPurchaseCountry.Text.Replace("'", "''") & "','" & cbDestinationCountry.Text.Replace("'", "''") & "','" & cbDischarge.Text.Replace("'", "''") & "','" & cbLoading.Text.Replace("'", "''") & "','" & cbADischarge.Text.Replace("'", "''") & "'"
                Pre_SQL = Pre_SQL & " ,'" & cbARelease.Text.Replace("'", "''") & "','" & txInformId.Text.Replace("'", "''") & "','" & txInformName.Text.Replace("'", "''") & "','" & strxlm.Replace("'", "''") & "','N',getdate(),'" & Replace(sLoginUser, "'", "''") & "','" & cbGov.Text.Replace("'", "''") & "','" & Trim(txInvoiceNo.Text).Replace("'", "''") & "','" & dtpInvoiceDate.Value.ToString("yyyy-MM-dd HH:mm:ss") & "')"

                ret = Conn.Update_Insert_Delete_Data(Pre_SQL, SqlConn)

                ' The new reference is shown and the follow-up writes run only when the insert
                ' reports success. Otherwise execution falls through to the final failure message.
                If ret Then

                    ' Setting txRefNo here lets the detail update below and Setdata_byRef work on
                    ' the new reference. It also sends a second click down the update branch
                    ' instead of creating another reference.
                    txRefNo.Text = New_reference
                    txInvNo_Inv.Text = txInvoiceNo.Text
                    sReferenceNo = New_reference

                    sReference = "Create Header"
                    New_InvNo_log = "Insert Into tblActivityLog(REFNO, INDICATOR, ITEM, DESCRIPT, USERNAME, LSTUpdate) "
                    New_InvNo_log = New_InvNo_log & "values('" & New_reference.Replace("'", "''") & "','HDR','All','" & sReference & "','" & Replace(sUserName, "'", "''") & "',getdate())"


                    ' A failure to write the activity log is ignored, and the save carries on.
                    Try
                        Conn.Update_Insert_Delete_Data(New_InvNo_log, SqlConn)
                    Catch Exexc As SqlException

                    End Try

                    ' The counter is written back only after the header insert succeeds, to every
                    ' active config row with this carrier code. If this write fails, the header
                    ' row already exists, the user is warned, and the remaining steps are skipped.
                    New_InvNo_log = "Update tblConfig Set PreArrivalRunning = " & Pre_Running.ToString & " Where CarrierCode = '" & Pre_carrier.Replace("'", "''") & "' and active = '1'"
                    Try
                        Conn.Update_Insert_Delete_Data(New_InvNo_log, SqlConn)

                    Catch Exexc As SqlException
                        msg = "Update Running Reference ไม่สมบูรณ์ กรุณาตรวจสอบ System Configuration"
                        MessageBox.Show(msg, "RestrictedGoodsPermit")
                        Conn.CloseConnection(SqlConn)
                        Exit Sub
                    End Try

                    ' Copies the header's invoice number and date onto every detail row with the
                    ' same RefNo. For a reference that has no detail rows yet, this update changes
                    ' nothing.
                    Pre_SQL = "Update tblResGoodsDetail Set InvNo = '" & Trim(txInvoiceNo.Text).Replace("'", "''") & "',InvDate = '" & dtpInvoiceDate.Value.ToString("yyyy-MM-dd HH:mm:ss") & "' Where RefNo = '" & txRefNo.Text.Replace("'", "''") & "' "
                    Try
                        Conn.Update_Insert_Delete_Data(Pre_SQL, SqlConn)
                    Catch ex As SqlException
                        ' SQL errors become Thai messages by searching the upper-cased error text
                        ' for fixed phrases, checked in order, with a generic message when none
                        ' match. The same mapping is repeated in each handler below.
                        msg = ""
                        If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                            msg = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                        ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                            msg = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                        ElseIf InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                            msg = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                        Else
                            msg = "Other Error is Not Save"
                        End If
                        MessageBox.Show(msg, "RestrictedGoodsPermit")
                        Conn.CloseConnection(SqlConn)
                        Exit Sub
                    End Try

                    ' This is reached only when the insert, the counter update and the detail
                    ' update all succeed.
                    Call Setdata_byRef()
                End If

            Else


                ' On update, an empty sender registration ID is filled from the XMLUserID of the
                ' matching config rows, using the last row if several match. If none match, it
                ' stays empty.
                If txSenderRegistrationID.Text = "" Then
                    If Trim(txAttorneyIDCard.Text) = "" Then
                        sSQLUpdate = "Select * from tblConfig where active = '1' and TaxNo = '" & Trim(txComTax.Text).Replace("'", "''") & "' and Branch = '" & Trim(txComBranch.Text).Replace("'", "''") & "' and (AttorIDCard = '" & Trim(txAttorneyIDCard.Text).Replace("'", "''") & "'  or AttorIDCard is null )"
                    Else
                        sSQLUpdate = "Select * from tblConfig where active = '1' and TaxNo = '" & Trim(txComTax.Text).Replace("'", "''") & "' and Branch = '" & Trim(txComBranch.Text).Replace("'", "''") & "' and AttorIDCard = '" & Trim(txAttorneyIDCard.Text).Replace("'", "''") & "'"
                    End If

                    sSQLrec = Conn.SelectDataset(sSQLUpdate, "tblRunning", SqlConn)
                    dt = sSQLrec.Tables("tblRunning")
                    For Each dr In dt.Rows
                        txSenderRegistrationID.Text = dr.Item("XMLUserID").ToString()
                    Next

                End If
                ' This update writes the same columns as the insert except RefNo and Status, so an
                ' existing row keeps its status. It also refreshes LastUpdate and LastUser.
                Pre_SQL = "Update [dbo].[tblResGoodsControl] Set [ReqFastName] = '" & txReqFactName.Text.Replace("'", "''") & "',[CtrlAgentCode] = '" & cbCtrlOfficeCode.Text.Replace("'", "''") & "',[CompanyTaxNo] = '" & txComTax.Text.Replace("'", "''") & "',[CompanyBranch] = '" & txComBranch.Text.Replace("'", "''") & "',[AttorIDCard] = '" & txAttorneyIDCard.Text.Replace("'", "''") & "',[CompanyName] = '" & txComName.Text.Replace("'", "''") & "',[ArrivalDate] = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss") & "' "
                Pre_SQL = Pre_SQL & " ,[LicenseType] = '" & cbLicenseType.Text.Replace("'", "''") & "',[VesselName] = '" & txVesselName.Text.Replace("'", "''") & "',[ConsignmentCN] = '" & cbPurchaseCountry.Text.Replace("'", "''") & "',[DestinationCN] = '" & cbDestinationCountry.Text.Replace("'", "''") & "',[DischargePort] = '" & cbDischarge.Text.Replace("'", "''") & "',[LoadPort] = '" & _
                cbLoading.Text.Replace("'", "''") & "',[CtrlDischargePort] = '" & cbADischarge.Text.Replace("'", "''") & "',[CtrlReleasePort] = '" & cbARelease.Text.Replace("'", "''") & "'"
                Pre_SQL = Pre_SQL & " ,[InformIDCard] = '" & txInformId.Text.Replace("'", "''") & "',[InformName] = '" & txInformName.Text.Replace("'", "''") & "',[SenderRegistrationID] = '" & txSenderRegistrationID.Text.Replace("'", "''") & "',[LastUpdate] = getdate(),[LastUser] = '" & Replace(sLoginUser, "'", "''") & "',[GOVCode] = '" & cbGov.Text.Replace("'", "''") & "',[INVNO] = '" & Trim(txInvoiceNo.Text).Replace("'", "''") & "',[INVDate] = '" & dtpInvoiceDate.Value.ToString("yyyy-MM-dd HH:mm:ss") & "' "
                Pre_SQL = Pre_SQL & " Where [RefNo] = '" & txRefNo.Text.Replace("'", "''") & "'"

                ' The value of ret decides both whether the follow-up writes run and which final
                ' message is shown.
                ret = Conn.Update_Insert_Delete_Data(Pre_SQL, SqlConn)


                If ret Then

                    ' New_reference is reused here to hold the log description text, not a
                    ' reference number.
                    New_reference = "Update Header"
                    New_InvNo_log = "Insert Into tblActivityLog(REFNO, INDICATOR, ITEM, DESCRIPT, USERNAME, LSTUpdate) "
                    New_InvNo_log = New_InvNo_log & "values('" & txRefNo.Text.Replace("'", "''") & "','HDR','All','" & New_reference & "','" & Replace(sUserName, "'", "''") & "',getdate())"


                    ' As on the create path, a failed activity-log insert is swallowed.
                    Try
                        Conn.Update_Insert_Delete_Data(New_InvNo_log, SqlConn)

                    Catch Exexc As SqlException

                    End Try

                    txInvNo_Inv.Text = txInvoiceNo.Text
                    sReferenceNo = txRefNo.Text

                    Pre_SQL = "Update tblResGoodsDetail Set InvNo = '" & Trim(txInvoiceNo.Text).Replace("'", "''") & "',InvDate = '" & dtpInvoiceDate.Value.ToString("yyyy-MM-dd HH:mm:ss") & "' Where RefNo = '" & txRefNo.Text.Replace("'", "''") & "' "

                    Try
                        Conn.Update_Insert_Delete_Data(Pre_SQL, SqlConn)
                    Catch ex As SqlException
                        msg = ""
                        If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                            msg = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                        ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                            msg = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                        ElseIf InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                            msg = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                        Else
                            msg = "Other Error is Not Save"
                        End If
                        MessageBox.Show(msg, "RestrictedGoodsPermit")
                        Conn.CloseConnection(SqlConn)
                        Exit Sub
                    End Try

                    ' This step runs only on update. Product rows flagged NoLot = 'Y' take the
                    ' invoice date as their manufacture date, written as eight digits with no
                    ' separators, unlike the header dates.
                    Pre_SQL = "Update tblResGoodsProductDetail Set ManufactureDate = '" & dtpInvoiceDate.Value.ToString("yyyyMMdd") & "' Where RefNo = '" & txRefNo.Text.Replace("'", "''") & "' and NoLot = 'Y' "
                    Try
                        Conn.Update_Insert_Delete_Data(Pre_SQL, SqlConn)
                    Catch ex As SqlException
                        msg = ""
                        If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                            msg = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                        ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                            msg = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                        ElseIf InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                            msg = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                        Else
                            msg = "Other Error is Not Save"
                        End If
                        MessageBox.Show(msg, "RestrictedGoodsPermit")
                        Conn.CloseConnection(SqlConn)
                        Exit Sub
                    End Try


                    ' This is reached only after the header update and both follow-up updates
                    ' succeed.
                    Call Setdata_byRef()

                End If
            End If

            ' ret holds the result of whichever header write ran. Paths that exited early never
            ' reach this point, so they show only their own message.
            If ret Then
                MsgBox("Save Control Completed")
            Else
                MessageBox.Show("Other Error is Not Save", "RestrictedGoodsPermit")
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As SqlException
            msg = ""
            If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                msg = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
            ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                msg = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
            ElseIf InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                msg = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
            Else
                msg = "Other Error is Not Save"
            End If
            MessageBox.Show(msg, "RestrictedGoodsPermit")
            Conn.CloseConnection(SqlConn)
        End Try

    End Sub

#End Region


End Class
