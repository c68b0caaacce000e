' A Windows form that looks up restricted-goods records by reference number, shows their header
' and item rows in two list views, and exports them to an Excel workbook. The reference combo is
' refilled from tblResGoodsControl each time it drops down. Preview (also run from Load when
' sReferenceNo is set) calls Setdata_byRef. The export button saves the chosen folder to
' tblOwnerFreeZone and then calls ExcelExport, which writes a quoted CSV line by line through
' Wlog, has Excel save it as .xls and deletes the CSV. Most methods reuse the class-level sSQLrec,
' dt and dr and the shared SqlConn, opening and closing the connection around their own queries.
Imports System.IO
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports System.Text
Public Class Frm_RestrictedReport

    Public FormSel1 As String
    Public FormSel2 As String
    Public FormSel3 As String
    ''' <summary>
    ''' Every query in this form goes through Conn, built on modGParam.StrConn, using its
    ''' OpenConnection, SelectDataset and CloseConnection calls.
    ''' </summary>
    Dim Conn As New Cls_connection(modGParam.StrConn)
    ''' <summary>
    ''' Wlog writes the export CSV: WriteLog for a line when the file does not exist yet, AppendLog
    ''' for every later line.
    ''' </summary>
    Dim Wlog As New Cls_WriteFile

    ''' <summary>
    ''' Each query method overwrites sSQLrec, so its tables are only valid until the next query
    ''' runs.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim sSQLda As New SqlDataAdapter

    Dim changes As DataSet
    ''' <summary>
    ''' dt and dr are shared loop variables for Load, ExcelExport and Setdata_byRef; each of these
    ''' methods reassigns them before reading.
    ''' </summary>
    Dim ds As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow

    Dim ds2 As New DataSet
    Dim dt2 As DataTable
    Dim dr2 As DataRow
    ''' <summary>
    ''' AnyData holds the cells of one ListViewItem; its first entry is always an empty string, so
    ''' the data starts in the second column.
    ''' </summary>
    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim indexUpdate As String = ""
    ''' <summary>
    ''' Points to a .rpt file in the Report folder under the application directory.
    ''' </summary>
    Dim CurrentReports As String = My.Application.Info.DirectoryPath & "\Report\TransactionReport5.rpt"

    ''' <summary>
    ''' suffix is indexed by digit position from the right plus one: index 1 (units) is empty, 2 is
    ''' the tens word, and so on up to 7, the millions word; Speak and speakStang never use index 0.
    ''' </summary>
    Dim suffix() As String = {"", "", "สิบ", "ร้อย", "พัน", "หมื่น", "แสน", "ล้าน"}
    ''' <summary>
    ''' numSpeak maps a digit to its Thai word; index 0 is empty, so zero digits add nothing.
    ''' </summary>
    Dim numSpeak() As String = {"", "หนึ่ง", "สอง", "สาม", "สี่", "ห้า", "หก", "เจ็ด", "แปด", "เก้า"}
    ''' <summary>
    ''' charcd is the double-quote character; fields are wrapped in it so that commas inside a value
    ''' stay within one CSV field.
    ''' </summary>
    Dim charcd As String = Convert.ToChar(34)
    ''' <summary>
    ''' scase picks the format: "1" gives two decimals with thousands separators, "2" strips commas,
    ''' "3" gives no decimals, "4" gives three decimals. For example, "1234.5" with "1" gives
    ''' "1,234.50", and "1,234.50" with "2" gives "1234.50". Empty or "." input is returned as is;
    ''' any other scase returns Nothing. CDec parses with the current culture and throws on text it
    ''' cannot read.
    ''' </summary>
    Private Function FormatNumber(ByVal numstring As String, ByVal scase As String) As String
        Dim str_textout As String
        Dim decout As Decimal

        If scase = "1" Then 'comma 2 decimal
            If numstring = "" Or numstring = "." Then
                str_textout = numstring
            Else
                decout = CDec(numstring)
                str_textout = decout.ToString("##,##0.00")
            End If
        ElseIf scase = "2" Then 'decimal 2 comma
            If numstring = "" Or numstring = "." Then
                str_textout = numstring
            Else
                str_textout = Replace(numstring, ",", "")
            End If
        ElseIf scase = "3" Then 'comma 0 decimal
            If numstring = "" Or numstring = "." Then
                str_textout = numstring
            Else
                ' "1234.4" with scase "3" gives "1,234"; the decimals are rounded away rather than
                ' shown.
                decout = CDec(numstring)
                str_textout = decout.ToString("##,##0")
            End If
        ElseIf scase = "4" Then 'comma 3 decimal
            If numstring = "" Or numstring = "." Then
                str_textout = numstring
            Else
                decout = CDec(numstring)
                str_textout = decout.ToString("##,##0.000")
            End If
        End If
        Return str_textout
    End Function
    ''' <summary>
    ''' Runs from cbRefNo_KeyDown. Keys with codes below Space, such as Enter, Escape or Backspace,
    ''' close the list. Any other key except Shift opens the list at 250 pixels high if it is
    ''' closed.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        With cbo
            If e.KeyCode = Keys.ShiftKey Then ' Shift, held for a capital, leaves the list as it is
            ElseIf e.KeyCode < Keys.Space Then '< spacebar
                .DroppedDown = False
            ElseIf Not .DroppedDown Then
                .DropDownHeight = 250
                .DroppedDown = True
            End If
        End With
    End Function

    ''' <summary>
    ''' Binds the combo to the query result: display_name is the visible column and value_name
    ''' supplies SelectedValue. Any failure is swallowed after the connection is closed, and the
    ''' combo keeps its previous contents.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, _
                                  ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")

            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 300
            End With
            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try

    End Function
    ''' <summary>
    ''' Does not bind. It writes each row's display_name value into the combo text in turn, so the
    ''' last row's value is left showing; an empty result leaves the text unchanged.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, _
                                  ByVal display_name As String)

        Dim row As DataRow
        Dim dt As New DataTable
        Try
            SqlConn = Conn.OpenConnection("")

            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)

            dt = sSQLrec.Tables(table_name)
            For Each row In dt.Rows

                cb_name.Text = row.Item(display_name).ToString

            Next
            With cb_name
                .ValueMember = display_name
            End With
            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try

    End Function
    ''' <summary>
    ''' Like Set_Dropdown2, but it also writes each row's value_name into txt_name. Both controls
    ''' end up holding values from the same, last row.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, _
                                  ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)

        Dim row As DataRow
        Dim dt As New DataTable
        Try
            SqlConn = Conn.OpenConnection("")

            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)

            dt = sSQLrec.Tables(table_name)
            For Each row In dt.Rows

                cb_name.Text = row.Item(display_name).ToString
                txt_name.Text = row.Item(value_name).ToString

            Next
            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try

    End Function
    ''' <summary>
    ''' When sReferenceNo is non-blank, the combo is locked to it and the preview runs at once,
    ''' before the saved report folder is read. PATHREPORT is then loaded into txPath: with several
    ''' tblOwnerFreeZone rows the last one read wins, and with none txPath keeps its existing text.
    ''' </summary>
    Private Sub Frm_Report_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BringToFront()
        If Trim(sReferenceNo) <> "" Then
            cbRefNo.Text = sReferenceNo
            cbRefNo.Enabled = False
            Call btPreview_Click(sender, e)
        Else
            cbRefNo.Enabled = True
        End If

        Dim sSQL As String
        Dim reccount As Integer

        SqlConn = Conn.OpenConnection("")
        sSQL = " Select * from tblOwnerFreeZone"
        ' The row count gates the dataset query, so an empty table skips the loop.
        reccount = Conn.SelectData(sSQL, "tblOwnerFreeZone", SqlConn)
        If reccount > 0 Then


            sSQLrec = Conn.SelectDataset(sSQL, "tblOwnerFreeZone", SqlConn)
            dt = sSQLrec.Tables("tblOwnerFreeZone")
            For Each dr In dt.Rows

                txPath.Text = dr.Item("PATHREPORT").ToString

            Next
        End If
        Conn.CloseConnection(SqlConn)

    End Sub
    Private Sub SetReport(ByVal ReferenceNo As String)
    End Sub


    ''' <summary>
    ''' Builds the CSV in this order: a "Header Line" marker, a blank line, a column line and one
    ''' line per control row; then a blank line, a "Detail Line" marker and a blank line. Each item
    ''' then gets its column line, its data line, a "Product Detail Line" marker, its lot lines when
    ''' it has any, and a dashed separator. The CSV is then converted to .xls through Excel interop.
    ''' </summary>
    Private Sub ExcelExport(ByVal ReferenceNo As String)
        Dim sSQL As String

        Dim myDataset1 As New DataSet()
        Dim dt1 As New DataTable()
        Dim dr1 As Object
        Dim DataLine1, DataLine2 As String
        Dim SaveCultureInfo As System.Globalization.CultureInfo
        Dim PathFile As String
        Dim ExtFile As String
        Dim LineData As String = ""
        Dim FilterCriteria As String = ""
        Dim StrSql As String = ""
        Dim strword As String = ""

        Dim CompanyTaxNo, CompanyBranch, CompanyName, RestrictedgoodspermitNo, RestrictedgoodspermitDate, InvoiceNo, InvoiceDate As String
        Dim ConsignmentCN, DestinationCN, DischargePort, LoadPort, VesselName, GOVCode As String
        Dim qty As String
        Dim qty_unit As String

        Dim ProductID, LicenseNo As String
        Dim DescTH, DescEN, ItemNo, Characteristic As String
        Dim Refno, NetWt, Netwtunit, TariffCode, StatCode, Origin As String

        Dim strRDT1, strDataDate1, strDataDate2, strDataDate3, strDataDate4, strDataDate5 As String
        Dim strQty1, strQty2 As String
        Dim dsRDT1 As DataSet
        Dim dtRDT1 As DataTable

        ' A non-blank txPath replaces modGParam.ReportPath, with a backslash added.
        If Trim(txPath.Text) <> "" Then
            modGParam.ReportPath = txPath.Text & "\"
        End If
        ' Collapses doubled backslashes, so "C:\Out\" plus the added "\" becomes "C:\Out\". For a
        ' network path the leading "\\" is kept and only the text after it is normalised.
        If modGParam.ReportPath.StartsWith("\\") Then
            modGParam.ReportPath = "\\" & modGParam.ReportPath.Substring(2).Replace("\\", "\")
        Else
            modGParam.ReportPath = modGParam.ReportPath.Replace("\\", "\")
        End If
        If Directory.Exists(modGParam.ReportPath) = False Then
            MkDir(modGParam.ReportPath)
        End If
        ' Both names carry the reference and a timestamp to the second; the CSV is a working file
        ' and the XLS is the kept result.
        PathFile = modGParam.ReportPath & "RestrictedGoodsReport_" & ReferenceNo & "_" & Now.ToString("yyyyMMddHHmmss") & ".csv"
        ExtFile = modGParam.ReportPath & "RestrictedGoodsReport_" & ReferenceNo & "_" & Now.ToString("yyyyMMddHHmmss") & ".xls"

        ' Removing an existing CSV makes the first write below go through WriteLog and start a
        ' fresh file.
        If System.IO.File.Exists(PathFile) Then
            System.IO.File.Delete(PathFile)
        End If

        ' Each write checks whether the file exists: the first write creates it and every later
        ' one appends. The same pattern repeats for every line below.
        LineData = "Header Line"
        If System.IO.File.Exists(PathFile) Then
            Wlog.AppendLog(PathFile, LineData)
        Else
            Wlog.WriteLog(PathFile, LineData)
        End If
        LineData = ""
        If System.IO.File.Exists(PathFile) Then
            Wlog.AppendLog(PathFile, LineData)
        Else
            Wlog.WriteLog(PathFile, LineData)
        End If
        LineData = "RefNo, Company Tax, Company Branch, CompanyName, Invoice No, Invoice Date, VesselName, ConsignmentCN, DestinationCN, DischargePort, LoadPort, GOV Code, Permit No, Permit Date"
        If System.IO.File.Exists(PathFile) Then
            Wlog.AppendLog(PathFile, LineData)
        Else
            Wlog.WriteLog(PathFile, LineData)
        End If

        Try
            SqlConn = Conn.OpenConnection(modGParam.StrConn)

            sSQL = "select c.RefNo ,c.CompanyTaxNo ,c.CompanyBranch ,c.CompanyName ,c.INVNO ,c.INVDate , c.VesselName, c.ConsignmentCN, c.DestinationCN, c.DischargePort, c.LoadPort, c.GOVCode, c.RestrictedgoodspermitNo ,c.RestrictedgoodspermitDate"
            sSQL = sSQL & " from tblResGoodsControl c "
            ' FilterCriteria is empty here, so only the RefNo condition applies; single quotes in
            ' the reference are doubled inside the SQL literal.
            sSQL = sSQL & " where c.RefNo = '" & Replace(Trim(ReferenceNo), "'", "''") & "'" & FilterCriteria

            sSQLrec = Conn.SelectDataset(sSQL, "CONT_HDR", SqlConn)
            dt = sSQLrec.Tables("CONT_HDR")
            strword = ""
            For Each dr In dt.Rows
                DataLine1 = ""
                Refno = charcd & dr.Item("RefNo").ToString & charcd

                ' Code-like fields (tax number, branch, invoice number, permit number) get an
                ' apostrophe inside their quotes; names, ports and places do not.
                CompanyTaxNo = charcd & "'" & dr.Item("CompanyTaxNo").ToString & charcd
                CompanyBranch = charcd & "'" & dr.Item("CompanyBranch").ToString & charcd
                CompanyName = charcd & dr.Item("CompanyName").ToString & charcd
                InvoiceNo = charcd & "'" & dr.Item("INVNO").ToString & charcd

                Try
                    ' An empty or unparsable date writes an empty, unquoted field instead of
                    ' stopping the export.
                    InvoiceDate = charcd & "'" & CDate(dr.Item("INVDate").ToString).ToString("dd/MM/yyyy") & charcd
                Catch ex As Exception
                    InvoiceDate = ""
                End Try

                RestrictedgoodspermitNo = charcd & "'" & dr.Item("RestrictedgoodspermitNo").ToString & charcd

                Try
                    RestrictedgoodspermitDate = charcd & "'" & CDate(dr.Item("RestrictedgoodspermitDate").ToString).ToString("dd/MM/yyyy") & charcd
                Catch ex As Exception
                    RestrictedgoodspermitDate = ""
                End Try

                VesselName = charcd & dr.Item("VesselName").ToString & charcd
                ConsignmentCN = charcd & dr.Item("ConsignmentCN").ToString & charcd
                DestinationCN = charcd & dr.Item("DestinationCN").ToString & charcd
                DischargePort = charcd & dr.Item("DischargePort").ToString & charcd
                LoadPort = charcd & dr.Item("LoadPort").ToString & charcd
                GOVCode = charcd & dr.Item("GOVCode").ToString & charcd


                DataLine1 = Refno & "," & CompanyTaxNo & "," & CompanyBranch & "," & CompanyName & "," & InvoiceNo & "," & InvoiceDate & "," & VesselName & "," & ConsignmentCN & "," & _
                            DestinationCN & "," & DischargePort & "," & LoadPort & "," & GOVCode & "," & RestrictedgoodspermitNo & "," & RestrictedgoodspermitDate

                If System.IO.File.Exists(PathFile) Then
                    Wlog.AppendLog(PathFile, DataLine1)
                Else
                    Wlog.WriteLog(PathFile, DataLine1)
                End If

            Next
            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MsgBox("Export Excel Report to Path : " & modGParam.ReportPath & " Failed")
            Exit Sub
        End Try


        LineData = ""
        If System.IO.File.Exists(PathFile) Then
            Wlog.AppendLog(PathFile, LineData)
        Else
            Wlog.WriteLog(PathFile, LineData)
        End If
        LineData = "Detail Line"
        If System.IO.File.Exists(PathFile) Then
            Wlog.AppendLog(PathFile, LineData)
        Else
            Wlog.WriteLog(PathFile, LineData)
        End If
        LineData = ""
        If System.IO.File.Exists(PathFile) Then
            Wlog.AppendLog(PathFile, LineData)
        Else
            Wlog.WriteLog(PathFile, LineData)
        End If

        Try
            SqlConn = Conn.OpenConnection(modGParam.StrConn)

            sSQL = "select d.RefNo , d.INVNO ,d.INVDATE, d.ItemNo, d.ProductID, d.DescTH, d.DescEN, d.TariffCode, d.StatisticalCode, d.Origin, d.Qty, d.QtyUnit, d.NetWt, d.NetWtUnit, a.LicenseNo, d.Characteristic  "
            ' The left outer join keeps items that have no authority row, and their LicenseNo is
            ' written as an empty quoted field; an item matching several authority rows is written
            ' once per match.
            sSQL = sSQL & "from tblResGoodsDetail d left outer join tblResGoodsAuthority a on d.RefNo = a.RefNo and d.ItemNo = a.ItemNo "
            sSQL = sSQL & "where d.RefNo = '" & Replace(Trim(ReferenceNo), "'", "''") & "'" & FilterCriteria

            sSQLrec = Conn.SelectDataset(sSQL, "CONT_HDR", SqlConn)
            dt = sSQLrec.Tables("CONT_HDR")
            strword = ""
            For Each dr In dt.Rows
                ' The item column line is written again before every item, not once per section.
                LineData = "Item No, Product ID, Description(TH), Description(EN), Tariff, Stat, Origin Country, Characteristic, Invoice Quantity, Invoice Quantity Unit, Weight, Weight Unit, License Number"

                If System.IO.File.Exists(PathFile) Then
                    Wlog.AppendLog(PathFile, LineData)
                Else
                    Wlog.WriteLog(PathFile, LineData)
                End If

                DataLine2 = ""
                Dim rfn As String = ""
                Dim seq As String = ""
                ' modGParam.refno is overwritten for each item, so after the loop it holds the
                ' quoted reference of the last item.
                modGParam.refno = charcd & dr.Item("RefNo").ToString & charcd
                ' rfn and seq keep the unquoted values for the product-detail query below.
                rfn = dr.Item("RefNo").ToString
                ItemNo = charcd & dr.Item("ItemNo").ToString & charcd
                seq = dr.Item("ItemNo").ToString

                ProductID = charcd & "'" & dr.Item("ProductID").ToString & charcd
                DescTH = charcd & dr.Item("DescTH").ToString & charcd
                DescEN = charcd & dr.Item("DescEN").ToString & charcd
                Origin = charcd & dr.Item("Origin").ToString & charcd
                TariffCode = charcd & "'" & dr.Item("TariffCode").ToString & charcd
                StatCode = charcd & "'" & dr.Item("StatisticalCode").ToString & charcd
                qty = charcd & dr.Item("Qty").ToString & charcd
                qty_unit = charcd & dr.Item("QtyUnit").ToString & charcd
                NetWt = charcd & dr.Item("NetWt").ToString & charcd
                Netwtunit = charcd & dr.Item("NetWtUnit").ToString & charcd
                LicenseNo = charcd & dr.Item("LicenseNo").ToString & charcd
                Characteristic = charcd & dr.Item("Characteristic").ToString & charcd

                DataLine2 = ItemNo & "," & ProductID & "," & DescTH & "," & DescEN & "," & TariffCode & "," & StatCode & "," & Origin & "," & Characteristic & "," & _
                qty & "," & qty_unit & "," & NetWt & "," & Netwtunit & "," & LicenseNo

                If System.IO.File.Exists(PathFile) Then
                    Wlog.AppendLog(PathFile, DataLine2)
                Else
                    Wlog.WriteLog(PathFile, DataLine2)
                End If


                LineData = "Product Detail Line"
                If System.IO.File.Exists(PathFile) Then
                    Wlog.AppendLog(PathFile, LineData)
                Else
                    Wlog.WriteLog(PathFile, LineData)
                End If
                dsRDT1 = New DataSet
                dtRDT1 = New DataTable

                ' Runs on the connection that is already open, with rows ordered by seqSort.
                ' ItemNo goes into the SQL without quotes, so seq has to be numeric text for the
                ' query to succeed.
                strRDT1 = " Select * From tblResGoodsProductDetail Where RefNo = '" & Replace(rfn, "'", "''") & "' and ItemNo = " & seq & " order by seqSort"
                dsRDT1 = Conn.SelectDataset(strRDT1, "PRODETAIL", SqlConn)
                dtRDT1 = dsRDT1.Tables("PRODETAIL")

                If dtRDT1.Rows.Count > 0 Then
                    LineData = "Lot No, Manufacture Date, Expiry Date, Measurement, Measurement Unit,Qty, Qty Unit"
                    If System.IO.File.Exists(PathFile) Then
                        Wlog.AppendLog(PathFile, LineData)
                    Else
                        Wlog.WriteLog(PathFile, LineData)
                    End If

                    For Each dr1 In dtRDT1.Rows

                        strDataDate1 = charcd & dr1("LotNo").ToString & charcd
                        ' Dates are read as yyyyMMdd text: characters 7–8, 5–6 and 1–4 become day,
                        ' month and year in dd/MM/yyyy. Shorter values yield short or empty parts.
                        strDataDate2 = charcd & "'" & Mid(dr1("ManufactureDate").ToString, 7, 2) & "/" & Mid(dr1("ManufactureDate").ToString, 5, 2) & "/" & Mid(dr1("ManufactureDate").ToString, 1, 4) & charcd
                        strDataDate3 = charcd & "'" & Mid(dr1("ExpiryDate").ToString, 7, 2) & "/" & Mid(dr1("ExpiryDate").ToString, 5, 2) & "/" & Mid(dr1("ExpiryDate").ToString, 1, 4) & charcd
                        strDataDate4 = charcd & dr1("Measurement").ToString & charcd
                        strDataDate5 = charcd & dr1("MeasurementUnit").ToString & charcd
                        strQty1 = charcd & dr1("Qty").ToString & charcd
                        strQty2 = charcd & dr1("QtyUnit").ToString & charcd

                        DataLine2 = strDataDate1 & "," & strDataDate2 & "," & strDataDate3 & "," & strDataDate4 & "," & strDataDate5 & "," & strQty1 & "," & strQty2
                        If System.IO.File.Exists(PathFile) Then
                            Wlog.AppendLog(PathFile, DataLine2)
                        Else
                            Wlog.WriteLog(PathFile, DataLine2)
                        End If
                    Next

                End If
                ' The dashed line closes each item block.
                LineData = "'---------------,'----------------,'-----------------,'---------------,'----------------,'-----------------"
                If System.IO.File.Exists(PathFile) Then
                    Wlog.AppendLog(PathFile, LineData)
                Else
                    Wlog.WriteLog(PathFile, LineData)
                End If

            Next
            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MsgBox("Export Excel Report to Path : " & modGParam.ReportPath & " Failed")
            Exit Sub
        End Try

        Dim objAppExcel As New Microsoft.Office.Interop.Excel.Application
        Dim objBookExcel As Microsoft.Office.Interop.Excel.Workbook
        SaveCultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        ' The thread culture is forced to en-US while Excel opens the CSV and saves it; both the
        ' success path and the failure path restore the saved culture.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")

        Try

            objAppExcel.Visible = False
            ' Excel parses the CSV; SaveAs with xlWorkbookNormal then writes it in the .xls
            ' workbook format.
            objBookExcel = objAppExcel.Workbooks.Open(PathFile)
            ' Deleting an older XLS of the same name first means SaveAs writes to a fresh path.
            If System.IO.File.Exists(ExtFile) Then
                System.IO.File.Delete(ExtFile)
            End If
            objBookExcel.SaveAs(ExtFile, Excel.XlFileFormat.xlWorkbookNormal)
            Try
                objBookExcel.Close(False)
            Catch ex As Exception

            End Try

            objAppExcel.Quit()

            ' After Quit, the runtime's reference to the Excel COM object is released and a
            ' collection is forced.
            If System.Runtime.InteropServices.Marshal.IsComObject(objAppExcel) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(objAppExcel)
            GC.SuppressFinalize(objAppExcel)
            GC.Collect()
            objBookExcel = Nothing
            objAppExcel = Nothing
            ' The CSV is deleted only after the XLS has been saved; on a failure it stays in the
            ' folder.
            System.IO.File.Delete(PathFile)
            System.Threading.Thread.CurrentThread.CurrentCulture = SaveCultureInfo
            MsgBox("Export Excel Report to Path : " & modGParam.ReportPath & " Completed")
        Catch ex As Exception
            System.Threading.Thread.CurrentThread.CurrentCulture = SaveCultureInfo
            Try
                If objBookExcel IsNot Nothing Then objBookExcel.Close(False)
            Catch ex2 As Exception
            End Try
            Try
                If objAppExcel IsNot Nothing Then
                    objAppExcel.Quit()
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(objAppExcel)
                End If
            Catch ex3 As Exception
            End Try
            objBookExcel = Nothing
            objAppExcel = Nothing
            MsgBox("Export Excel Report to Path : " & modGParam.ReportPath & " Failed")
        End Try

    End Sub

    ''' <summary>
    ''' Builds "dd", a Thai month name chosen by month number, and "yyyy". The year is formatted by
    ''' the current thread culture, so its calendar decides the number shown.
    ''' </summary>
    Private Function Convertdate(ByVal mn As Date) As String
        Dim myDate As String = ""
        Dim mnth As Integer = 0
        mnth = Month(mn)
        Select Case mnth
            Case 1
                myDate = mn.ToString("dd ") & "มกราคม " & mn.ToString("yyyy")
            Case 2
                myDate = mn.ToString("dd ") & "กุมภาพันธ์ " & mn.ToString("yyyy")
            Case 3
                myDate = mn.ToString("dd ") & "มีนาคม " & mn.ToString("yyyy")
            Case 4
                myDate = mn.ToString("dd ") & "เมษายน " & mn.ToString("yyyy")
            Case 5
                myDate = mn.ToString("dd ") & "พฤษภาคม " & mn.ToString("yyyy")
            Case 6
                myDate = mn.ToString("dd ") & "มิถุนายน " & mn.ToString("yyyy")
            Case 7
                myDate = mn.ToString("dd ") & "กรกฎาคม " & mn.ToString("yyyy")
            Case 8
                myDate = mn.ToString("dd ") & "สิงหาคม " & mn.ToString("yyyy")
            Case 9
                myDate = mn.ToString("dd ") & "กันยายน " & mn.ToString("yyyy")
            Case 10
                myDate = mn.ToString("dd ") & "ตุลาคม " & mn.ToString("yyyy")
            Case 11
                myDate = mn.ToString("dd ") & "พฤศจิกายน " & mn.ToString("yyyy")
            Case 12
                myDate = mn.ToString("dd ") & "ธันวาคม " & mn.ToString("yyyy")
        End Select
        Return myDate
    End Function

    ''' <summary>
    ''' Spells an amount in Thai. Zero returns a fixed text. Otherwise splitCurr yields a millions
    ''' part, a remaining part of up to six digits and the fraction digits, and each non-empty part
    ''' is spoken and followed by its unit word; the word after the millions part is the same as
    ''' suffix(7). With no fraction, a closing word is added instead of the satang part.
    ''' </summary>
    Function ThaiBahtText(ByVal m As Double) As String
        Dim baht1 As String = ""
        Dim baht2 As String = ""
        Dim baht0 As String = ""
        Dim strRet As New System.Text.StringBuilder()
        If m = 0 Then
            ThaiBahtText = "ศูนย์บาท"
            Exit Function
        End If
        ' Tracing 1234567.5 gives baht1 "1", baht2 "234567" and baht0 "5", and speakStang reads
        ' "5" as fifty.
        Call splitCurr(m, baht1, baht2, baht0)


        If baht1.Length > 0 Then
            strRet.Append(Speak(baht1) & "ล้าน")
        End If
        If baht2.Length > 0 Then
            strRet.Append(Speak(baht2) & "บาท")
        End If
        If baht0.Length > 0 Then
            strRet.Append(speakStang(baht0) & "สตางค์")
        Else
            strRet.Append("ถ้วน")
        End If
        ThaiBahtText = strRet.ToString
    End Function

#Region "private function"
    ''' <summary>
    ''' Walks the digits left to right. Digit n at position i adds numSpeak(n) &amp; suffix(l - i +
    ''' 1), so in "234567" the 2 takes suffix(6) and the 7 takes suffix(1), which is empty. A tens
    ''' digit of 2 or 1 uses its own tens word. A final 1 uses a different one-word unless it is the
    ''' only digit or follows "0" or "-". So "21" gives the twenty word plus that final one-word,
    ''' and "101" ends in the plain numSpeak(1) word.
    ''' </summary>
    Private Function Speak(ByVal s As String) As String
        Dim n, l As Integer
        Dim strRet As New StringBuilder()
        If s.Length = 0 Then Return ""
        l = s.Length
        For i As Integer = 1 To l
            ' A minus sign adds the negative word and skips to the next character; "-5" reads as
            ' that word followed by five.
            If s.Chars(i - 1) = "-" Then
                strRet.Append("ติดลบ")
                Continue For
            End If
            n = Val(s.Chars(i - 1))
            If i = l And n = 1 Then
                ' A lone "1" returns the same text as numSpeak(1).
                If l = 1 Then Return "หนึ่ง"
                If l > 1 And (s.Chars(l - 2) = "0" Or s.Chars(l - 2) = "-") Then
                    strRet.Append("หนึ่ง")
                Else
                    strRet.Append("เอ็ด")
                End If
            Else
                If i = l - 1 And n = 2 Then
                    strRet.Append("ยี่สิบ")
                Else
                    If i = l - 1 And n = 1 Then
                        strRet.Append("สิบ")
                    Else
                        If n <> 0 Then
                            strRet.Append(numSpeak(n) & suffix(l - i + 1))
                        End If
                    End If
                End If
            End If
        Next
        Return strRet.ToString
    End Function
    ''' <summary>
    ''' Always reads exactly two fraction digits. One digit is padded with a trailing 0, so "5"
    ''' means fifty. Longer strings are cut to two digits without rounding, so "567" becomes "56".
    ''' Inside the loop l is always 2, so i = 1 is the tens digit and i = 2 the units digit.
    ''' </summary>
    Private Function speakStang(ByVal s As String) As String
        Dim n, l As Integer
        Dim strRet As New StringBuilder()
        l = s.Length
        If l = 0 Then Return ""
        If l = 1 Then
            s = s + "0"
            l = 2
        End If
        If l > 2 Then
            s = s.Substring(0, 2)
            l = 2
        End If
        For i As Integer = 1 To 2
            n = Val(s.Chars(i - 1))
            If i = l And n = 1 Then
                ' A final 1 after a leading 0 uses the numSpeak(1) word; "01" is one, while "11"
                ' ends with the other one-word.
                If CInt(Mid(s, 1, 1)) = 0 Then
                    strRet.Append("หนึ่ง")
                Else
                    strRet.Append("เอ็ด")
                End If
            Else
                If i = l - 1 And n = 2 Then
                    strRet.Append("ยี่สิบ")
                Else
                    If i = l - 1 And n = 1 Then
                        strRet.Append("สิบ")
                    Else
                        If n <> 0 Then
                            strRet.Append(numSpeak(n) & suffix(2 - i + 1))
                        End If
                    End If
                End If
            End If
        Next
        Return strRet.ToString
    End Function
    ''' <summary>
    ''' m becomes text under the current culture and is split at "." into the integer s1 and the
    ''' fraction s3. When the integer part has more than six digits, the last six go to s2 and the
    ''' rest stay in s1; otherwise all of it goes to s2. Parts that are non-numeric or zero are
    ''' cleared, so 5000000 yields s1 "5" and an empty s2, and only the millions part is spoken.
    ''' </summary>
    Private Sub splitCurr(ByVal m As Double, ByRef s1 As String, ByRef s2 As String, ByRef s3 As String)
        Dim ln As Integer
        Dim sm As String = m
        Dim p As Integer = sm.IndexOf(".") + 1
        If p <> 0 Then
            s1 = sm.Substring(0, p - 1)
            s3 = sm.Substring(p)
            If s3 = "00" Then s3 = ""
        Else
            s1 = sm
            s3 = ""
        End If
        ln = s1.Length
        If ln > 6 Then
            ' A start index of ln - 6 keeps the last six digits; with "1234567" that is "234567".
            s2 = s1.Substring(ln - 5 - 1)
            s1 = s1.Substring(0, ln - 6)
        Else
            s2 = s1
            s1 = ""
        End If
        If Not IsNumeric(s1) Then s1 = ""
        If Not IsNumeric(s2) Then s2 = ""
        If Val(s1) = 0 Then s1 = ""
        If Val(s2) = 0 Then s2 = ""
    End Sub

#End Region
    ''' <summary>
    ''' Requires a reference before exporting. It then saves txPath to PATHREPORT; the UPDATE has no
    ''' WHERE clause, so every tblOwnerFreeZone row gets the path. Errors while saving are ignored,
    ''' and the export runs either way.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Trim(cbRefNo.Text) = "" Then
            MsgBox("กรุณาเลือก Reference ก่อน Export รายงาน")
            cbRefNo.Select()
            Exit Sub
        End If
        Try
            Dim ssql As String

            ssql = "Update tblOwnerFreeZone set  " & _
                    "PATHREPORT = '" & Replace(txPath.Text, "'", "''") & "'"
            SqlConn = Conn.OpenConnection("")
            Conn.Update_Insert_Delete_Data(ssql, SqlConn)
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception

        End Try

        Call ExcelExport(Trim(cbRefNo.Text))
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks that a reference is chosen, then fills both list views; Load also calls this when a
    ''' reference is preset.
    ''' </summary>
    Private Sub btPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPreview.Click

        If Trim(cbRefNo.Text) = "" Then
            MsgBox("กรุณาเลือก Reference ก่อน Preview รายงาน")
            cbRefNo.Select()
            Exit Sub
        End If
        Call Setdata_byRef(Trim(cbRefNo.Text))
    End Sub

    Private Sub btBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBrowse.Click
        ' The folder dialog opens at the application directory; cancelling leaves txPath
        ' unchanged.
        OPPath.SelectedPath = My.Application.Info.DirectoryPath
        Dim result As DialogResult = OPPath.ShowDialog

        If result = DialogResult.OK Then
            txPath.Text = OPPath.SelectedPath
        End If

    End Sub

    ''' <summary>
    ''' Re-queries every time the list opens, so new references appear with the highest RefNo first.
    ''' The "show" alias lets one column serve as both display text and value.
    ''' </summary>
    Private Sub cbRefNo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRefNo.DropDown
        Dim strSql As String
        strSql = " Select RefNo,RefNo as show from tblResGoodsControl order by RefNo desc"

        Call Set_Dropdown(strSql, "tblFac", cbRefNo, "show", "RefNo")
    End Sub

    Private Sub cbRefNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbRefNo.KeyDown
        Call DDLshowlist(cbRefNo, e)
    End Sub
    ''' <summary>
    ''' Two independent Try blocks. The first loads header rows from tblResGoodsControl, ordered by
    ''' INVNO descending, into lsIMHeader. The second loads item rows from tblResGoodsDetail into
    ''' lstIMDecDetail. A failure in the first block is swallowed and the second still runs.
    ''' </summary>
    Private Sub Setdata_byRef(ByVal ReferenceNo As String)
        Dim strSql As String
        Try
            SqlConn = Conn.OpenConnection("")

            Dim RefNo, InvNo, CompTaxId, CompBranch, CompName, InvDate As String
            Dim GovCode, Status, arrivaldate As String
            Dim dsHeader As DataSet
            Dim dtHeader As DataTable
            strSql = ""
            RefNo = ""
            CompTaxId = ""
            CompBranch = ""
            CompName = ""
            InvNo = ""
            InvDate = ""
            GovCode = ""
            Status = ""
            arrivaldate = ""

            strSql = "Select * from tblResGoodsControl Where Refno = '" & Replace(ReferenceNo, "'", "''") & "' "
            strSql = strSql & " Order By INVNO desc"

            sSQLrec = Conn.SelectDataset(strSql, "tblControl", SqlConn)
            dt = sSQLrec.Tables("tblControl")
            lsIMHeader.Items.Clear()
            lstIMDecDetail.Items.Clear()

            For Each dr In dt.Rows
                dsHeader = New DataSet
                dtHeader = New DataTable

                RefNo = dr.Item("RefNo").ToString
                CompTaxId = dr.Item("CompanyTaxNo").ToString
                CompBranch = dr.Item("CompanyBranch").ToString
                CompName = dr.Item("CompanyName").ToString
                InvNo = dr.Item("INVNO").ToString
                ' An empty or unparsable ArrivalDate leaves the date column empty for that row.
                Try
                    InvDate = CDate(dr.Item("ArrivalDate").ToString).ToString("dd/MM/yyyy")
                Catch ex As Exception
                    InvDate = ""
                End Try
                Status = dr.Item("status").ToString
                GovCode = dr.Item("GOVCode").ToString

                ' Columns in order: blank, reference, invoice, tax ID, branch, company name,
                ' arrival date and GOV code.
                AnyData = {"", RefNo, InvNo, CompTaxId, CompBranch, CompName, InvDate, GovCode}
                wItem = New ListViewItem(AnyData)
                lsIMHeader.Items.Add(wItem)

            Next

            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try

        Try
            Dim RefNo, InvNo, ItemNo, ProductID As String
            Dim DescTH, DescEN, NetWt, NetWtUnit, Qty, QtyUnit, Status, StatisticalCode, TariffCode, CombineInvNo As String
            SqlConn = Conn.OpenConnection("")
            RefNo = ""
            CombineInvNo = ""
            InvNo = ""
            ItemNo = ""
            DescTH = ""
            NetWt = ""
            NetWtUnit = ""
            Qty = ""
            QtyUnit = ""
            Status = ""

            strSql = "select * from tblResGoodsDetail Where RefNo = '" & Replace(ReferenceNo, "'", "''") & "' "
            sSQLrec = Conn.SelectDataset(strSql, "tblRDetail", SqlConn)
            dt = sSQLrec.Tables("tblRDetail")
            lstIMDecDetail.Items.Clear()

            For Each dr In dt.Rows

                RefNo = dr.Item("Refno").ToString
                InvNo = dr.Item("InvNo").ToString
                ItemNo = dr.Item("ItemNo").ToString
                DescTH = dr.Item("DescTH").ToString
                NetWt = dr.Item("NetWt").ToString
                NetWtUnit = dr.Item("NetWtUnit").ToString
                Qty = dr.Item("Qty").ToString
                QtyUnit = dr.Item("QtyUnit").ToString
                Status = dr.Item("Status").ToString
                ' Item columns in order: blank, reference, invoice, item number, Thai description,
                ' net weight and unit, then quantity and unit.
                AnyData = {"", RefNo, InvNo, ItemNo, DescTH, _
                           NetWt, NetWtUnit, Qty, QtyUnit}
                wItem = New ListViewItem(AnyData)
                lstIMDecDetail.Items.Add(wItem)

            Next
            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try

    End Sub

End Class
