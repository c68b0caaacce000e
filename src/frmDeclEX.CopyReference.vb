' Copies an existing declaration reference into a new one and feeds the form's lookup lists and
' item fields. btRef_Click finds the mailbox configuration for the company tax number and branch,
' takes the next running number and builds the new reference. It then copies the header, item,
' authority and agency-specific rows with INSERT ... SELECT, where each step depends on the one
' before succeeding, writes the counter back and logs the copy. The other handlers re-query lookup
' tables when a list opens, split the "issue | license | group" text of txIssue to fill
' txLicenseNo, and load product master data into the invoice item fields. All handlers share the
' form-level SqlConn, sSQLrec, ds and dt, and each opens and closes SqlConn around its own
' queries.
Imports System.Xml.XPath
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public Class frmDeclEX
    Inherits System.Windows.Forms.Form

    Private Sub btRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRef.Click
        Dim sSQL As String = ""
        Dim NewRef As String = ""
        Dim strsql As String = ""
        Dim NewCar As String = ""
        Dim sRef As String = ""
        Dim StrSQLMailbox As String = ""
        Dim falg As Boolean = False

        ' With no attorney ID entered, configuration rows with a null AttorIDCard also match, as
        ' well as rows holding an empty one; with an ID entered, only an exact AttorIDCard match
        ' counts.
        If Trim(txAttorneyIDCard.Text) = "" Then
            StrSQLMailbox = "Select * from tblConfig where active = '1' and TaxNo = '" & Replace(Trim(txComTax.Text), "'", "''") & _
                     "' and Branch = '" & Replace(Trim(txComBranch.Text), "'", "''") & "' and (AttorIDCard = '" & Replace(Trim(txAttorneyIDCard.Text), "'", "''") & "'  or AttorIDCard is null )"
        Else
            StrSQLMailbox = "Select * from tblConfig where active = '1' and TaxNo = '" & Replace(Trim(txComTax.Text), "'", "''") & _
                     "' and Branch = '" & Replace(Trim(txComBranch.Text), "'", "''") & "' and AttorIDCard = '" & Replace(Trim(txAttorneyIDCard.Text), "'", "''") & "'"
        End If
        sSQLrec = Conn.SelectDataset(StrSQLMailbox, "tblRunning", SqlConn)
        dt = sSQLrec.Tables("tblRunning")
        Pre_carrier = ""
        ' When several configuration rows match, each pass overwrites the values, so the last row
        ' returned wins. With no rows, Pre_carrier stays empty and the check below stops the copy.
        ' CInt throws if PreArrivalRunning is not numeric.
        For Each dr In dt.Rows
            Pre_Running = CInt(dr("PreArrivalRunning").ToString)
            Pre_carrier = dr("CarrierCode").ToString
            sRef = dr("XMLUserID").ToString
        Next
        ' Nothing has been written yet, so leaving here changes no data. The message names the tax
        ' number and branch that found no mailbox.
        If Trim(Pre_carrier) = "" Then
            MsgBox("ไม่พบ Mailbox ในการสร้าง Reference ตาม Company Tax : " & Trim(txComTax.Text) & " และ Branch : " & Trim(txComBranch.Text) & " กรุณาตรวจสอบ System Configuration")
            Exit Sub
        End If

        ' The new running number is only stored in tblConfig after the header copy succeeds. If
        ' that copy fails, the same number is handed out again next time.
        Pre_Running = Pre_Running + 1

        ' The new reference is the carrier code followed by FullZeroRunning's text for the
        ' incremented number. For example, carrier "XYZ" and a stored running of 41 give "XYZ"
        ' plus the result for "42".
        NewRef = Pre_carrier + FullZeroRunning(CStr(Pre_Running), 0)
        SqlConn = Conn.OpenConnection("")
        ' Any exception in the copy closes the connection and shows the generic error. Rows
        ' inserted before the failure are not removed by this method.
        Try
            ' copy tblResGoodsControl
            sSQL = "INSERT INTO [dbo].[tblResGoodsControl]([RefNo],[ReqFastName],[CtrlAgentCode],[CompanyTaxNo],[CompanyBranch],[AttorIDCard],[CompanyName],[ArrivalDate]"
            sSQL = sSQL & " ,[LicenseType],[VesselName],[ConsignmentCN],[DestinationCN],[DischargePort],[LoadPort],[CtrlDischargePort],[CtrlReleasePort]"
            sSQL = sSQL & " ,[InformIDCard],[InformName],[SenderRegistrationID],[Status],[LastUser],[LastUpdate],[GOVCode],[INVNO],[INVDate]) "
            ' The header copy keeps the source row's values except for RefNo (the new reference),
            ' SenderRegistrationID (the mailbox's XMLUserID), Status 'N', LastUser and LastUpdate.
            ' LastUpdate uses the client clock in yyyy-MM-dd HH:mm:ss format.
            sSQL = sSQL & " Select '" & NewRef & "',[ReqFastName],[CtrlAgentCode],[CompanyTaxNo],[CompanyBranch],[AttorIDCard],[CompanyName],[ArrivalDate]"
            sSQL = sSQL & " ,[LicenseType],[VesselName],[ConsignmentCN],[DestinationCN],[DischargePort],[LoadPort],[CtrlDischargePort],[CtrlReleasePort]"
            sSQL = sSQL & " ,[InformIDCard],[InformName],'" & sRef & "','N','" & Trim(sLoginUser) & "','" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "',[GOVCode],[INVNO],[INVDate]"
            sSQL = sSQL & " from tblResGoodsControl Where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "'"
            ' The rest of the copy runs only when this insert reports success. Otherwise control
            ' goes to the error branch, and neither the counter nor the log is touched.
            falg = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
            If falg = True Then
                ' The counter update is keyed by CarrierCode and active only, not by tax number or
                ' branch. Every active configuration row with this carrier code receives the new
                ' value.
                strsql = "Update tblConfig Set PreArrivalRunning = " & Pre_Running.ToString & " Where CarrierCode = '" & Pre_carrier & "' and active = '1'"
                Try
                    ' A False result and an exception end the same way: the connection closes and
                    ' the method returns. The header row under the new reference stays in place
                    ' and the form is not reloaded.
                    If Not Conn.Update_Insert_Delete_Data(strsql, SqlConn) Then
                        MsgBox("Update Running Reference ไม่สมบูรณ์ กรุณาตรวจสอบ System Configuration")
                        Conn.CloseConnection(SqlConn)
                        Exit Sub
                    End If
                Catch ex As Exception
                    MsgBox("Update Running Reference ไม่สมบูรณ์ กรุณาตรวจสอบ System Configuration")
                    Conn.CloseConnection(SqlConn)
                    Exit Sub

                End Try
                ' copy tblResGoodsDetail
                sSQL = "INSERT INTO [dbo].[tblResGoodsDetail]([RefNo],[ItemNo],[InvNo],[InvDate],[InvItem],[DeclarItem],[DescTH],[DescEN],[DGDescTH],[DGDescEN],[BrandName]"
                sSQL = sSQL & " ,[DGGoodsInform],[Characteristic],[TariffCode],[StatisticalCode],[RestrictedGoodsCode],[Qty],[QtyUnit],[NetWt],[NetWtUnit],[PackNo],[PackUnit]"
                sSQL = sSQL & " ,[Origin],[Purchase],[InvAmtForeign],[Currency],[ExchangeRate],[InvAmtBaht],[GLocationCode],[GLocationName],[Address],[District],[SubProvince]"
                sSQL = sSQL & " ,[Province],[Postcode],[Tel],[Fax],[Manufacture],[Remark],[CertificateAnalysis],[Status],[LastUpdate],[LastUser],[GOVCode],[ProductID])"
                ' Item rows keep their ItemNo and get Status 'N', the login user, and the database
                ' server's getdate() as LastUpdate, unlike the header, which uses the client
                ' clock.
                sSQL = sSQL & " Select '" & NewRef & "',[ItemNo],[InvNo],[InvDate],[InvItem],[DeclarItem],[DescTH],[DescEN],[DGDescTH],[DGDescEN],[BrandName]"
                sSQL = sSQL & " ,[DGGoodsInform],[Characteristic],[TariffCode],[StatisticalCode],[RestrictedGoodsCode],[Qty],[QtyUnit],[NetWt],[NetWtUnit],[PackNo],[PackUnit]"
                sSQL = sSQL & " ,[Origin],[Purchase],[InvAmtForeign],[Currency],[ExchangeRate],[InvAmtBaht],[GLocationCode],[GLocationName],[Address],[District],[SubProvince]"
                sSQL = sSQL & " ,[Province],[Postcode],[Tel],[Fax],[Manufacture],[Remark],[CertificateAnalysis],'N',getdate(),'" & sLoginUser & "',[GOVCode],[ProductID]"
                sSQL = sSQL & " from tblResGoodsDetail Where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "'"
                falg = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
                ' Authority rows are copied only when the item copy reported success, because falg
                ' carries that result.
                If falg = True Then
                    sSQL = "Insert INTO tblResGoodsAuthority(RefNo,ItemNo,LicenseIssue,LicenseNo) "
                    sSQL = sSQL & " Select '" & NewRef & "',ItemNo,LicenseIssue,LicenseNo "
                    sSQL = sSQL & " from tblResGoodsAuthority Where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "'"
                    falg = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
                End If
                If falg = True Then
                    ' The agency is read from the form's current cbGov text, not from the source
                    ' header's GOVCode. FDA copies lot rows and OAEP copies source-material rows;
                    ' any other agency copies no further table.
                    If Trim(cbGov.Text) = "FDA" Then
                        sSQL = "Insert INTO tblResGoodsProductDetail(RefNo,ItemNo,LotNo,ManufactureDate,ExpiryDate,Measurement,MeasurementUnit,Qty,QtyUnit,seqSort,NoLot) "
                        sSQL = sSQL & " Select '" & NewRef & "',ItemNo,LotNo,ManufactureDate,ExpiryDate,Measurement,MeasurementUnit,Qty,QtyUnit,seqSort,NoLot "
                        sSQL = sSQL & " from tblResGoodsProductDetail Where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "'"
                        falg = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
                    ElseIf Trim(cbGov.Text) = "OAEP" Then
                        sSQL = "Insert INTO tblResGoodsSource(RefNo,ItemNo,LicenseNo,SourceRefno,MaterialName,Qty,Unit,Amt) "
                        sSQL = sSQL & " Select '" & NewRef & "',ItemNo,LicenseNo,SourceRefno,MaterialName,Qty,Unit,Amt"
                        sSQL = sSQL & " from tblResGoodsSource Where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "'"
                        falg = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
                    End If
                End If

                ' The log entry and the completion message that follow do not check falg from the
                ' item, authority or agency steps. They run as long as the header insert and the
                ' counter update went through.
                Dim sAction10 As String = "Copy Reference"
                Dim sSQL10 As String = "Insert Into tblActivityLog(REFNO, INDICATOR, ITEM, DESCRIPT, USERNAME, LSTUpdate) "
                sSQL10 = sSQL10 & "values('" & NewRef & "','HDR','0','" & sAction10 & "','" & sUserName & "',getdate())"
                ' An SqlException from the log insert is swallowed, so logging cannot stop the
                ' copy. Other exception types still reach the outer Catch.
                Try
                    Conn.Update_Insert_Delete_Data(sSQL10, SqlConn)
                Catch ex As SqlException

                End Try
            Else
                Conn.CloseConnection(SqlConn)
                MsgBox("Copy Reference Error !!!! ")
                Exit Sub
            End If
            Conn.CloseConnection(SqlConn)
            ' Setdata_byRef is called after the connection is closed and sReferenceNo holds the
            ' new reference rather than the source one.
            sReferenceNo = NewRef
            Setdata_byRef()
            MsgBox("Copy Data To Reference No. : " & NewRef & " Completed")
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MsgBox("Copy Reference Error !!!! ")
        End Try
    End Sub

    Private Sub txVesselName_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txVesselName.DropDown

        Dim sSQL As String
        sSQL = " Select VES_NAME from RFVSL order by VES_NAME"
        ' Vessels come from a separate connection, StrEzyConn, and are re-queried every time
        ' the list opens.
        Set_Dropdown_c(sSQL, "tblFac", txVesselName, "VES_NAME", "VES_NAME", StrEzyConn)
    End Sub
    Private Sub txVesselName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txVesselName.KeyDown
        DDLshowlist(txVesselName, e)
    End Sub
    Private Sub txReqFactName_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txReqFactName.DropDown
        Dim sSQL As String
        ' The requester list is filtered by the agency currently shown in cbGov and is rebuilt
        ' each time the list opens.
        sSQL = " Select ReqFactName from tblReqFactName Where GOVCode = '" & Replace(cbGov.Text, "'", "''") & "' order by ReqFactName"
        Set_Dropdown(sSQL, "tblFac", txReqFactName, "ReqFactName", "ReqFactName")

    End Sub

    Private Sub txReqFactName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txReqFactName.KeyDown
        DDLshowlist(txReqFactName, e)
    End Sub

    Private Sub txIssue_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txIssue.DropDown

        Dim sSQL As String
        ' The "show" text has the form "issue | license | group", which the txIssue focus and
        ' selection handlers split on "|". ISNULL keeps a missing GroupName from blanking the row,
        ' but a null LicenseNo still makes the whole string null under SQL Server's default
        ' concatenation rules.
        sSQL = " Select LicenseIssue,LicenseIssue+' | '+LicenseNo+' | '+ISNULL(GroupName,'') as show" & _
               " from tblAuthority Where GOVCode = '" & Replace(cbGov.Text, "'", "''") & "' and TaxNo = '" & Replace(txComTax.Text, "'", "''") & "' order by LicenseIssue"
        Set_Dropdown(sSQL, "tblFac", txIssue, "show", "LicenseIssue")
    End Sub
    Private Sub txIssue_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txIssue.KeyDown
        DDLshowlist(txIssue, e)
    End Sub

    ''' <summary>
    ''' Enter is turned into a Tab keystroke, so the user moves on to the next control.
    ''' </summary>
    Private Sub txIssue_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txIssue.KeyUp
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub

    Private Sub txIssue_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txIssue.Leave

    End Sub

    ''' <summary>
    ''' Resolves txLicenseNo from the txIssue text when focus leaves. For "A01 | L9 | G", Data(1) is
    ''' " L9 " and is trimmed to "L9". For "A01" alone, or "A01||", the license is read from
    ''' tblAuthority for the issue, agency and tax number.
    ''' </summary>
    Private Sub txIssue_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txIssue.LostFocus
        Dim Data() As String
        Dim sSQL As String = ""
        Dim sSQL2 As String = ""
        Dim nCount As Integer = 0
        Data = Split(txIssue.Text, "|")
        nCount = UBound(Data)
        ' Split always returns at least one element, so this test always passes. Empty text gives
        ' one empty element, which clears the license number.
        If Data.Length > 0 Then
            If Data(0) = "" Then
                txLicenseNo.Text = ""
            Else
                sSQL = " Select * from tblAuthority where LicenseIssue = '" & Replace(Data(0), "'", "''") & "' and GOVCode = '" & Replace(cbGov.Text, "'", "''") & "' and TaxNo = '" & Replace(txComTax.Text, "'", "''") & "'"
                Set_Dropdown2(sSQL, "tblAuthority", txIssue, "LicenseIssue")
                If Data.Length > 1 Then
                    If Data(1) = "" Then
                        SqlConn = Conn.OpenConnection("")
                        sSQL2 = " Select * from tblAuthority where LicenseIssue = '" & Replace(Data(0), "'", "''") & "' and GOVCode = '" & Replace(cbGov.Text, "'", "''") & "' and TaxNo = '" & Replace(txComTax.Text, "'", "''") & "'"
                        sSQLrec = Conn.SelectDataset(sSQL2, "tblAuthority", SqlConn)
                        dt = sSQLrec.Tables("tblAuthority")

                        ' The last matching row's LicenseNo wins. If no row matches, this branch
                        ' leaves txLicenseNo unchanged, while the single-part branch below clears
                        ' it.
                        For Each dr In dt.Rows
                            txLicenseNo.Text = dr("LicenseNo").ToString
                        Next
                        Conn.CloseConnection(SqlConn)
                    Else
                        txLicenseNo.Text = Trim(Data(1))
                    End If
                Else
                    SqlConn = Conn.OpenConnection("")
                    sSQL2 = " Select * from tblAuthority where LicenseIssue = '" & Replace(Data(0), "'", "''") & "' and GOVCode = '" & Replace(cbGov.Text, "'", "''") & "' and TaxNo = '" & Replace(txComTax.Text, "'", "''") & "'"
                    sSQLrec = Conn.SelectDataset(sSQL2, "tblAuthority", SqlConn)
                    dt = sSQLrec.Tables("tblAuthority")
                    If dt.Rows.Count > 0 Then
                        For Each dr In dt.Rows
                            txLicenseNo.Text = dr("LicenseNo").ToString
                        Next
                    Else
                        txLicenseNo.Text = ""
                    End If

                    Conn.CloseConnection(SqlConn)
                End If


            End If

        End If


    End Sub

    ''' <summary>
    ''' Runs only when the text contains at least one "|", as a chosen display string does. The
    ''' license number is then read from the database rather than from the text. Typed text without
    ''' a pipe is handled by the LostFocus handler.
    ''' </summary>
    Private Sub txIssue_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txIssue.SelectedValueChanged

        Dim Data() As String
        Dim sSQL As String = ""
        Dim sSQL2 As String = ""
        Dim nCount As Integer = 0
        Data = Split(txIssue.Text, "|")
        nCount = UBound(Data)
        If UBound(Data) > 0 Then
            SqlConn = Conn.OpenConnection("")
            sSQL2 = " Select * from tblAuthority where LicenseIssue = '" & Replace(Data(0), "'", "''") & "' and GOVCode = '" & Replace(cbGov.Text, "'", "''") & "' and TaxNo = '" & Replace(txComTax.Text, "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSQL2, "tblAuthority", SqlConn)
            dt = sSQLrec.Tables("tblAuthority")

            For Each dr In dt.Rows
                txLicenseNo.Text = dr("LicenseNo").ToString
            Next
            Conn.CloseConnection(SqlConn)

        End If

    End Sub

    ''' <summary>
    ''' Repeats the database lookup of SelectedValueChanged when the user commits a choice, so the
    ''' license number follows a mouse or keyboard pick.
    ''' </summary>
    Private Sub txIssue_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles txIssue.SelectionChangeCommitted
        Dim Data() As String
        Dim sSQL As String = ""
        Dim sSQL2 As String = ""
        Dim nCount As Integer = 0
        Data = Split(txIssue.Text, "|")
        nCount = UBound(Data)
        If UBound(Data) > 0 Then
            SqlConn = Conn.OpenConnection("")
            sSQL2 = " Select * from tblAuthority where LicenseIssue = '" & Replace(Data(0), "'", "''") & "' and GOVCode = '" & Replace(cbGov.Text, "'", "''") & "' and TaxNo = '" & Replace(txComTax.Text, "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSQL2, "tblAuthority", SqlConn)
            dt = sSQLrec.Tables("tblAuthority")

            For Each dr In dt.Rows
                txLicenseNo.Text = dr("LicenseNo").ToString
            Next
            Conn.CloseConnection(SqlConn)

        End If
    End Sub
    Private Sub cbProduct_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbProduct.DropDown
        Dim sSQL As String = ""
        ' Both branches list the products for the entered tax number; with no tax number, only
        ' products whose TaxNo is empty appear. The second branch also calls SetCursorDDL with the
        ' current product text as an extra filter before binding.
        If txComTax.Text = "" Then
            sSQL = " Select ProductID as Show,ProductID  from tblProduct where TaxNo = '" & Replace(txComTax.Text, "'", "''") & "' "
            Set_Dropdown(sSQL, "tblProduct", cbProduct, "Show", "ProductID")
        Else
            sSQL = " Select ProductID as Show,ProductID  from tblProduct where TaxNo = '" & Replace(txComTax.Text, "'", "''") & "' "
            Dim sName As String = ""
            sName = CStr(SetCursorDDL(sSQL, "tblProduct", " and ProductID = '" & Replace(cbProduct.Text, "'", "''") & "'"))
            Set_Dropdown(sSQL, "shipagent", cbProduct, "Show", "ProductID")
        End If
    End Sub

    Private Sub cbProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbProduct.KeyDown
        DDLshowlist(cbProduct, e)
    End Sub

    Private Sub cbProduct_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbProduct.KeyUp
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub

    ''' <summary>
    ''' Bound to both SelectedIndexChanged and SelectionChangeCommitted, so one user pick can run it
    ''' twice. Each run reloads the same values.
    ''' </summary>
    Private Sub cbProduct_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbProduct.SelectedIndexChanged, cbProduct.SelectionChangeCommitted
        Dim sSQL As String = ""
        Dim dsProduct As New DataSet
        Dim dtProduct As New DataTable

        If txComTax.Text <> "" Then
            ' Stops when the list has no usable value, for example while binding. In VB a string
            ' compared with "= Nothing" counts as an empty string, so an empty value also exits.
            If cbProduct.SelectedValue Is Nothing OrElse IsDBNull(cbProduct.SelectedValue) OrElse cbProduct.SelectedValue.ToString = Nothing Then
                Exit Sub
            End If

            sSQL = " Select *  from tblProduct where ProductID = '" & Replace(cbProduct.SelectedValue.ToString, "'", "''") & "' and TaxNo = '" & Replace(txComTax.Text, "'", "''") & "' "

            Dim itm As Object

            SqlConn = Conn.OpenConnection("")

            dsProduct = Conn.SelectDataset(sSQL, "Type", SqlConn)
            dtProduct = dsProduct.Tables("Type")

            ' Copies each product field into the invoice item controls. The restricted-goods and
            ' country codes are then looked up on the same open connection to fill their
            ' description boxes.
            For Each itm In dtProduct.Rows
                txBrand_Inv.Text = itm("BrandName").ToString
                txtGoodsDescriptionThai_Inv.Text = itm("DescTH").ToString
                txtGoodsDescriptionEnglish_Inv.Text = itm("DescEN").ToString
                txDGGoodsTH_Inv.Text = itm("DGDescTH").ToString
                txDGGoodsEN_Inv.Text = itm("DGDescEN").ToString
                txDGGoodsINform_Inv.Text = itm("DGGoodsInform").ToString
                txTariff_Inv.Text = itm("TariffCode").ToString
                txStatCode_Inv.Text = itm("StatisticalCode").ToString

                cbResGoods_Inv.Text = itm("RestrictedGoodsCode").ToString
                txCharacteristic_Inv.Text = itm("Characteristic").ToString

                ds = Conn.SelectDataset("Select * from tblRestrictedGoods Where RestrictedGoodsCode = '" & Replace(cbResGoods_Inv.Text, "'", "''") & "' ", "tblRestrictedGoods", SqlConn)
                dt = ds.Tables("tblRestrictedGoods")
                ' An unknown restricted-goods code clears the description instead of keeping the
                ' previous item's text.
                If dt.Rows.Count > 0 Then
                    txResGoods_Inv.Text = dt.Rows(0)("RestrictedGoodsDesc").ToString
                Else
                    txResGoods_Inv.Text = ""
                End If



                cbOriginCountry_Inv.Text = itm("OriginCN").ToString


                ds = Conn.SelectDataset("Select * from tblCountry Where CountryCode = '" & Replace(cbOriginCountry_Inv.Text, "'", "''") & "'", "tblCountry", SqlConn)
                dt = ds.Tables("tblCountry")
                If dt.Rows.Count > 0 Then
                    txOriginCountry_Inv.Text = dt.Rows(0)("CountryName").ToString
                Else
                    txOriginCountry_Inv.Text = ""
                End If

                ' License and maker fields change only when sRole is not "N" and sProFlg is False.
                ' sProFlg is True only while lvInvDet_ItemSelectionChanged runs Setdata_Detail, so
                ' a product change raised during that call leaves those fields as loaded.
                If sRole <> "N" Then
                    Dim Issue As String = ""
                    If sProFlg = False Then
                        ' When the product carries a license issue and an item number is present,
                        ' lst_detail is cleared before the license fields are replaced.
                        If Trim(itm("LicenseIssue").ToString) <> "" Then
                            If Trim(txItemNo_Inv.Text) <> "" Then
                                lst_detail.Items.Clear()

                            End If

                        End If
                        txIssue.Text = itm("LicenseIssue").ToString
                        txLicenseNo.Text = itm("LicenseNo").ToString

                        txManufacture_Inv.Text = itm("MakerName").ToString

                    End If
                End If

            Next
            Conn.CloseConnection(SqlConn)
        End If


    End Sub

    Private Sub lvInvDet_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvInvDet.ColumnClick
        Dim li As Integer

        ' A click on the first column header toggles every checkbox. If all items are checked they
        ' are all unchecked; otherwise all become checked. An empty list counts as all checked and
        ' nothing happens.
        If e.Column = 0 Then
            If lvInvDet.CheckedItems.Count = lvInvDet.Items.Count Then
                For li = 0 To lvInvDet.Items.Count - 1
                    lvInvDet.Items.Item(li).Checked = False
                Next
            Else
                For li = 0 To lvInvDet.Items.Count - 1
                    lvInvDet.Items.Item(li).Checked = True
                Next
            End If

        End If
    End Sub

    ''' <summary>
    ''' Runs for deselection as well as selection, so moving between rows calls it twice. GroupBox4
    ''' is disabled and btEditAuth enabled either way. The item number comes from the third column,
    ''' SubItems(2).
    ''' </summary>
    Private Sub lvInvDet_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lvInvDet.ItemSelectionChanged

        GroupBox4.Enabled = False
        btEditAuth.Enabled = True
        sProFlg = True
        If lvInvDet.SelectedItems.Count > 0 Then
            Dim nItem As String
            nItem = lvInvDet.SelectedItems(0).SubItems(2).Text

            Setdata_Detail(nItem)
        Else

        End If
        ' sProFlg is reset here only on a normal return. An exception from Setdata_Detail would
        ' leave it True.
        sProFlg = False
    End Sub

    Private Sub btPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrint.Click


        sReferenceNo = txRefNo.Text
        ' An open report is closed first, so Load builds the report again for this reference.
        Frm_Report.Close()
        Frm_Report.Show()
    End Sub

End Class
