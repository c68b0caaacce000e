' Loads one reference record, keyed by the form-level sReferenceNo, from the database into this
' form. Setdata_byRef reads the header row of tblResGoodsControl into the header fields and fills
' in display names from lookup tables. It then enables or disables controls based on the
' government code and license type, and rebuilds the lvInvDet list from tblResGoodsDetail.
' setGrid_Detail repeats only the gating and the list rebuild, and drives the detail-level buttons
' instead of the header ones. Both methods share the form fields SqlConn, sSQLrec, ds, dt and dr;
' each opens its own connection through Conn and closes it on every path they catch. sReferenceNo
' must be set before either method is called, and the cbGov handlers let the user pick the code
' that the gating depends on.
Partial Public Class frmDeclEX
    Inherits System.Windows.Forms.Form

    Private Sub Setdata_byRef()
        Try
            Dim sQuery As String
            SqlConn = Conn.OpenConnection("")
            ' The reference number has its single quotes doubled before concatenation, so a value
            ' such as AB'1 becomes 'AB''1' and stays one SQL literal.
            sQuery = "Select * from tblResGoodsControl where RefNo = '" & Replace(sReferenceNo, "'", "''") & "'"
            Dim LoadPort, ControlPort, DischargePort, Status As String
            LoadPort = ""
            ControlPort = ""
            DischargePort = ""
            Status = ""

            sSQLrec = Conn.SelectDataset(sQuery, "tblControl", SqlConn)
            dt = sSQLrec.Tables("tblControl")
            ' dt is reassigned inside this loop for each lookup, but For Each already holds the
            ' enumerator of the control table, so the loop keeps walking control rows. When
            ' several rows match, the last row's values win in every field.
            For Each dr In dt.Rows
                txRefNo.Text = dr("RefNo").ToString()
                txInvoiceNo.Text = dr("INVNO").ToString()
                Try
                    ' A DBNull or empty INVDATE gives "", which CDate cannot convert. The Catch
                    ' then blanks the picker by setting a one-space custom format and putting its
                    ' value on the OLE Automation zero date (30 Dec 1899). Nothing in this method
                    ' sets Format back, so a picker blanked here stays blank even after a later
                    ' valid date is loaded.
                    dtpInvoiceDate.Text = CDate(dr("INVDATE").ToString())
                Catch ex As Exception
                    dtpInvoiceDate.Format = DateTimePickerFormat.Custom
                    dtpInvoiceDate.CustomFormat = " "
                    dtpInvoiceDate.Value = Date.FromOADate(0)
                End Try

                Try
                    ' The hidden-style copy of the invoice date falls back to today instead of
                    ' blanking, so it always holds a usable date.
                    dtpInvoiceDate_temp.Text = CDate(dr("INVDATE").ToString())
                Catch ex As Exception
                    dtpInvoiceDate_temp.Value = Today
                    Exit Try
                End Try
                cbGov.Text = dr("GOVCode").ToString()
                ' With "FDA" the controlling-office and port fields are only disabled, and their
                ' old text is left in place. For any other code they are enabled and each port
                ' code is resolved to a name through tblCtrlAgentPort, matched on both port code
                ' and government code.
                If Trim(cbGov.Text) = "FDA" Then
                    cbCtrlOfficeCode.Enabled = False
                    txCtrlOfficeCode.Enabled = False
                    cbARelease.Enabled = False
                    txARelease.Enabled = False
                    cbADischarge.Enabled = False
                    txADischarge.Enabled = False
                    cbDischarge.Enabled = False
                    txDischarge.Enabled = False
                    label111.Enabled = False
                Else
                    cbCtrlOfficeCode.Enabled = True
                    txCtrlOfficeCode.Enabled = True
                    cbARelease.Enabled = True
                    txARelease.Enabled = True
                    cbADischarge.Enabled = True
                    txADischarge.Enabled = True
                    cbDischarge.Enabled = True
                    txDischarge.Enabled = True
                    label111.Enabled = True
                    cbCtrlOfficeCode.Text = dr("CtrlAgentCode").ToString()
                    ds = Conn.SelectDataset("Select * from tblCtrlAgentPort Where Portcode = '" & Replace(cbCtrlOfficeCode.Text, "'", "''") & "' and GovCode = '" & Replace(cbGov.Text, "'", "''") & "'", "cbCtrlOfficeCode", SqlConn)
                    dt = ds.Tables("cbCtrlOfficeCode")
                    ' The name box is written only when a match exists. An unknown code therefore
                    ' leaves the previous record's name beside the new code rather than clearing
                    ' it.
                    If dt.Rows.Count > 0 Then
                        txCtrlOfficeCode.Text = dt.Rows(0).Item("FName").ToString()
                    End If
                    cbARelease.Text = dr("CtrlReleasePort").ToString()
                    ds = Conn.SelectDataset("Select * from tblCtrlAgentPort Where Portcode = '" & Replace(cbARelease.Text, "'", "''") & "' and GovCode = '" & Replace(cbGov.Text, "'", "''") & "'", "cbCtrlOfficeCode2", SqlConn)
                    dt = ds.Tables("cbCtrlOfficeCode2")
                    If dt.Rows.Count > 0 Then
                        txARelease.Text = dt.Rows(0).Item("FName").ToString()
                    End If
                    cbADischarge.Text = dr("CtrlDischargePort").ToString()
                    ds = Conn.SelectDataset("Select * from tblCtrlAgentPort Where Portcode = '" & Replace(cbADischarge.Text, "'", "''") & "' and GovCode = '" & Replace(cbGov.Text, "'", "''") & "'", "cbCtrlOfficeCode3", SqlConn)
                    dt = ds.Tables("cbCtrlOfficeCode3")
                    If dt.Rows.Count > 0 Then
                        txADischarge.Text = dt.Rows(0).Item("FName").ToString()
                    End If
                End If
                ' The same rule holds for the government name: with no tblGOVTax row for the code,
                ' txGov keeps whatever it showed before.
                ds = Conn.SelectDataset("Select * from tblGOVTax Where SName = '" & Replace(cbGov.Text, "'", "''") & "'", "Gov", SqlConn)
                dt = ds.Tables("Gov")
                If dt.Rows.Count > 0 Then
                    txGov.Text = dt.Rows(0).Item("FNameTH").ToString()
                End If
                txReqFactName.Text = dr("ReqFastName").ToString()
                txComTax.Text = dr("CompanyTaxNo").ToString()
                txComBranch.Text = dr("CompanyBranch").ToString()
                txComName.Text = dr("CompanyName").ToString()
                txAttorneyIDCard.Text = dr("AttorIDCard").ToString()
                cbLicenseType.Text = dr("LicenseType").ToString()
                ds = Conn.SelectDataset("Select * from tblLicenseType Where LicenseTypeID = '" & Replace(cbLicenseType.Text, "'", "''") & "'", "tblLicenseType", SqlConn)
                dt = ds.Tables("tblLicenseType")
                If dt.Rows.Count > 0 Then
                    txLicenseType.Text = dt.Rows(0).Item("LicenseType").ToString()
                End If
                ' Only license type "0" disables the loading-port fields. "1" and every other
                ' value, including an empty one, enable them, because the last two branches are
                ' the same.
                If Trim(cbLicenseType.Text) = "0" Then
                    label110.Enabled = False
                    cbLoading.Enabled = False
                    txLoading.Enabled = False
                ElseIf Trim(cbLicenseType.Text) = "1" Then
                    label110.Enabled = True
                    cbLoading.Enabled = True
                    txLoading.Enabled = True
                Else
                    label110.Enabled = True
                    cbLoading.Enabled = True
                    txLoading.Enabled = True
                End If

                txVesselName.Text = dr("VesselName").ToString()
                txInformId.Text = dr("InformIDCard").ToString()
                txInformName.Text = dr("InformName").ToString()
                cbPurchaseCountry.Text = dr("ConsignmentCN").ToString()
                ds = Conn.SelectDataset("Select * from tblCountry Where CountryCode = '" & Replace(cbPurchaseCountry.Text, "'", "''") & "'", "tblCountry", SqlConn)
                dt = ds.Tables("tblCountry")
                If dt.Rows.Count > 0 Then
                    txPurchaseCountry.Text = dt.Rows(0).Item("CountryName").ToString()
                End If
                cbDestinationCountry.Text = dr("DestinationCN").ToString()
                ds = Conn.SelectDataset("Select * from tblCountry Where CountryCode = '" & Replace(cbDestinationCountry.Text, "'", "''") & "'", "tblCountry2", SqlConn)
                dt = ds.Tables("tblCountry2")
                If dt.Rows.Count > 0 Then
                    txDestinationCountry.Text = dt.Rows(0).Item("CountryName").ToString()
                End If
                cbLoading.Text = dr("LoadPort").ToString()
                ds = Conn.SelectDataset("Select * from port_lodgement Where lodgement_code = '" & Replace(cbLoading.Text, "'", "''") & "'", "port_lodgement", SqlConn)
                dt = ds.Tables("port_lodgement")
                If dt.Rows.Count > 0 Then
                    txLoading.Text = dt.Rows(0).Item("lodgement_name").ToString()
                End If
                cbDischarge.Text = dr("DischargePort").ToString()
                ' This lookup binds the discharge code as the @code parameter of a SqlDataAdapter
                ' on the shared connection and fills a fresh DataTable. It does not go through
                ' Conn.SelectDataset.
                Dim daDischarge As New SqlClient.SqlDataAdapter("Select * from port_lodgement Where lodgement_code = @code", SqlConn)
                daDischarge.SelectCommand.Parameters.AddWithValue("@code", cbDischarge.Text)
                dt = New DataTable
                daDischarge.Fill(dt)
                If dt.Rows.Count > 0 Then
                    txDischarge.Text = dt.Rows(0).Item("lodgement_name").ToString()
                End If

                Try
                    ' This date is assigned to Value rather than Text. A failed parse blanks
                    ' dtpArrival the same way the invoice picker is blanked.
                    dtpArrival.Value = CDate(dr("ArrivalDate").ToString())
                Catch ex As Exception
                    dtpArrival.Format = DateTimePickerFormat.Custom
                    dtpArrival.CustomFormat = " "
                    dtpArrival.Value = Date.FromOADate(0)
                End Try
                txSenderRegistrationID.Text = dr("SenderRegistrationID").ToString()
                Status = dr("Status").ToString()
                ' The one-letter status becomes a display word. Only A and S disable Delete and
                ' Save, and E, M and any unlisted letter enable them. G, R, P, Q, W, Y and C leave
                ' the buttons as they were, so for "G" the enabled state comes from an earlier
                ' record or row.
                Select Case Status
                    Case "G"
                        txStatus.Text = "Green"
                    Case "R"
                        txStatus.Text = "Red"
                    Case "P"
                        txStatus.Text = "Pending"
                    Case "Q"
                        txStatus.Text = "Request"
                    Case "W"
                        txStatus.Text = "Waiting"
                    Case "A"
                        txStatus.Text = "Accept"
                        btDelete.Enabled = False
                        btSave.Enabled = False
                    Case "E"
                        txStatus.Text = "Error"
                        btDelete.Enabled = True
                        btSave.Enabled = True
                    Case "Y"
                        txStatus.Text = "Resend"
                    Case "C"
                        txStatus.Text = "Cancel"
                    Case "M"
                        txStatus.Text = "Renew"
                        btDelete.Enabled = True
                        btSave.Enabled = True
                    Case "S"
                        txStatus.Text = "Send"
                        btDelete.Enabled = False
                        btSave.Enabled = False
                    Case Else
                        txStatus.Text = "New"
                        btDelete.Enabled = True
                        btSave.Enabled = True
                End Select
            Next
            ' This gating uses cbLicenseType as left by the last control row, or its earlier text
            ' if no row was read. Type "0" disables the invoice purchase-country fields, and all
            ' other values enable them.
            If Trim(cbLicenseType.Text) = "0" Then
                Label58.Enabled = False
                cbPurchaseCountry_Inv.Enabled = False
                txPurchaseCountry_Inv.Enabled = False
            ElseIf Trim(cbLicenseType.Text) = "1" Then
                Label58.Enabled = True
                cbPurchaseCountry_Inv.Enabled = True
                txPurchaseCountry_Inv.Enabled = True
            Else
                Label58.Enabled = True
                cbPurchaseCountry_Inv.Enabled = True
                txPurchaseCountry_Inv.Enabled = True
            End If
            ' "FDA" enables btFDA, shows btPrint and disables the source, certificate,
            ' manufacturer and goods-description inputs. "OAEP" enables btSource and those inputs
            ' and hides btPrint. Any other code enables the inputs but disables both btFDA and
            ' btSource.
            If Trim(cbGov.Text) = "FDA" Then
                btFDA.Enabled = True
                btSource.Enabled = False
                GroupBox1.Enabled = False
                Label54.Enabled = False
                txCertificateAnalysis_Inv.Enabled = False
                Label51.Enabled = False
                txManufacture_Inv.Enabled = False
                cbResGoods_Inv.Enabled = False
                btPrint.Visible = True
                Label13.Enabled = False
                txDGGoodsEN_Inv.Enabled = False
                Label11.Enabled = False
                txDGGoodsTH_Inv.Enabled = False
                Label19.Enabled = False
                txDGGoodsINform_Inv.Enabled = False

            ElseIf Trim(cbGov.Text) = "OAEP" Then
                btPrint.Visible = False
                btFDA.Enabled = False
                btSource.Enabled = True
                GroupBox1.Enabled = True
                Label54.Enabled = True
                txCertificateAnalysis_Inv.Enabled = True
                cbResGoods_Inv.Enabled = True
                Label51.Enabled = True
                txManufacture_Inv.Enabled = True
                Label13.Enabled = True
                txDGGoodsEN_Inv.Enabled = True
                Label11.Enabled = True
                txDGGoodsTH_Inv.Enabled = True
                Label19.Enabled = True
                txDGGoodsINform_Inv.Enabled = True
            Else
                btPrint.Visible = False
                btFDA.Enabled = False
                btSource.Enabled = False
                GroupBox1.Enabled = True
                Label54.Enabled = True
                txCertificateAnalysis_Inv.Enabled = True
                cbResGoods_Inv.Enabled = True
                Label51.Enabled = True
                txManufacture_Inv.Enabled = True
                Label13.Enabled = True
                txDGGoodsEN_Inv.Enabled = True
                Label11.Enabled = True
                txDGGoodsTH_Inv.Enabled = True
                Label19.Enabled = True
                txDGGoodsINform_Inv.Enabled = True
            End If
            ' dr still holds the last control row from the loop above. If the query returned no
            ' rows, dr keeps its earlier value, and if that is Nothing the exception goes to the
            ' outer Catch and the detail list is not rebuilt.
            txPermit.Text = dr("RestrictedgoodspermitNo").ToString()
            ' An empty permit date clears both permit date boxes. Otherwise both dates are shown
            ' as dd/MM/yyyy; for example, a stored 5 March 2024 shows as 05/03/2024.
            If dr("RestrictedgoodspermitDate").ToString() = "" Then
                txPermitDate.Text = ""
                txPermitEXDate.Text = ""
            Else
                ' Only the expiry date has its own Catch. An unparsable permit date escapes to the
                ' outer Catch, which closes the connection and skips the detail list.
                txPermitDate.Text = CDate(dr("RestrictedgoodspermitDate").ToString()).ToString("dd/MM/yyyy")
                Try
                    txPermitEXDate.Text = CDate(dr("RestrictedgoodsExpiredDate").ToString()).ToString("dd/MM/yyyy")
                Catch ex As Exception
                    txPermitEXDate.Text = ""
                    Exit Try
                End Try
            End If
            Dim ItemNo, InvNo, InvItem, DescTH, DescEN, TariffCode, StatisticalCode, Restricted, StatusD, st, Buy_Code, Buy_Name, RefNo As String
            ItemNo = ""
            InvNo = ""
            InvItem = ""
            DescTH = ""
            DescEN = ""
            TariffCode = ""
            StatisticalCode = ""
            Restricted = ""
            StatusD = ""
            st = ""
            Buy_Code = ""
            Buy_Name = ""
            RefNo = ""
            Dim sQueryDetail As String
            sQueryDetail = "select * from tblResGoodsDetail Where RefNo = '" & Replace(sReferenceNo, "'", "''") & "' Order By ItemNo"
            ' The list is cleared first so that reloading the same reference does not append
            ' duplicate rows.
            lvInvDet.Items.Clear()
            sSQLrec = Conn.SelectDataset(sQueryDetail, "tblAllDetail", SqlConn)
            dt = sSQLrec.Tables("tblAllDetail")
            For Each dr In dt.Rows
                ItemNo = dr("ItemNo").ToString
                InvNo = dr("InvNo").ToString
                InvItem = dr("InvItem").ToString
                DescTH = dr("DescTH").ToString
                DescEN = dr("DescEN").ToString
                TariffCode = dr("TariffCode").ToString
                StatisticalCode = dr("StatisticalCode").ToString
                Restricted = dr("RestrictedGoodsCode").ToString
                StatusD = dr("Status").ToString
                ' The same status words are used for each detail row, but this Select also drives
                ' the header btDelete and btSave. The last row with status A, E, M, S or an
                ' unlisted letter therefore overrides the state the header status set. For
                ' example, a header "A" followed by a detail row "M" ends with both buttons
                ' enabled.
                Select Case StatusD
                    Case "G"
                        st = "Green"
                    Case "R"
                        st = "Red"
                    Case "P"
                        st = "Pending"
                    Case "Q"
                        st = "Request"
                    Case "W"
                        st = "Waiting"
                    Case "A"
                        st = "Accept"
                        btDelete.Enabled = False
                        btSave.Enabled = False
                    Case "E"
                        st = "Error"
                        btDelete.Enabled = True
                        btSave.Enabled = True
                    Case "Y"
                        st = "Resend"
                    Case "C"
                        st = "Cancel"
                    Case "M"
                        st = "Renew"
                        btDelete.Enabled = True
                        btSave.Enabled = True
                    Case "S"
                        st = "Send"
                        btDelete.Enabled = False
                        btSave.Enabled = False
                    Case Else
                        st = "New"
                        btDelete.Enabled = True
                        btSave.Enabled = True
                End Select
                ' The first column is left empty and the status word goes second, so each
                ' ListViewItem carries ten texts in the order the list's columns expect.
                AnyData = {"", st, ItemNo, InvNo, InvItem, DescTH, DescEN, TariffCode, StatisticalCode, Restricted} 'ทดแทนข้อมูลเดิม
                wItem = New ListViewItem(AnyData)
                lvInvDet.Items.Add(wItem)
                ' The list is sorted again after each insert, so it is ordered by whatever sorter
                ' lvInvDet has, not only by the ItemNo order of the query.
                lvInvDet.Sort()
            Next
            ' Both the normal path and the Catch close the connection. The Catch swallows the
            ' exception, so a failure part way through leaves the fields that were already filled
            ' on screen with no message.
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds only the detail list and the control gating from the current cbLicenseType and
    ''' cbGov text. It does not reread the header row and does not change btPrint.
    ''' </summary>
    Private Sub setGrid_Detail()
        ' The connection is opened before the Try. If OpenConnection throws, the Finally is not
        ' reached and the exception goes straight to the caller.
        SqlConn = Conn.OpenConnection("")
        Try
        ' The license-type rule matches the header load: only "0" disables the invoice
        ' purchase-country fields.
        If Trim(cbLicenseType.Text) = "0" Then
            Label58.Enabled = False
            cbPurchaseCountry_Inv.Enabled = False
            txPurchaseCountry_Inv.Enabled = False
        ElseIf Trim(cbLicenseType.Text) = "1" Then
            Label58.Enabled = True
            cbPurchaseCountry_Inv.Enabled = True
            txPurchaseCountry_Inv.Enabled = True
        Else
            Label58.Enabled = True
            cbPurchaseCountry_Inv.Enabled = True
            txPurchaseCountry_Inv.Enabled = True
        End If
        ' The government-code gating matches Setdata_byRef apart from btPrint, which this method
        ' leaves untouched.
        If Trim(cbGov.Text) = "FDA" Then
            btFDA.Enabled = True
            btSource.Enabled = False
            GroupBox1.Enabled = False
            Label54.Enabled = False
            txCertificateAnalysis_Inv.Enabled = False
            cbResGoods_Inv.Enabled = False
            Label51.Enabled = False
            txManufacture_Inv.Enabled = False
            Label13.Enabled = False
            txDGGoodsEN_Inv.Enabled = False
            Label11.Enabled = False
            txDGGoodsTH_Inv.Enabled = False
            Label19.Enabled = False
            txDGGoodsINform_Inv.Enabled = False

        ElseIf Trim(cbGov.Text) = "OAEP" Then
            btFDA.Enabled = False
            btSource.Enabled = True
            GroupBox1.Enabled = True
            Label54.Enabled = True
            txCertificateAnalysis_Inv.Enabled = True
            cbResGoods_Inv.Enabled = True
            Label51.Enabled = True
            txManufacture_Inv.Enabled = True
            Label13.Enabled = True
            txDGGoodsEN_Inv.Enabled = True
            Label11.Enabled = True
            txDGGoodsTH_Inv.Enabled = True
            Label19.Enabled = True
            txDGGoodsINform_Inv.Enabled = True
        Else
            btFDA.Enabled = False
            btSource.Enabled = False
            GroupBox1.Enabled = True
            Label54.Enabled = True
            txCertificateAnalysis_Inv.Enabled = True
            cbResGoods_Inv.Enabled = True
            Label51.Enabled = True
            txManufacture_Inv.Enabled = True
            Label13.Enabled = True
            txDGGoodsEN_Inv.Enabled = True
            Label11.Enabled = True
            txDGGoodsTH_Inv.Enabled = True
            Label19.Enabled = True
            txDGGoodsINform_Inv.Enabled = True
        End If
        Dim ItemNo, InvNo, InvItem, DescTH, DescEN, TariffCode, StatisticalCode, Restricted, StatusD, st, Buy_Code, Buy_Name, RefNo As String
        Dim sQuery As String
        ItemNo = ""
        InvNo = ""
        InvItem = ""
        DescTH = ""
        DescEN = ""
        TariffCode = ""
        StatisticalCode = ""
        Restricted = ""
        StatusD = ""
        st = ""
        Buy_Code = ""
        Buy_Name = ""
        RefNo = ""
        sQuery = "select * from tblResGoodsDetail Where RefNo = '" & Replace(sReferenceNo, "'", "''") & "' Order By ItemNo"
        ' Clearing first makes a second call replace the list instead of adding to it.
        lvInvDet.Items.Clear()
        sSQLrec = Conn.SelectDataset(sQuery, "tblAllDetail", SqlConn)
        dt = sSQLrec.Tables("tblAllDetail")
        For Each dr In dt.Rows
            ' There is no Catch in this method. Every detail row needs an InvDate that CDate can
            ' parse, or the exception leaves the method after the Finally closes the connection.
            ' The invoice date ends up as the last row's InvDate.
            dtpInvoiceDate.Text = CDate(dr("InvDate").ToString())

            ItemNo = dr("ItemNo").ToString
            InvNo = dr("InvNo").ToString
            InvItem = dr("InvItem").ToString
            DescTH = dr("DescTH").ToString
            DescEN = dr("DescEN").ToString
            TariffCode = dr("TariffCode").ToString
            StatisticalCode = dr("StatisticalCode").ToString
            Restricted = dr("RestrictedGoodsCode").ToString
            StatusD = dr("Status").ToString
            ' In this method the status letters drive the detail buttons btDeleteD and btSaveD,
            ' not the header buttons. The last row with A, E, M, S or an unlisted letter decides
            ' their final state.
            Select Case StatusD
                Case "G"
                    st = "Green"
                Case "R"
                    st = "Red"
                Case "P"
                    st = "Pending"
                Case "Q"
                    st = "Request"
                Case "W"
                    st = "Waiting"
                Case "A"
                    st = "Accept"
                    btDeleteD.Enabled = False
                    btSaveD.Enabled = False
                Case "E"
                    st = "Error"
                    btDeleteD.Enabled = True
                    btSaveD.Enabled = True
                Case "Y"
                    st = "Resend"
                Case "C"
                    st = "Cancel"
                Case "M"
                    st = "Renew"
                    btDeleteD.Enabled = True
                    btSaveD.Enabled = True
                Case "S"
                    st = "Send"
                    btDeleteD.Enabled = False
                    btSaveD.Enabled = False
                Case Else
                    st = "New"
                    btDeleteD.Enabled = True
                    btSaveD.Enabled = True
            End Select
            ' The row layout is the same as in Setdata_byRef, so both loaders produce the same
            ' columns.
            AnyData = {"", st, ItemNo, InvNo, InvItem, DescTH, DescEN, TariffCode, StatisticalCode, Restricted} 'ทดแทนข้อมูลเดิม
            wItem = New ListViewItem(AnyData)
            lvInvDet.Items.Add(wItem)
            lvInvDet.Sort()
        Next
        Finally
            ' Finally closes the connection on success and on any exception from the loop. The
            ' exception then still reaches the caller, because this method has no Catch.
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub
    '====================================================================
    Private Sub cbGov_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbGov.DropDown
        Dim mySQL As String
        ' The show column joins each code and its name with " | ", so a row with SName X and
        ' FNameTH Y appears as "X | Y". The rows are ordered by code. Under SQL Server's default
        ' null handling, a NULL FNameTH makes the whole show value NULL.
        mySQL = " Select SName,SName +' | '+FNameTH as show from tblGOVTax order by SName"
        ' The query, table name, combo and both column names are handed to Set_Dropdown each time
        ' the list is opened, so the choices are reread from tblGOVTax on every drop-down.
        Set_Dropdown(mySQL, "tblFac", cbGov, "show", "SName")
    End Sub

    Private Sub cbGov_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbGov.KeyDown
        ' Every key-down on the combo is passed to DDLshowlist together with its event arguments.
        DDLshowlist(cbGov, e)
    End Sub

    Private Sub cbGov_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbGov.KeyUp
        ' Enter is turned into a Tab keystroke so focus moves to the next control, and the event
        ' is then marked handled. Every other key returns without any action.
        If (Keys.Enter = e.KeyCode) Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
            Exit Sub
        End If
    End Sub
End Class
