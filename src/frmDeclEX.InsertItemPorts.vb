' Validates the invoice-item fields and inserts one goods-detail row, and drives the lookup of
' loading and discharge port names for the two port combo boxes. saveInsert checks the text boxes,
' turns numeric text into invariant SQL literals through SqlNumber, reads the header for invoice
' number and date, rejects a reused invoice item, then builds and runs one INSERT. The port
' handlers reuse the form-wide SqlConn, sSQLrec and dt, splitting "code | name" combo text to find
' lodgement_name. goItemno moves the list-view selection to a given item number.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports System.Globalization

Partial Public Class frmDeclEX
    Inherits System.Windows.Forms.Form
#Region "Save Detail"

    ''' <summary>
    ''' Returns True only after a successful INSERT; every validation failure, parse failure or
    ''' SqlException returns False, and the header save must already have filled txRefNo.
    ''' </summary>
    Private Function saveInsert(sender As Object, e As EventArgs) As Boolean
        If txRefNo.Text = "" Then
            MsgBox("Please Save Control Before Save Detail !!!!")
            Return False
        End If
        Dim strInsquery, resultMsg, Sql2 As String
        strInsquery = ""
        resultMsg = ""
        Dim blSelect As Boolean
        blSelect = False
        Try
            SqlConn = Conn.OpenConnection()
            Dim strInvOrd, strDeclDate, strDeclItem, strId As String
            strDeclItem = ""
            strId = ""
            If Trim(txInvItem_Inv.Text) = "" Then
                MsgBox("Inv Item Data is Not Null")
                Return False
            End If
            If Trim(txtGoodsDescriptionThai_Inv.Text) = "" Then
                MsgBox("Goods Desc.(T) is Not Null")
                Return False
            End If
            If Trim(txtGoodsDescriptionEnglish_Inv.Text) = "" Then
                MsgBox("Goods Desc.(E) is Not Null")
                Return False
            End If
            If Trim(txInvoiceQuantity_Inv.Text) = "" Then
                MsgBox("Qty is Not Null")
                Return False
            End If
            If Trim(cbInvoiceQuantityUnit_Inv.Text) = "" Then
                MsgBox("Qty Unit is Not Null")
                Return False
            End If
            If Trim(txTariff_Inv.Text) = "" Then
                MsgBox("Tariff Code is Not Null")
                Return False
            End If
            If Trim(txStatCode_Inv.Text) = "" Then
                MsgBox("Statistic Code is Not Null")
                Return False
            End If
            ' When the government agency is FDA, brand, characteristic and both countries become
            ' required, while weight, packages, amounts and rate are optional and default to "0",
            ' so SqlNumber later turns them into 0 literals instead of failing.
            If Trim(cbGov.Text) = "FDA" Then
                If Trim(txBrand_Inv.Text) = "" Then
                    MsgBox("Send To FDA : Brand Name is Not Null")
                    Return False
                End If
                If Trim(txCharacteristic_Inv.Text) = "" Then
                    MsgBox("Send To FDA : Characteristic is Not Null")
                    Return False
                End If
                If Trim(cbPurchaseCountry.Text) = "" Then
                    MsgBox("Send To FDA : ประเทศผู้ซื้อ is Not Null")
                    Return False
                End If
                If Trim(cbOriginCountry_Inv.Text) = "" Then
                    MsgBox("Send To FDA : ประเทศต้นกำเนิด is Not Null")
                    Return False
                End If
                If txWeight_Inv.Text = "" Then
                    txWeight_Inv.Text = "0"
                End If
                If txPackage_Inv.Text = "" Then
                    txPackage_Inv.Text = "0"
                End If
                If txFOBBath_Inv.Text = "" Then
                    txFOBBath_Inv.Text = "0"
                End If
                If txFOBForeign_Inv.Text = "" Then
                    txFOBForeign_Inv.Text = "0"
                End If
                If txRate_Inv.Text = "" Then
                    txRate_Inv.Text = "0"
                End If
            Else
                If Trim(txWeight_Inv.Text) = "" Then
                    MsgBox("Net Weigth is Not Null")
                    Return False
                End If
                If Trim(txPackage_Inv.Text) = "" Then
                    MsgBox("No of Package Data is Not Null")
                    Return False
                End If
                If Trim(txFOBBath_Inv.Text) = "" Then
                    MsgBox("Invoice Amount Baht Data is Not Null")
                    Return False
                End If
                If Trim(txFOBForeign_Inv.Text) = "" Then
                    MsgBox("Invoice Amount Foreign Data is Not Null")
                    Return False
                End If
                If Trim(txRate_Inv.Text) = "" Then
                    MsgBox("Exchange Rate Data is Not Null")
                    Return False
                End If

            End If
            ' SqlNumber returns Nothing for text that is not a number, and that ends the save with
            ' no message.
            Dim strInvItem As String = SqlNumber(Me.txInvItem_Inv.Text)
            If strInvItem Is Nothing Then
                Return False
            End If
            ' An empty declaration item is written as the SQL literal null rather than quoted
            ' text, so the column receives NULL.
            If Trim(txDeclarItem_Inv.Text) = "" Then
                strDeclItem = "null"
            Else
                strDeclItem = SqlNumber(Me.txDeclarItem_Inv.Text)
                If strDeclItem Is Nothing Then
                    Return False
                End If
            End If
            ' Reads the header for this RefNo; if several rows match, the last one wins, and if
            ' none match, strInvOrd and strDeclDate stay empty for the INSERT.
            Sql2 = "Select * from tblResGoodsControl Where RefNo = '" & txRefNo.Text.Replace("'", "''") & "'"
            strInvOrd = ""
            strDeclDate = ""
            ds = Conn.SelectDataset(Sql2, "Header", SqlConn)
            dt = ds.Tables("Header")
            For Each dr In dt.Rows
                strInvOrd = Trim(dr("INVNO").ToString())
                ' The date is parsed with CDate from its current-culture string form, then written
                ' as "yyyy-MM-dd HH:mm:ss" for SQL and shown as "dd/MM/yyyy" on screen.
                strDeclDate = CDate(dr("INVDate").ToString()).ToString("yyyy-MM-dd HH:mm:ss")
                txInvNo_Inv.Text = strInvOrd
                txInvoicedate.Text = (CDate(dr("INVDate").ToString())).ToString("dd/MM/yyyy")
            Next

            Dim iMaxItemno As Integer
            iMaxItemno = 0
            Dim strFindItemNo As String
            strFindItemNo = ""
            Dim strSqlInvItem As String
            ' Looks for detail rows already using this invoice item under the same RefNo; the
            ' ItemNo of the last row found is compared with the item number on screen, so editing
            ' the same item passes but a different item is rejected.
            strSqlInvItem = "Select * from tblResGoodsDetail Where RefNo = '" & Trim(txRefNo.Text).Replace("'", "''") & "' and InvItem = " & strInvItem
            Dim dsInvItem As New DataSet
            Dim dtInvItem As New DataTable
            dsInvItem = Conn.SelectDataset(strSqlInvItem, "DetInvItem", SqlConn)
            dtInvItem = dsInvItem.Tables("DetInvItem")
            If dtInvItem.Rows.Count > 0 Then
                For Each drDetInv In dtInvItem.Rows
                    strFindItemNo = drDetInv("ItemNo").ToString
                Next
                ' On a new entry txItemNo_Inv is empty, so an existing row with a non-empty ItemNo
                ' blocks the insert; a NULL ItemNo reads as "" and does not.
                If strFindItemNo <> txItemNo_Inv.Text Then
                    MessageBox.Show("Invoice Item : " & txInvItem_Inv.Text & " ซ้ำกับข้อมูลใน Item No. : " & strFindItemNo & " กรุณาบันทึกใหม่", "RestrictedGoodsPermit")
                    Return False
                End If
            End If

            ' Only the insert path is handled; with an item number already on screen no statement
            ' runs and the function ends with the Boolean default, False.
            If txItemNo_Inv.Text = "" Then
                'Insert
                strId = "0"
                ' Thousands separators are removed before parsing, so "1,250.50" becomes the
                ' literal 1250.5; the rate is passed as typed, where AllowThousands in SqlNumber
                ' still accepts commas.
                Dim strQty As String = SqlNumber(Replace(Me.txInvoiceQuantity_Inv.Text, ",", ""))
                Dim strNetWt As String = SqlNumber(Replace(Me.txWeight_Inv.Text, ",", ""))
                Dim strPackNo As String = SqlNumber(Replace(Me.txPackage_Inv.Text, ",", ""))
                Dim strAmtForeign As String = SqlNumber(Replace(Me.txFOBForeign_Inv.Text, ",", ""))
                Dim strRate As String = SqlNumber(Me.txRate_Inv.Text)
                Dim strAmtBaht As String = SqlNumber(Replace(Me.txFOBBath_Inv.Text, ",", ""))
                If strQty Is Nothing OrElse strNetWt Is Nothing OrElse strPackNo Is Nothing OrElse strAmtForeign Is Nothing OrElse strRate Is Nothing OrElse strAmtBaht Is Nothing Then
                    Return False
                End If
                ' Every text value has single quotes doubled so it stays inside its SQL string
                ' literal; numbers go in unquoted from SqlNumber, Status is fixed to "N" and
                ' LastUpdate comes from getdate() on the server.
                strInsquery = "INSERT INTO [dbo].[tblResGoodsDetail]([RefNo],[ItemNo],[InvNo],[InvDate],[InvItem],[DeclarItem],[DescTH],[DescEN],[DGDescTH],[DGDescEN],[BrandName]"
                strInsquery += " ,[DGGoodsInform],[Characteristic],[TariffCode],[StatisticalCode],[RestrictedGoodsCode],[Qty],[QtyUnit],[NetWt],[NetWtUnit],[PackNo],[PackUnit]"
                strInsquery += " ,[Origin],[Purchase],[InvAmtForeign],[Currency],[ExchangeRate],[InvAmtBaht],[GLocationCode],[GLocationName],[Address],[District],[SubProvince]"
                strInsquery += " ,[Province],[Postcode],[Tel],[Fax],[Manufacture],[Remark],[CertificateAnalysis],[Status],[LastUpdate],[LastUser],[ProductID],[GOVCode])"
                strInsquery += " VALUES('" & txRefNo.Text.Replace("'", "''") & "'," & strId & ",'"
                strInsquery += strInvOrd.Replace("'", "''") & "','" & strDeclDate & "'," & strInvItem & "," & strDeclItem & ",'"
                strInsquery += txtGoodsDescriptionThai_Inv.Text.Replace("'", "''") & "','" & txtGoodsDescriptionEnglish_Inv.Text.Replace("'", "''") & "','" & txDGGoodsTH_Inv.Text.Replace("'", "''") & "','"
                strInsquery += txDGGoodsEN_Inv.Text.Replace("'", "''") & "','" & txBrand_Inv.Text.Replace("'", "''") & "'"
                ' The tariff text goes through FullZeroRunning with length 12 before quoting.
                strInsquery += " ,'" & txDGGoodsINform_Inv.Text.Replace("'", "''") & "','" & txCharacteristic_Inv.Text.Replace("'", "''") & "','" & Replace(FullZeroRunning(Me.txTariff_Inv.Text, 12), "'", "''") & "','" & txStatCode_Inv.Text.Replace("'", "''") & "','" & Me.cbResGoods_Inv.Text.Replace("'", "''") & "'," & strQty & ",'" & Me.cbInvoiceQuantityUnit_Inv.Text.Replace("'", "''") & "'," & strNetWt & ",'" & Me.cbWeightUnit.Text.Replace("'", "''") & "'," & strPackNo & ",'" & Me.cbPackageUnit_Inv.Text.Replace("'", "''") & "'"
                strInsquery += ",'" & Me.cbOriginCountry_Inv.Text.Replace("'", "''") & "','" & Me.cbPurchaseCountry_Inv.Text.Replace("'", "''") & "'," & strAmtForeign & ",'" & cbCurr_Inv.Text.Replace("'", "''") & "'," & strRate & "," & strAmtBaht & ",'" & Me.txLocattionCode_Inv.Text.Replace("'", "''") & "','" & Me.txLocationName_Inv.Text.Replace("'", "''") & "','" & Me.txt_address.Text.Replace("'", "''") & "','" & Me.txt_district.Text.Replace("'", "''") & "','" & Me.txt_subprovince.Text.Replace("'", "''") & "'"
                strInsquery += ",'" & Me.txt_province.Text.Replace("'", "''") & "','" & Me.txt_postcode.Text.Replace("'", "''") & "','" & Me.txt_Tel.Text.Replace("'", "''") & "','" & Me.txt_Fax.Text.Replace("'", "''") & "'"
                strInsquery += ",'" & txManufacture_Inv.Text.Replace("'", "''") & "','" & txRemark_Inv.Text.Replace("'", "''") & "','" & txCertificateAnalysis_Inv.Text.Replace("'", "''") & "','" & "N" & "',getdate(),'" & Replace(sLoginUser, "'", "''") & "','" & cbProduct.Text.Replace("'", "''") & "','" & cbGov.Text.Replace("'", "''") & "')"

                Try
                    blSelect = Conn.Update_Insert_Delete_Data(strInsquery, SqlConn)
                Catch insExc As SqlException
                    Dim strErr As String
                    strErr = ""
                    If InStr(UCase(insExc.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        strErr = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(insExc.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        strErr = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(insExc.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                        strErr = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        strErr = "Other Error is Not Save"
                    End If
                    Return False
                End Try
                If blSelect Then
                    txItemNo_Inv.Text = strId
                    ' For users whose role is not "N", with both issue and licence number filled,
                    ' the save continues into btn_saveDetail_Click with the same sender and
                    ' arguments.
                    If sRole <> "N" Then
                        If Me.txIssue.Text <> "" And Me.txLicenseNo.Text <> "" Then
                            btn_saveDetail_Click(sender, e)
                        End If
                    End If
                    Return True
                End If
            End If
        Catch sqlExc As SqlException
            Dim strMsg As String
            strMsg = ""
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Parses with the invariant culture so a dot is always the decimal point and commas are group
    ''' separators; "1,234.5" gives "1234.5", "1e3" gives "1000" through NumberStyles.Float, and
    ''' "abc" or "" gives Nothing.
    ''' </summary>
    Private Function SqlNumber(text As String) As String
        Dim value As Decimal
        If Decimal.TryParse(Trim(text), NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.InvariantCulture, value) Then
            Return value.ToString(CultureInfo.InvariantCulture)
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' bl is a one-based item number as text; for "3" the list item whose text is "3" is
    ''' deselected, index 2 is selected and scrolled into view.
    ''' </summary>
    Private Sub goItemno(bl As String)
        Try
            Dim i As Integer
            i = CInt(bl) - 1
            ' Numbers of 1 or below leave the selection unchanged.
            If i > 0 Then
                If Trim(bl) <> "" Then
                    Dim idx As Integer
                    idx = Me.lvInvDet.FindItemWithText(Trim(bl)).Index
                    Me.lvInvDet.Items(idx).Selected = False
                End If
                Me.lvInvDet.Refresh()
                Me.lvInvDet.Focus()
                Me.lvInvDet.Items(i).Selected = True
                Me.lvInvDet.EnsureVisible(i)
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region
#Region "Search Droplist"

    Private Sub cbDischarge_DropDown(sender As Object, e As EventArgs) Handles cbDischarge.DropDown
        Dim sql As String
        ' Each entry shows as "code | name"; the Leave and change handlers depend on that pipe to
        ' split the code back out.
        sql = " Select lodgement_code,lodgement_code +' | '+lodgement_name as show from port_lodgement order by lodgement_code"
        Set_Dropdown(sql, "tblFac", cbDischarge, "show", "port_lodgement")

    End Sub

    Private Sub cbDischarge_KeyDown(sender As Object, e As KeyEventArgs) Handles cbDischarge.KeyDown
        DDLshowlist(cbDischarge, e)

    End Sub

    Private Sub cbDischarge_KeyUp(sender As Object, e As KeyEventArgs) Handles cbDischarge.KeyUp
        ' Enter is turned into Tab so the user moves to the next field after picking a port.
        If Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If

    End Sub

    Private Sub cbDischarge_Leave(sender As Object, e As EventArgs) Handles cbDischarge.Leave
        Dim xtitle As String = ""
        Dim strSQL As String
        ' A pipe in the text means a list entry was picked; free text without a pipe skips the
        ' lookup and leaves txDischarge as it was.
        Dim parts As String() = Split(cbDischarge.Text, "|")
        Dim p As Integer = UBound(parts)
        If UBound(parts) > 0 Then
            ' parts(0) keeps the space before the pipe, as in "BKK " from "BKK | Bangkok"; SQL
            ' Server's = ignores trailing spaces, so the code still matches.
            xtitle = " Select * from port_lodgement where lodgement_code = '" & parts(0).Replace("'", "''") & "'"
            Set_Dropdown2(xtitle, "port_lodgement", cbDischarge, "lodgement_code")
            SqlConn = Conn.OpenConnection()

            strSQL = " Select * from port_lodgement where lodgement_code = '" & parts(0).Replace("'", "''") & "'"
            sSQLrec = Conn.SelectDataset(strSQL, "port_lodgement", SqlConn)
            dt = sSQLrec.Tables("port_lodgement")
            ' If no row matches, the name box keeps its old value; with several rows the last name
            ' wins.
            For Each dr In dt.Rows
                txDischarge.Text = dr("lodgement_name").ToString
            Next
            Conn.CloseConnection(SqlConn)

        End If

    End Sub

    ''' <summary>
    ''' Repeats the Leave handler, so when focus leaves the box both events run the same queries.
    ''' </summary>
    Private Sub cbDischarge_LostFocus(sender As Object, e As EventArgs) Handles cbDischarge.LostFocus
        Dim xtitle As String = ""
        Dim strSQL As String
        Dim parts As String() = Split(cbDischarge.Text, "|")
        Dim p As Integer = UBound(parts)
        If UBound(parts) > 0 Then
            xtitle = " Select * from port_lodgement where lodgement_code = '" & parts(0).Replace("'", "''") & "'"
            Set_Dropdown2(xtitle, "port_lodgement", cbDischarge, "lodgement_code")
            SqlConn = Conn.OpenConnection()

            strSQL = " Select * from port_lodgement where lodgement_code = '" & parts(0).Replace("'", "''") & "'"
            sSQLrec = Conn.SelectDataset(strSQL, "port_lodgement", SqlConn)
            dt = sSQLrec.Tables("port_lodgement")
            For Each dr In dt.Rows
                txDischarge.Text = dr("lodgement_name").ToString
            Next
            Conn.CloseConnection(SqlConn)

        End If

    End Sub

    ''' <summary>
    ''' Fills only the name box, without calling Set_Dropdown2, whenever the selected value changes.
    ''' </summary>
    Private Sub cbDischarge_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbDischarge.SelectedValueChanged
        Dim xtitle As String = ""
        Dim strSQL As String
        Dim parts As String() = Split(cbDischarge.Text, "|")
        Dim p As Integer = UBound(parts)
        If UBound(parts) > 0 Then

            SqlConn = Conn.OpenConnection()

            strSQL = " Select * from port_lodgement where lodgement_code = '" & parts(0).Replace("'", "''") & "'"
            sSQLrec = Conn.SelectDataset(strSQL, "port_lodgement", SqlConn)
            dt = sSQLrec.Tables("port_lodgement")
            For Each dr In dt.Rows
                txDischarge.Text = dr("lodgement_name").ToString
            Next
            Conn.CloseConnection(SqlConn)

        End If

    End Sub

    ''' <summary>
    ''' Same lookup as SelectedValueChanged, run when the user commits a choice from the list.
    ''' </summary>
    Private Sub cbDischarge_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cbDischarge.SelectionChangeCommitted
        Dim xtitle As String = ""
        Dim strSQL As String
        Dim parts As String() = Split(cbDischarge.Text, "|")
        Dim p As Integer = UBound(parts)
        If UBound(parts) > 0 Then

            SqlConn = Conn.OpenConnection()

            strSQL = " Select * from port_lodgement where lodgement_code = '" & parts(0).Replace("'", "''") & "'"
            sSQLrec = Conn.SelectDataset(strSQL, "port_lodgement", SqlConn)
            dt = sSQLrec.Tables("port_lodgement")
            For Each dr In dt.Rows
                txDischarge.Text = dr("lodgement_name").ToString
            Next
            Conn.CloseConnection(SqlConn)

        End If


    End Sub


    Private Sub cbLoading_DropDown(sender As Object, e As EventArgs) Handles cbLoading.DropDown
        Dim sql As String
        sql = " Select lodgement_code,lodgement_code +' | '+lodgement_name as show from port_lodgement order by lodgement_code"
        ' Builds the same "code | name" list as cbDischarge, but passes "lodgement_code" as the
        ' last argument where cbDischarge passes "port_lodgement".
        Set_Dropdown(sql, "tblFac", cbLoading, "show", "lodgement_code")

    End Sub

    Private Sub cbLoading_KeyDown(sender As Object, e As KeyEventArgs) Handles cbLoading.KeyDown
        DDLshowlist(cbLoading, e)

    End Sub

    Private Sub cbLoading_KeyUp(sender As Object, e As KeyEventArgs) Handles cbLoading.KeyUp
        If Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If


    End Sub

    Private Sub cbLoading_Leave(sender As Object, e As EventArgs) Handles cbLoading.Leave
        Dim xtitle As String = ""
        Dim strSQL As String
        Dim parts As String() = Split(cbLoading.Text, "|")
        Dim p As Integer = UBound(parts)
        ' Split always returns at least one element, so this test always passes; unlike
        ' cbDischarge, text without a pipe such as "BKK" is still looked up as a code.
        If parts.Length > 0 Then
            ' An empty combo gives a single empty part, which clears the loading port name instead
            ' of querying.
            If parts(0) = "" Then
                txLoading.Text = ""
            Else
                xtitle = " Select * from port_lodgement where lodgement_code = '" & parts(0).Replace("'", "''") & "'"
                Set_Dropdown2(xtitle, "port_lodgement", cbLoading, "lodgement_code")
                SqlConn = Conn.OpenConnection()

                strSQL = " Select * from port_lodgement where lodgement_code = '" & parts(0).Replace("'", "''") & "'"
                sSQLrec = Conn.SelectDataset(strSQL, "port_lodgement", SqlConn)
                dt = sSQLrec.Tables("port_lodgement")
                For Each dr In dt.Rows
                    txLoading.Text = dr("lodgement_name").ToString
                Next
                Conn.CloseConnection(SqlConn)

            End If
        End If
    End Sub

#End Region

End Class
