' Copies one shipment's invoice data from a source database into the application's own invoice
' tables, and handles three screen events that open forms or load detail views. GetImport finds
' the reference number for an invoice, reads the shipment header and company, then walks every
' invoice under that reference. For each invoice it upserts a header row, then upserts detail
' lines, licence rows and product rows one source line at a time. SqlText and SqlNumber are
' applied to values before they are joined into the SQL strings. GetImport opens and closes the
' shared connections SqlPaperConn (source) and SqlConn (target) itself, so callers need no setup
' beyond the connection strings.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.Office.Interop
Imports System.Security.Principal
Imports System.Runtime.InteropServices.Marshal

Partial Public Class mainscreen
    Inherits System.Windows.Forms.Form

    Private Sub btNewRef_Click(sender As Object, e As EventArgs) Handles btNewRef.Click
        ' The reference number is cleared before the new form opens so that frmDeclEX does not
        ' pick up the reference of the last selected row.
        sReferenceNo = ""
        Dim FormNew As New frmDeclEX
        ' If Show fails, the message is shown and this form still closes below, so the user can
        ' end up with neither form open.
        Try
            FormNew.MdiParent = MainMenu
            FormNew.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Me.Close()
    End Sub

    Sub CloseAllChildForm()
        ' Each child of MainMenu is closed in turn; a child that cancels its own closing stays
        ' open and the loop goes on.
        For Each MdiForm As Form In MainMenu.MdiChildren
            MdiForm.Close()
        Next
    End Sub

    Private Sub lsIMHeader_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles lsIMHeader.ItemSelectionChanged
        ' ItemSelectionChanged fires on deselection as well as selection, so the detail view
        ' reloads for the row being left as well as the one chosen.
        StrSqlControl = "Select * from tblResGoodsControl "
        ' The reference number is read from the row's third column (SubItems index 2), and
        ' Setdata_Detail then loads the view from this shared value.
        sReferenceNo = lsIMHeader.Items.Item(e.ItemIndex).SubItems(2).Text
        Setdata_Detail()
    End Sub

    Private Sub lsEXHeader_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles lsEXHeader.ItemSelectionChanged
        ' The export list passes its third column straight to Setdata_3Detail instead of going
        ' through sReferenceNo.
        Setdata_3Detail(lsEXHeader.Items.Item(e.ItemIndex).SubItems(2).Text)
    End Sub

    ''' <summary>
    ''' Each single quote is doubled so the value can sit inside a quoted SQL literal, for example
    ''' O'Neil becomes O''Neil. Nothing becomes an empty string, so a missing value is written as
    ''' ''.
    ''' </summary>
    Private Shared Function SqlText(value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' The text is only validated, never reformatted: it is returned exactly as given, to be placed
    ''' unquoted in SQL. With NumberStyles.Float and the invariant culture, "12.5" and "1.5E3" pass
    ''' unchanged, while "1,200" or a comma decimal throws FormatException, which GetImport's outer
    ''' Catch reports.
    ''' </summary>
    Private Shared Function SqlNumber(value As String) As String
        Dim number As Decimal
        If Not Decimal.TryParse(value, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, number) Then
            Throw New FormatException(value)
        End If
        Return value
    End Function

    ''' <summary>
    ''' invno selects the shipment to import. It is then reused as the loop variable for every
    ''' invoice under that shipment, so after the loop it no longer holds the caller's value.
    ''' </summary>
    Private Sub GetImport(invno As String)
        Try
            Dim lNo As Integer = 0
            Dim StrSql1 As String
            Dim dr1 As DataRow
            Dim ds1 As DataSet
            Dim dt1 As DataTable
            Dim strSqlRef, strDecl As String

            ' The first connection reads the source tables (INV_DET, HDEC, COMPANY, PRODUCT…), and
            ' the second receives the tbl* writes. Both are kept in shared fields and closed on
            ' both exit paths below.
            SqlPaperConn = Conn.OpenConnection(ConStrIM)
            SqlConn = Conn.OpenConnection(StrConn)

            ds1 = New DataSet
            dt1 = New DataTable
            strSqlRef = ""
            StrSql1 = ""
            strDecl = ""
            strSqlRef = "Select distinct REFNO From INV_DET Where INVNO = '" & SqlText(invno) & "'"
            ds1 = Conn.SelectDataset(strSqlRef, "REFNO", SqlPaperConn)
            dt1 = ds1.Tables("REFNO")
            ' When the invoice appears under several references, the loop keeps only the last
            ' REFNO returned. When it appears under none, StrSql1 stays empty and the header query
            ' below finds no rows, so nothing is written.
            For Each dr1 In dt1.Rows
                StrSql1 = dr1.Item("REFNO").ToString
            Next

            ' The header and shipment tables are joined on Refno, which brings the departure date
            ' and load port into each header row.
            strsql = "Select hin.*,hd.DEPAR_DATE,hd.LOAD_PORT from HDEC hd,INV_HDR hin Where hd.Refno = hin.Refno and hin.REFNO = '" & SqlText(StrSql1) & "' "
            ds = Conn.SelectDataset(strsql, "HDEC", SqlPaperConn)
            dt = ds.Tables("HDEC")
            If dt.Rows.Count > 0 Then
                Dim ds2, ds3 As DataSet
                Dim dt2, dt3 As DataTable
                Dim str, strSqlDet, strInvList, str0, str1, str2, str3, str4, str5, str6, str7, str8, str9, strsql2 As String
                Dim strCMCODE As String
                Dim strSqlComp, strSqlInv As String

                ds2 = New DataSet
                dt2 = New DataTable

                str = ""
                strSqlDet = ""
                strInvList = ""
                str3 = ""
                str7 = ""
                str5 = ""
                str6 = ""
                str0 = ""
                str8 = ""
                str1 = ""
                str4 = ""
                str2 = ""
                str9 = ""
                strCMCODE = ""
                ' dt is reassigned to the tblProduct table inside this loop. For Each keeps
                ' enumerating the header rows it started with, but code added after the inner
                ' loops would see the product table in dt.
                For Each dr In dt.Rows
                    Try
                        ' A missing or unparsable EXIMDATE leaves the departure date empty instead
                        ' of stopping the import. A good value is normalised to the yyyy-MM-dd
                        ' HH:mm:ss text used in the SQL literals.
                        str3 = CDate(dr.Item("EXIMDATE").ToString).ToString("yyyy-MM-dd HH:mm:ss")
                    Catch ex As Exception
                        str3 = ""
                    End Try
                    strCMCODE = dr.Item("CMCODE").ToString
                    ds3 = New DataSet
                    dt3 = New DataTable
                    strSqlComp = "Select * From COMPANY Where CMCODE = '" & SqlText(strCMCODE) & "'"
                    ds3 = Conn.SelectDataset(strSqlComp, "CMCODE", SqlPaperConn)
                    dt3 = ds3.Tables("CMCODE")
                    ' When several COMPANY rows match, the last one supplies the tax id, branch
                    ' and Thai name. When none match, all three are written as empty strings.
                    If dt3.Rows.Count > 0 Then
                        For Each dr3 As DataRow In dt3.Rows
                            str7 = dr3.Item("TAX_ID").ToString
                            str5 = FullZero(dr3.Item("BRANCH_NO").ToString, 6)
                            str6 = dr3.Item("PREFIX_TH").ToString & dr3.Item("THAIDESCR").ToString
                        Next
                    Else
                        str7 = ""
                        str5 = ""
                        str6 = ""
                    End If
                    str8 = dr.Item("VESNAME1").ToString
                    str1 = dr.Item("DESCTRY").ToString
                    ' Destination country is always TH. The purchase-country field str2 is always
                    ' empty.
                    str4 = "TH"
                    str2 = ""
                    str9 = dr.Item("LOAD_PORT").ToString

                    Dim ds6 As DataSet
                    Dim dt7 As DataTable
                    ds6 = New DataSet
                    dt7 = New DataTable
                    ' The invoice numbers under the reference are joined into one comma list and
                    ' then split again. For example, rows "INV1 " and "INV2" give "INV1,INV2", and
                    ' the loop below then visits INV1 and INV2.
                    strSqlInv = "select distinct INVNO from INV_DET Where REFNO = '" & SqlText(StrSql1) & "'"
                    ds6 = Conn.SelectDataset(strSqlInv, "InvDetail", SqlPaperConn)
                    dt7 = ds6.Tables("InvDetail")
                    If dt7.Rows.Count > 0 Then
                        For Each dr6 As DataRow In dt7.Rows
                            ' strInvList is declared outside the header loop, so when the join
                            ' returns more than one header row, later rows append to the list
                            ' built by earlier ones.
                            If Trim(strInvList) = "" Then
                                strInvList = Trim(dr6.Item("INVNO").ToString)
                            Else
                                strInvList = strInvList & "," & Trim(dr6.Item("INVNO").ToString)
                            End If
                        Next
                    End If
                    Dim sINVDetail() As String
                    sINVDetail = Split(strInvList, ",")
                    Dim i As Integer
                    For i = 0 To sINVDetail.Length - 1
                        invno = Trim(sINVDetail(i))
                        If Trim(invno) <> "" Then
                            lNo = 0
                            ' SelectData's result is treated as a row count: zero or less means
                            ' the invoice is new and gets an insert.
                            lNo = Conn.SelectData("Select * from tblINV_HDR Where INVNO = '" & SqlText(invno) & "'", "cnt", SqlConn)
                            If lNo <= 0 Then
                                str = "Insert Into tblINV_HDR(INVNO, COMP_NAME, DEPAR_DATE, COMP_TAX, COMP_BRANC, VES_NAME, PUR_CO, DES_CO, LOAD_PORT, DISC_PORT)"
                                str = str & "values('" & SqlText(invno) & "','" & SqlText(str6) & "','" & SqlText(str3) & "','" & SqlText(str7) & "','" & SqlText(FullZero(str5, 6)) & "','" & SqlText(str8) & "','" & SqlText(str1) & "','" & SqlText(str4) & "','" & SqlText(str2) & "','" & SqlText(str9) & "')"

                                Conn.Update_Insert_Delete_Data(str, SqlConn)
                            Else
                                ' An existing header only has its shipment fields refreshed.
                                ' Company name, tax id and branch keep the values from the first
                                ' insert.
                                str = " update tblINV_HDR Set DEPAR_DATE = '" & SqlText(str3) & "', VES_NAME = '" & SqlText(str8) & "', PUR_CO = '" & SqlText(str1) & "', DES_CO = '" & SqlText(str4) & "', LOAD_PORT = '" & SqlText(str2) & "', DISC_PORT = '" & SqlText(str9) & "'"
                                str = str & " where INVNO = '" & SqlText(invno) & "'"
                                Conn.Update_Insert_Delete_Data(str, SqlConn)
                            End If

                            strSqlDet = "Select ind.* From INV_DET ind Where ind.REFNO = '" & SqlText(StrSql1) & "' and ind.INVNO = '" & SqlText(invno) & "' "
                            ds2 = Conn.SelectDataset(strSqlDet, "DDEC", SqlPaperConn)
                            dt2 = ds2.Tables("DDEC")
                            Dim strDet, strU0, strU1, strU2, strU4, strU7, strU11, strU12, strU13, strU15, strU16, strU17, strU18, strU23, strU26, strU27, strU28, strU31, strU35, strU36, strU41, strU42, strU43, strU46, str24, str32, str44 As String

                            ' The detail values are reset once per invoice, not per line, so a
                            ' value left unset on one line carries over to the next line of the
                            ' same invoice.
                            strDet = ""
                            strU0 = ""
                            strU1 = ""
                            strU13 = ""
                            strU41 = ""
                            strU16 = ""
                            strU35 = ""
                            strU42 = ""
                            strU11 = ""
                            strU12 = ""
                            strU31 = ""
                            strU46 = ""
                            strU4 = ""
                            strU7 = ""
                            strU27 = ""
                            strU26 = ""
                            strU43 = ""
                            str44 = ""
                            str24 = ""
                            strU28 = ""
                            strU23 = ""
                            strU2 = ""
                            strU15 = ""
                            str32 = ""
                            strU36 = ""
                            strU17 = ""
                            strU18 = ""

                            For Each dr2 As DataRow In dt2.Rows
                                Dim strsql3, strUpd, str10 As String
                                Dim dr4 As DataRow
                                Dim ds4 As DataSet
                                Dim dt4 As DataTable

                                strU23 = dr2.Item("INVNO").ToString
                                Try
                                    ' When INVDATE cannot be parsed, strU2 keeps the date from the
                                    ' previous line of this invoice, or stays empty for the first
                                    ' line.
                                    strU2 = CDate(dr2.Item("INVDATE").ToString).ToString("yyyy-MM-dd HH:mm:ss")
                                Catch ex As Exception

                                End Try
                                strU0 = dr2.Item("ITEM").ToString
                                str32 = dr2.Item("PRODUCT_ID").ToString
                                strU1 = dr2.Item("DES1").ToString & dr2.Item("DES2").ToString & dr2.Item("DES3").ToString
                                strU41 = dr2.Item("THDES1").ToString & dr2.Item("THDES2").ToString & dr2.Item("THDES3").ToString
                                ' An empty QTY, WEIGHT, NUM_PACKITEM, AMTF, AMTB or INVEXCH
                                ' becomes "0" so the unquoted numeric slot in the SQL is never
                                ' blank. Non-empty values still go through SqlNumber, which
                                ' rejects text like "1,200".
                                If dr2.Item("QTY").ToString = "" Then
                                    strU11 = "0"
                                Else
                                    strU11 = dr2.Item("QTY").ToString
                                End If

                                strU12 = dr2.Item("QTYU").ToString

                                If dr2.Item("WEIGHT").ToString = "" Then
                                    strU31 = "0"
                                Else
                                    strU31 = dr2.Item("WEIGHT").ToString
                                End If

                                strU46 = dr2.Item("WEIGHTU").ToString

                                If dr2.Item("NUM_PACKITEM").ToString = "" Then
                                    strU4 = "0"
                                Else
                                    strU4 = dr2.Item("NUM_PACKITEM").ToString
                                End If

                                strU7 = dr2.Item("UNIT_PACKITEM").ToString

                                If dr2.Item("AMTF").ToString = "" Then
                                    strU27 = "0"
                                Else
                                    strU27 = dr2.Item("AMTF").ToString
                                End If

                                If dr2.Item("AMTB").ToString = "" Then
                                    strU26 = "0"
                                Else
                                    strU26 = dr2.Item("AMTB").ToString
                                End If

                                strU43 = dr2.Item("PURCTY").ToString
                                ' PURCTY from the source is written to ORICTRY, while the PURCTY
                                ' column always receives this empty string.
                                str44 = ""

                                str24 = dr2.Item("INVCURR").ToString
                                If dr2.Item("INVEXCH").ToString = "" Then
                                    strU28 = "0"
                                Else
                                    strU28 = dr2.Item("INVEXCH").ToString
                                End If

                                strU16 = dr2.Item("BRAND").ToString

                                strU35 = dr2.Item("TARCL").ToString
                                strU42 = dr2.Item("TARST").ToString

                                strsql3 = "Select * from PRODUCT Where PRODUCT_ID = '" & SqlText(Trim(str32)) & "' and CMCODE = '" & SqlText(strCMCODE) & "'"
                                ds4 = New DataSet
                                dt4 = New DataTable
                                ds4 = Conn.SelectDataset(strsql3, "Product", SqlPaperConn)
                                dt4 = ds4.Tables("Product")
                                ' CHARACT comes from the last matching PRODUCT row for this
                                ' product and company, or is empty when none match.
                                If dt4.Rows.Count > 0 Then
                                    For Each dr4 In dt4.Rows
                                        strU36 = dr4.Item("CHARACT").ToString
                                    Next
                                Else
                                    strU36 = ""
                                End If

                                strsql3 = "Select * from PRODUCT_PERMIT2 Where PRODUCT_ID = '" & SqlText(Trim(str32)) & "' and CMCODE = '" & SqlText(strCMCODE) & "'"
                                ds4 = Conn.SelectDataset(strsql3, "PERMIT2", SqlPaperConn)
                                dt4 = ds4.Tables("PERMIT2")
                                ' One licence row is kept per invoice, product and issuer. On a
                                ' second import only its LicenseNo is overwritten. After the loop,
                                ' strU17 and strU18 hold the last permit's values, and those go to
                                ' tblProduct.
                                If dt4.Rows.Count > 0 Then
                                    For Each dr4 In dt4.Rows
                                        strU17 = dr4.Item("PERMITISSUE").ToString
                                        strU18 = dr4.Item("PERMITNO").ToString

                                        str10 = ""

                                        If Conn.SelectData("Select * from tblINV_ATH Where INVOICE = '" & SqlText(strU23) & "' and PRODUCT_ID = '" & SqlText(str32) & "' and LicenseIssue = '" & SqlText(strU17) & "'", "ccc", SqlConn) <= 0 Then
                                            str10 = "Insert INTO tblINV_ATH(INVOICE,PRODUCT_ID,LicenseIssue,LicenseNo)"
                                            str10 = str10 & "values('" & SqlText(strU23) & "','" & SqlText(str32) & "','" & SqlText(strU17) & "','" & SqlText(strU18) & "')"

                                            Conn.Update_Insert_Delete_Data(str10, SqlConn)
                                        Else
                                            str10 = "Update tblINV_ATH Set LicenseNo = '" & SqlText(strU18) & "' "
                                            str10 = str10 & " Where INVOICE = '" & SqlText(strU23) & "' and PRODUCT_ID = '" & SqlText(str32) & "' and LicenseIssue = '" & SqlText(strU17) & "'"
                                            Conn.Update_Insert_Delete_Data(str10, SqlConn)
                                        End If


                                    Next
                                Else
                                    strU17 = ""
                                    strU18 = ""
                                End If

                                ' The product master is keyed by product id and the shared sTaxNo.
                                ' An existing row only has characteristic, origin and licence
                                ' refreshed, while descriptions, tariff and brand stay as first
                                ' inserted.
                                strsql2 = "select * from tblProduct where ProductID = '" & SqlText(str32) & "' and TaxNo = '" & SqlText(sTaxNo) & "'"
                                ds = Conn.SelectDataset(strsql2, "tblProduct", SqlConn)
                                dt = ds.Tables("tblProduct")
                                If dt.Rows.Count > 0 Then
                                    strUpd = "Update tblProduct Set Characteristic = '" & strU36.Replace("'", "''") & "',OriginCN = '" & SqlText(strU43) & "',License" &
                                    "Issue = '" & SqlText(strU17) & "',LicenseNo = '" & SqlText(strU18) & "'"
                                    strUpd = strUpd & " where ProductID = '" & SqlText(str32) & "' and TaxNo = '" & SqlText(sTaxNo) & "'"
                                    Conn.Update_Insert_Delete_Data(strUpd, SqlConn)

                                Else
                                    Dim strP As String

                                    ' A failed product insert is swallowed so that the invoice
                                    ' detail below is still written.
                                    Try
                                        strP = "Insert INTO tblProduct(TaxNo, ProductID, RestrictedGoodsCode, TariffCode, StatisticalCode, DescTH, DescEN, DGDescTH, DGDescEN, BrandName, DGGoodsInform,Characteristic,OriginCN,LicenseIssue,LicenseNo)"
                                        ' The new product row takes its TaxNo from the source
                                        ' company's TAX_ID (str7) rather than sTaxNo.
                                        ' RestrictedGoodsCode and the DG fields are left empty.
                                        strP = strP & "values('" & SqlText(str7) & "','" & SqlText(str32) & "','','" & SqlText(strU35) & "','" & SqlText(strU42) & "','" & strU41.Replace("'", "''") & "','" & strU1.Replace("'", "''") & "','','','" & strU16.Replace("'", "''") & "','','" & strU36.Replace("'", "''") & "','" & SqlText(strU43) & "','" & SqlText(strU17) & "','" & SqlText(strU18) & "')"
                                        Conn.Update_Insert_Delete_Data(strP, SqlConn)
                                    Catch ex As Exception

                                    End Try

                                End If

                                Dim l As Integer = 0

                                ' Detail rows are keyed by invoice number plus item number.
                                ' Re-importing updates the existing line in place rather than
                                ' adding a duplicate.
                                l = Conn.SelectData("Select * from tblINV_DET Where INVNO = '" & SqlText(strU23) & "' and INVITEM = '" & SqlText(strU0) & "'", "cntD", SqlConn)
                                If l <= 0 Then
                                    strDet = "INSERT INTO tblINV_DET(INVNO,INVITEM,INVDATE,THDESC,ENDESC,BRAND,TARCL,TARST,QTY,QTYU,WEIGHT,WEIGHTU,NUMPKG,UNITPKG,ORICTRY,PURCTY,AMTF,INVCURR,INVEXCH,AMTB,PRODUCTID,Characteristic)"
                                    ' Item number, quantities, weight, package count, amounts and
                                    ' exchange rate go in unquoted, so any one non-numeric value
                                    ' throws before this insert and ends the whole import.
                                    strDet = strDet & "VALUES('" & SqlText(strU23) & "'," & SqlNumber(strU0) & ",'" & SqlText(strU2) & "','" & strU41.Replace("'", "''") & "','" & strU1.Replace("'", "''") & "','" & strU16.Replace("'", "''") & "','" & SqlText(strU35) & "','" & SqlText(strU42) & "'," & SqlNumber(strU11) & ",'" & SqlText(strU12) & "'," & SqlNumber(strU31) & ",'" & SqlText(strU46) & "'," & SqlNumber(strU4) & ",'" & SqlText(strU7) & "','" & SqlText(strU43) & "','" & SqlText(str44) & "'," & SqlNumber(strU27) & ",'" & SqlText(str24) & "'," & SqlNumber(strU28) & "," & SqlNumber(strU26) & ",'" & SqlText(str32) & "','" & strU36.Replace("'", "''") & "')"

                                    Conn.Update_Insert_Delete_Data(strDet, SqlConn)
                                Else
                                    strDet = "Update tblINV_DET Set INVDATE = '" & SqlText(strU2) & "',THDESC = '" & strU41.Replace("'", "''") & "',ENDESC = '" & strU1.Replace("'", "''") & "',BRAND = '" & strU16.Replace("'", "''") & "',TARCL = '" & SqlText(strU35) & "',TARST = '" & SqlText(strU42) & "'"
                                    strDet = strDet & ",QTY = " & SqlNumber(strU11) & ",QTYU = '" & SqlText(strU12) & "',WEIGHT = " & SqlNumber(strU31) & ",WEIGHTU = '" & SqlText(strU46) & "',NUMPKG = " & SqlNumber(strU4) & ",UNITPKG = '" & SqlText(strU7) & "',ORICTRY = '" & SqlText(strU43) & "',PURCTY = '" & SqlText(str44) & "',AMTF = " & SqlNumber(strU27)
                                    strDet = strDet & ",INVCURR = '" & SqlText(str24) & "',INVEXCH = " & SqlNumber(strU28) & ",AMTB = " & SqlNumber(strU26) & ",PRODUCTID = '" & SqlText(str32) & "',Characteristic = '" & strU36.Replace("'", "''") & "' "
                                    strDet = strDet & " Where invno = '" & SqlText(strU23) & "' and INVITEM = " & SqlNumber(strU0)

                                    Conn.Update_Insert_Delete_Data(strDet, SqlConn)
                                End If
                            Next
                            ' The header's INVDATE is set from the last date read among this
                            ' invoice's lines. When no line had a usable date, the header date is
                            ' left untouched.
                            If strU2 = "" Then

                            Else
                                str = "Update tblINV_HDR Set INVDATE = '" & SqlText(strU2) & "' Where INVNO = '" & SqlText(invno) & "'"
                                Conn.Update_Insert_Delete_Data(str, SqlConn)
                            End If
                        End If
                    Next

                Next
            End If
            ' Each statement is sent on its own, and GetImport has no rollback of its own. After a
            ' failure part-way, rows written earlier stay, and a re-run updates them through the
            ' existence checks above.
            Conn.CloseConnection(SqlConn)
            Conn.CloseConnection(SqlPaperConn)
        Catch ex As Exception
            ' Both connections are closed before the message so that a failed import does not
            ' leave them open for the next call.
            Conn.CloseConnection(SqlConn)
            Conn.CloseConnection(SqlPaperConn)
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
