' Handles the declaration form's government-agency combo box and its invoice-item detail panel.
' Choosing or leaving the agency combo looks up the agency's Thai name in tblGOVTax, and the Leave
' handler also switches controls on or off for FDA, OAEP or any other agency. Clicking an
' invoice-item row loads that item from tblResGoodsDetail and several lookup tables into the
' detail fields, sets the save and delete buttons from the item's status code, and fills the
' license list from tblResGoodsAuthority. The handlers share the form-level SqlConn, sSQLrec, ds,
' dt and dr between their queries, so each one opens a connection, reuses these fields and closes
' the connection before it returns. The port combos build their lists from the current agency
' text.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Math
Imports System.Data.Odbc
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel


Partial Public Class frmDeclEX
    Inherits System.Windows.Forms.Form

    Private Sub cbGov_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.Leave
        Dim sSQL As String = "" : Dim StrTmp() As String
        ' The lookup runs only when the text contains a pipe. For example, "ABC|Name" gives UBound
        ' 1 and StrTmp(0) "ABC". A plain "ABC" gives UBound 0, so the lookup is skipped and txGov
        ' keeps its old value.
        StrTmp = Split(cbGov.Text, "|")
        '=============Show gov
        If UBound(StrTmp) > 0 Then
            sSQL = " Select * from tblGOVTax where SName = '" & Replace(StrTmp(0), "'", "''") & "'"
            Set_Dropdown2(sSQL, "SName", cbGov, "SName")
            SqlConn = Conn.OpenConnection("")
            Dim sSQLrecA As String = " Select * from tblGOVTax where SName = '" & Replace(StrTmp(0), "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSQLrecA, "tblGOVTax", SqlConn)
            dt = sSQLrec.Tables("tblGOVTax")
            ' Each returned row overwrites txGov, so the last row wins. When no row is found,
            ' txGov stays unchanged.
            For Each dr In dt.Rows
                txGov.Text = dr("FNameTH").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If

        ' Only an exact trimmed text of FDA or OAEP selects those branches. Any other text,
        ' including empty text, takes the last branch, which disables both the FDA and source
        ' buttons but enables the office and port controls.
        If Trim(cbGov.Text) = "FDA" Then
            btFDA.Enabled = True
            btSource.Enabled = False
            cbCtrlOfficeCode.Enabled = False
            txCtrlOfficeCode.Enabled = False
            cbARelease.Enabled = False
            txARelease.Enabled = False
            cbADischarge.Enabled = False
            txADischarge.Enabled = False
            label111.Enabled = False
            cbDischarge.Enabled = False
            txDischarge.Enabled = False
        ElseIf Trim(cbGov.Text) = "OAEP" Then
            btFDA.Enabled = False
            btSource.Enabled = True
            cbCtrlOfficeCode.Enabled = True
            txCtrlOfficeCode.Enabled = True
            cbARelease.Enabled = True
            txARelease.Enabled = True
            cbADischarge.Enabled = True
            txADischarge.Enabled = True
            label111.Enabled = True
            cbDischarge.Enabled = True
            txDischarge.Enabled = True
        Else
            btFDA.Enabled = False
            btSource.Enabled = False
            cbCtrlOfficeCode.Enabled = True
            txCtrlOfficeCode.Enabled = True
            cbARelease.Enabled = True
            txARelease.Enabled = True
            cbADischarge.Enabled = True
            txADischarge.Enabled = True
            label111.Enabled = True
            cbDischarge.Enabled = True
            txDischarge.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Repeats the agency name lookup from the Leave handler without the control toggling. Leave
    ''' and LostFocus both fire when focus moves away, so the lookup can run twice for one exit.
    ''' </summary>
    Private Sub cbGov_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.LostFocus
        Dim sSQL As String = "" : Dim StrTmp() As String
        StrTmp = Split(cbGov.Text, "|")
        '=============Show gov
        If UBound(StrTmp) > 0 Then
            sSQL = " Select * from tblGOVTax where SName = '" & Replace(StrTmp(0), "'", "''") & "'"
            Set_Dropdown2(sSQL, "SName", cbGov, "SName")
            SqlConn = Conn.OpenConnection("")
            Dim sSQLrecA As String = " Select * from tblGOVTax where SName = '" & Replace(StrTmp(0), "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSQLrecA, "tblGOVTax", SqlConn)
            dt = sSQLrec.Tables("tblGOVTax")
            For Each dr In dt.Rows
                txGov.Text = dr("FNameTH").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub
    ''' <summary>
    ''' Same lookup, but wrapped in Try. A database error closes the connection and is otherwise
    ''' dropped without a message, leaving txGov as it was.
    ''' </summary>
    Private Sub cbGov_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.SelectedValueChanged
        Dim sSQL As String = "" : Dim StrTmp() As String
        StrTmp = Split(cbGov.Text, "|")
        '=============Show gov
        If UBound(StrTmp) > 0 Then
            Try
                SqlConn = Conn.OpenConnection("")
                Dim sSQLrecA As String = " Select * from tblGOVTax where SName = '" & Replace(StrTmp(0), "'", "''") & "'"
                sSQLrec = Conn.SelectDataset(sSQLrecA, "tblGOVTax", SqlConn)
                dt = sSQLrec.Tables("tblGOVTax")
                For Each dr In dt.Rows
                    txGov.Text = dr("FNameTH").ToString
                Next
                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                Conn.CloseConnection(SqlConn)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' WinForms raises SelectionChangeCommitted only for a user's pick from the list, not for code
    ''' that sets the text. The body matches the SelectedValueChanged handler.
    ''' </summary>
    Private Sub cbGov_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.SelectionChangeCommitted
        Dim sSQL As String = "" : Dim StrTmp() As String
        StrTmp = Split(cbGov.Text, "|")
        '=============Show gov
        If UBound(StrTmp) > 0 Then
            Try
                SqlConn = Conn.OpenConnection("")
                Dim sSQLrecA As String = " Select * from tblGOVTax where SName = '" & Replace(StrTmp(0), "'", "''") & "'"
                sSQLrec = Conn.SelectDataset(sSQLrecA, "tblGOVTax", SqlConn)
                dt = sSQLrec.Tables("tblGOVTax")
                For Each dr In dt.Rows
                    txGov.Text = dr("FNameTH").ToString
                Next
                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                Conn.CloseConnection(SqlConn)
            End Try
        End If
    End Sub

    Private Sub lvInvDet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvInvDet.Click
        ' Every row click disables GroupBox4. The edit-authority button is enabled for every role
        ' except "N".
        GroupBox4.Enabled = False
        If sRole = "N" Then
            btEditAuth.Enabled = False
        Else
            btEditAuth.Enabled = True
        End If
        ' sProFlg stays True for the whole time Setdata_Detail fills the fields and is reset
        ' afterwards.
        sProFlg = True
        If lvInvDet.SelectedItems.Count > 0 Then
            ' The third column of the clicked row carries the item number. It is passed on as text
            ' and converted with Val in Setdata_Detail.
            Dim sKey As String = lvInvDet.SelectedItems(0).SubItems(2).Text
            Setdata_Detail(sKey)
        End If
        sProFlg = False
    End Sub
    Private Sub Setdata_Detail(ByVal item As String)
        ' One connection serves every query below. Any exception closes it and shows the message,
        ' and fields not yet filled stay blank because of the ClearDetail call at the start.
        Try
            Dim sSQL As String
            SqlConn = Conn.OpenConnection("")

            ' Clearing first means a RefNo and item pair with no row leaves a blank panel instead
            ' of the previous item's values.
            ClearDetail()
            Dim sStatus As String = ""
            ' Val turns the item text into a number, e.g. "3" becomes 3. Text that is not numeric,
            ' such as "", becomes 0, so the query then looks for ItemNo 0.
            sSQL = "select * from tblResGoodsDetail Where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = " & Val(item)
            sSQLrec = Conn.SelectDataset(sSQL, "tblRDetail", SqlConn)
            dt = sSQLrec.Tables("tblRDetail")
            ' The lookups inside this loop reassign the shared dt and ds. The For Each keeps
            ' walking the rows it started with, because VB evaluates the collection expression
            ' only once.
            For Each dr In dt.Rows
                txInvNo_Inv.Text = dr("InvNo").ToString

                txItemNo_Inv.Text = dr("ItemNo").ToString
                ' The stored date is converted from its string form to Date using the current
                ' culture, then shown as dd/MM/yyyy. An empty InvDate cannot be converted, and the
                ' resulting exception lands in the outer Catch.
                txInvoicedate.Text = CType(dr("InvDate").ToString, Date).ToString("dd/MM/yyyy")
                txInvItem_Inv.Text = dr("InvItem").ToString
                txDeclarItem_Inv.Text = dr("DeclarItem").ToString
                txtGoodsDescriptionThai_Inv.Text = dr("DescTH").ToString
                txtGoodsDescriptionEnglish_Inv.Text = dr("DescEN").ToString
                txBrand_Inv.Text = dr("BrandName").ToString
                cbProduct.Text = dr("ProductID").ToString
                txDGGoodsTH_Inv.Text = dr("DGDescTH").ToString
                txDGGoodsEN_Inv.Text = dr("DGDescEN").ToString
                txDGGoodsINform_Inv.Text = dr("DGGoodsInform").ToString
                ' A failure reading or assigning Purchase is ignored, so the combo keeps the empty
                ' text ClearDetail gave it and the name lookup below is skipped.
                Try
                    cbPurchaseCountry_Inv.Text = dr("Purchase").ToString
                Catch ex As Exception

                End Try
                If cbPurchaseCountry_Inv.Text <> "" Then
                    ' The country name is looked up only for a non-empty code. An unknown code
                    ' blanks the name box.
                    ds = Conn.SelectDataset(("Select * from tblCountry Where CountryCode = '" & Replace(cbPurchaseCountry_Inv.Text, "'", "''") & "'"), "tblCountry", SqlConn)
                    dt = ds.Tables("tblCountry")
                    If dt.Rows.Count > 0 Then
                        txPurchaseCountry_Inv.Text = dt.Rows(0).Item("CountryName").ToString
                    Else
                        txPurchaseCountry_Inv.Text = ""
                    End If
                End If
                Try
                    cbOriginCountry_Inv.Text = dr("Origin").ToString
                Catch ex As Exception

                End Try
                If cbOriginCountry_Inv.Text <> "" Then
                    ' Uses the table name tblCountry2 inside the returned dataset. The code then
                    ' reads that same name back, and the origin country name is resolved in the
                    ' same way as the purchase country.
                    ds = Conn.SelectDataset(("Select * from tblCountry Where CountryCode = '" & Replace(cbOriginCountry_Inv.Text, "'", "''") & "'"), "tblCountry2", SqlConn)
                    dt = ds.Tables("tblCountry2")
                    If dt.Rows.Count > 0 Then
                        txOriginCountry_Inv.Text = dt.Rows(0).Item("CountryName").ToString
                    Else
                        txOriginCountry_Inv.Text = ""
                    End If
                End If
                txCharacteristic_Inv.Text = dr("Characteristic").ToString
                txRemark_Inv.Text = dr("Remark").ToString
                txTariff_Inv.Text = dr("TariffCode").ToString
                txStatCode_Inv.Text = dr("StatisticalCode").ToString
                cbResGoods_Inv.Text = dr("RestrictedGoodsCode").ToString
                ' The restricted-goods description is matched on both the code and the full
                ' current agency text. The same item can therefore show a different description,
                ' or none, depending on what cbGov holds.
                ds = Conn.SelectDataset(("Select * from tblRestrictedGoods Where RestrictedGoodsCode = '" & Replace(cbResGoods_Inv.Text, "'", "''") & "' and GovCode = '" & Replace(cbGov.Text, "'", "''") & "'"), "tblRestrictedGoods", SqlConn)
                dt = ds.Tables("tblRestrictedGoods")
                If dt.Rows.Count > 0 Then
                    txResGoods_Inv.Text = dt.Rows(0).Item("RestrictedGoodsDesc").ToString
                Else
                    txResGoods_Inv.Text = ""
                End If
                txWeight_Inv.Text = dr("NetWt").ToString
                cbWeightUnit.Text = dr("NetWtUnit").ToString
                txInvoiceQuantity_Inv.Text = dr("Qty").ToString
                cbInvoiceQuantityUnit_Inv.Text = dr("QtyUnit").ToString
                txPackage_Inv.Text = dr("PackNo").ToString
                cbPackageUnit_Inv.Text = dr("PackUnit").ToString
                cbCurr_Inv.Text = dr("Currency").ToString
                txRate_Inv.Text = dr("ExchangeRate").ToString
                ' txbase holds the currency unit the exchange rate refers to. For example, a
                ' Currency of "jpy" upper-cases to JPY and gives 100, while USD gives 1.
                If UCase(dr("Currency").ToString) = "JPY" Then
                    txbase_Inv.Text = "100"
                Else
                    txbase_Inv.Text = "1"
                End If
                txFOBForeign_Inv.Text = dr("InvAmtForeign").ToString
                txFOBBath_Inv.Text = dr("InvAmtBaht").ToString
                txLocattionCode_Inv.Text = dr("GLocationCode").ToString
                txLocationName_Inv.Text = dr("GLocationName").ToString
                txt_address.Text = dr("Address").ToString
                txt_district.Text = dr("District").ToString
                txt_subprovince.Text = dr("SubProvince").ToString
                txt_province.Text = dr("Province").ToString
                txt_postcode.Text = dr("Postcode").ToString
                txt_Tel.Text = dr("Tel").ToString
                txt_Fax.Text = dr("Fax").ToString
                txManufacture_Inv.Text = dr("Manufacture").ToString
                txCertificateAnalysis_Inv.Text = dr("CertificateAnalysis").ToString

                ' A, S and X lock the item by disabling save and delete. E, Y, M and any other
                ' value, including an empty one shown as New, enable both. W and C change only the
                ' label and leave the buttons as they were.
                sStatus = dr("Status").ToString
                If sStatus = "A" Then
                    txStatus_Inv.Text = "Accept"
                    btDeleteD.Enabled = False
                    btSaveD.Enabled = False
                ElseIf sStatus = "E" Then
                    txStatus_Inv.Text = "Error"
                    btDeleteD.Enabled = True
                    btSaveD.Enabled = True
                ElseIf sStatus = "W" Then
                    txStatus_Inv.Text = "Waiting"
                ElseIf sStatus = "S" Then
                    txStatus_Inv.Text = "Send"
                    btDeleteD.Enabled = False
                    btSaveD.Enabled = False
                ElseIf sStatus = "Y" Then
                    txStatus_Inv.Text = "Resend"
                    btDeleteD.Enabled = True
                    btSaveD.Enabled = True
                ElseIf sStatus = "C" Then
                    txStatus_Inv.Text = "Cancel"
                ElseIf sStatus = "X" Then
                    txStatus_Inv.Text = "SendCancel"
                    btDeleteD.Enabled = False
                    btSaveD.Enabled = False
                ElseIf sStatus = "M" Then
                    txStatus_Inv.Text = "Renew"
                    btDeleteD.Enabled = True
                    btSaveD.Enabled = True
                Else
                    txStatus_Inv.Text = "New"
                    btDeleteD.Enabled = True
                    btSaveD.Enabled = True
                End If

                ' Only license type "0" disables the purchase-country inputs. Type "1" and every
                ' other value enable them.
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
                ' For FDA, the certificate, restricted-goods and dangerous-goods inputs are
                ' disabled while the manufacturer input stays on. The source count box is reset to
                ' 0, and the product-detail box shows what Conn.SelectData returns for the
                ' tblResGoodsProductDetail query under the field name cnt.
                If Trim(cbGov.Text) = "FDA" Then
                    btFDA.Enabled = True
                    btSource.Enabled = False
                    GroupBox1.Enabled = False
                    Label54.Enabled = False
                    txCertificateAnalysis_Inv.Enabled = False
                    cbResGoods_Inv.Enabled = False
                    Label51.Enabled = True
                    txManufacture_Inv.Enabled = True
                    Label13.Enabled = False
                    txDGGoodsEN_Inv.Enabled = False
                    Label11.Enabled = False
                    txDGGoodsTH_Inv.Enabled = False
                    Label19.Enabled = False
                    txDGGoodsINform_Inv.Enabled = False

                    Dim str_NumInvNo As Integer = 0
                    txSD_cnt.Text = str_NumInvNo.ToString
                    Dim str_CheckInvoiceNo As String = "Select * from tblResGoodsProductDetail Where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = " & Val(item)
                    str_NumInvNo = Conn.SelectData(str_CheckInvoiceNo, "cnt", SqlConn)
                    txPD_cnt.Text = str_NumInvNo.ToString
                ElseIf Trim(cbGov.Text) = "OAEP" Then
                    btFDA.Enabled = False
                    btSource.Enabled = True
                    GroupBox1.Enabled = True
                    Label54.Enabled = True
                    txCertificateAnalysis_Inv.Enabled = True
                    cbResGoods_Inv.Enabled = True
                    Label51.Enabled = True
                    txManufacture_Inv.Enabled = True
                    Dim str_NumInvNo As Integer = 0
                    txPD_cnt.Text = str_NumInvNo.ToString
                    Dim str_CheckInvoiceNo As String = "Select * from tblResGoodsSource Where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = " & Val(item)
                    str_NumInvNo = Conn.SelectData(str_CheckInvoiceNo, "cnt", SqlConn)
                    txSD_cnt.Text = str_NumInvNo.ToString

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
            Next
            ' This part runs even when no detail row was found. It lists every license row for the
            ' item with a blank first column, then RefNo, the item text, the issuer and the
            ' license number.
            Dim sIssue As String = ""
            Dim sNumber As String = ""
            Dim sSQLg As String = "select * from tblResGoodsAuthority Where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = " & Val(item)
            sSQLrec = Conn.SelectDataset(sSQLg, "tblResGoodsAuthority", SqlConn)
            dt = sSQLrec.Tables("tblResGoodsAuthority")
            lst_detail.Items.Clear()
            For Each dr In dt.Rows
                sIssue = dr("LicenseIssue").ToString
                sNumber = dr("LicenseNo").ToString
                AnyData = New String() {"", txRefNo.Text, item, sIssue, sNumber}
                wItem = New ListViewItem(AnyData)
                lst_detail.Items.Add(wItem)
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' The order of these calls is the reset sequence for a new record. The header is blanked
    ''' first, then Setdata_new runs, then the detail fields and the item list are emptied.
    ''' </summary>
    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        clearHeader()
        Setdata_new()
        ClearDetail()
        lvInvDet.Items.Clear()
    End Sub
    Private Sub btAddD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddD.Click
        ClearDetail()
    End Sub
    ''' <summary>
    ''' Blanks the header inputs and module values such as Pre_carrier. Arrival and departure dates
    ''' are set to today rather than left empty.
    ''' </summary>
    Private Sub clearHeader()
        txRefNo.Text = ""
        txInvoiceNo.Text = ""
        Pre_carrier = ""
        cbGov.Text = "" : txGov.Text = "" : txReqFactName.Text = "" : cbCtrlOfficeCode.Text = "" : txCtrlOfficeCode.Text = ""
        txComTax.Text = "" : txComBranch.Text = "" : txComName.Text = "" : txAttorneyIDCard.Text = ""
        cbLicenseType.Text = "" : txLicenseType.Text = "" : txVesselName.Text = ""
        txInformId.Text = ""
        txInformName.Text = ""
        cbPurchaseCountry.Text = "" : txPurchaseCountry.Text = "" : cbDestinationCountry.Text = "" : txDestinationCountry.Text = "" : cbLoading.Text = "" : txLoading.Text = ""
        cbDischarge.Text = "" : txDischarge.Text = "" : cbARelease.Text = "" : txARelease.Text = "" : cbADischarge.Text = "" : txADischarge.Text = ""
        dtpArrival.Value = Today : dtpDeparture.Value = Today
        txPermit.Text = "" : txPermitDate.Text = "" : txSenderRegistrationID.Text = ""
        txStatus.Text = ""
        ' Because cbGov.Text was just blanked, this check normally takes the Else branch and
        ' re-enables the office and port controls.
        If Trim(cbGov.Text) = "FDA" Then
            cbCtrlOfficeCode.Enabled = False
            txCtrlOfficeCode.Enabled = False
            cbARelease.Enabled = False
            txARelease.Enabled = False
            cbADischarge.Enabled = False
            txADischarge.Enabled = False
        Else
            cbCtrlOfficeCode.Enabled = True
            txCtrlOfficeCode.Enabled = True
            cbARelease.Enabled = True
            txARelease.Enabled = True
            cbADischarge.Enabled = True
            txADischarge.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Empties every detail input, the license entry boxes and the license list. Enabled states and
    ''' the save and delete buttons are left as they are.
    ''' </summary>
    Private Sub ClearDetail()
        txItemNo_Inv.Text = "" : txInvItem_Inv.Text = "" : txInvoicedate.Text = "" : txtGoodsDescriptionThai_Inv.Text = "" : txtGoodsDescriptionEnglish_Inv.Text = "" : txBrand_Inv.Text = "" : txDGGoodsTH_Inv.Text = "" : txDGGoodsEN_Inv.Text = "" : txDGGoodsINform_Inv.Text = ""
        cbPurchaseCountry_Inv.Text = "" : txPurchaseCountry_Inv.Text = "" : cbOriginCountry_Inv.Text = "" : txOriginCountry_Inv.Text = "" : txCharacteristic_Inv.Text = "" : txRemark_Inv.Text = "" : txTariff_Inv.Text = "" : txStatCode_Inv.Text = "" : cbResGoods_Inv.Text = "" : txResGoods_Inv.Text = ""
        txWeight_Inv.Text = "" : cbWeightUnit.Text = "" : txInvoiceQuantity_Inv.Text = "" : cbInvoiceQuantityUnit_Inv.Text = "" : txPackage_Inv.Text = "" : cbPackageUnit_Inv.Text = "" : cbCurr_Inv.Text = "" : txRate_Inv.Text = "" : txbase_Inv.Text = ""
        txFOBForeign_Inv.Text = "" : txFOBBath_Inv.Text = "" : txLocattionCode_Inv.Text = "" : txLocationName_Inv.Text = ""
        txt_address.Text = "" : txt_district.Text = "" : txt_subprovince.Text = "" : txt_province.Text = "" : txt_postcode.Text = "" : txt_Tel.Text = "" : txt_Fax.Text = ""
        txManufacture_Inv.Text = "" : txCertificateAnalysis_Inv.Text = "" : txStatus_Inv.Text = ""
        cbProduct.Text = ""
        txIssue.Text = "" : txLicenseNo.Text = "" : lst_detail.Items.Clear()
    End Sub

    ''' <summary>
    ''' The list is rebuilt each time it opens and is filtered by the full current agency text. Each
    ''' entry shows "code | name" and carries Portcode as its value, and the office and port combos
    ''' below use the same query.
    ''' </summary>
    Private Sub cbADischarge_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbADischarge.DropDown
        Dim sSQL1 As String = " Select Portcode,Portcode +' | '+FName as show from tblCtrlAgentPort where GovCode = '" & Replace(cbGov.Text, "'", "''") & "' order by Portcode"
        Set_Dropdown(sSQL1, "tblFac", cbADischarge, "show", "Portcode")
    End Sub
    Private Sub cbARelease_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbARelease.DropDown
        Dim sSQL1 As String = " Select Portcode,Portcode +' | '+FName as show from tblCtrlAgentPort where GovCode = '" & Replace(cbGov.Text, "'", "''") & "' order by Portcode"
        Set_Dropdown(sSQL1, "tblFac", cbARelease, "show", "Portcode")
    End Sub
    Private Sub cbCtrlOfficeCode_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCtrlOfficeCode.DropDown
        Dim sSQL1 As String = " Select Portcode,Portcode +' | '+FName as show from tblCtrlAgentPort where GovCode = '" & Replace(cbGov.Text, "'", "''") & "' order by Portcode"
        Set_Dropdown(sSQL1, "tblFac", cbCtrlOfficeCode, "show", "Portcode")
    End Sub
    ''' <summary>
    ''' Key presses in the three port combos are all passed to the shared DDLshowlist helper
    ''' together with the key event.
    ''' </summary>
    Private Sub cbADischarge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbADischarge.KeyDown
        DDLshowlist(cbADischarge, e)
    End Sub
    Private Sub cbARelease_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbARelease.KeyDown
        DDLshowlist(cbARelease, e)
    End Sub
    Private Sub cbCtrlOfficeCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCtrlOfficeCode.KeyDown
        DDLshowlist(cbCtrlOfficeCode, e)
    End Sub

    Private Sub cbADischarge_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbADischarge.KeyUp
        ' Enter moves focus to the next control by sending Tab, and marking the event handled
        ' keeps the combo from acting on the key itself.
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub
    Private Sub cbADischarge_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbADischarge.Leave
        Dim sSQL As String = "" : Dim StrTmp() As String
        ' VB's Split returns at least one element, even for empty text, so the Length test always
        ' passes. Empty text takes the Else branch and clears the port name.
        StrTmp = Split(cbADischarge.Text, "|")
        If StrTmp.Length > 0 Then
            ' Unlike the agency combo, a plain code without a pipe is also looked up. For example,
            ' "A1" gives StrTmp(0) "A1". The port is matched on both code and agency, and the last
            ' matching row's FName fills the name box.
            If StrTmp(0) <> "" Then
                sSQL = " Select * from tblCtrlAgentPort where Portcode = '" & Replace(StrTmp(0), "'", "''") & "' and GovCode = '" & Replace(cbGov.Text, "'", "''") & "'"
                Set_Dropdown2(sSQL, "Portcode", cbADischarge, "Portcode")
                SqlConn = Conn.OpenConnection("")
                Dim sSQLrecA As String = " Select * from tblCtrlAgentPort where Portcode = '" & Replace(StrTmp(0), "'", "''") & "' and GovCode = '" & Replace(cbGov.Text, "'", "''") & "'"
                sSQLrec = Conn.SelectDataset(sSQLrecA, "tblCtrlAgentPort", SqlConn)
                dt = sSQLrec.Tables("tblCtrlAgentPort")
                For Each dr In dt.Rows
                    txADischarge.Text = dr("FName").ToString
                Next
                Conn.CloseConnection(SqlConn)
            Else
                txADischarge.Text = ""
            End If
        End If
    End Sub

End Class
