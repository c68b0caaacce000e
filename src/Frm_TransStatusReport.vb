' Queries restricted-goods records and either lists them in ListView1 for preview or exports them
' to a CSV file that Excel then re-saves as an .xls workbook in a chosen folder. Each record joins
' a tblResGoodsControl header to its detail lines, with optional authority and product-detail
' rows. SetReport and ExcelExport build the same filter from the form (invoice date range, status,
' company tax number, reference range), so a filter change must be made in both. Every database
' method opens the shared SqlConn and closes it again, and they all reuse the class-level sSQLrec,
' dt and dr. The saved report folder is loaded into txPath when the form opens and written back to
' tblOwnerFreeZone before each export.
Imports System.IO
Imports System.Text
Imports System.Globalization
Imports Microsoft.Office.Interop

Public Class Frm_TransStatusReport
    ''' <summary>
    ''' Built from StrConn, but each method passes its own string to OpenConnection: "" in the
    ''' dropdown, load and save paths, and StrConn in the two report queries.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Dim Wlog As New Cls_WriteFile
    ''' <summary>
    ''' Shared result set. Every query method overwrites it, so a table taken from it is only valid
    ''' until the next query runs.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim ds As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim ds2 As New DataSet
    Dim dt2 As DataTable
    Dim dr2 As DataRow
    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim indexUpdate As String = ""
    ''' <summary>
    ''' Report file path under the application's own Report folder.
    ''' </summary>
    Dim CurrentReports As String = My.Application.Info.DirectoryPath & "\Report\TransactionReport5.rpt"
    Public FormSel1 As String
    Public FormSel2 As String
    Public FormSel3 As String
    '//แปลงเลขทศนิยมมาสตริง
    Dim suffix() As String = {"", "", "สิบ", "ร้อย", "พัน", "หมื่น", "แสน", "ล้าน"}
    ''' <summary>
    ''' Indexed by the digit value. Index 0 is empty, so a zero digit adds nothing to the spoken
    ''' text.
    ''' </summary>
    Dim numSpeak() As String = {"", "หนึ่ง", "สอง", "สาม", "สี่", "ห้า", "หก", "เจ็ด", "แปด", "เก้า"}
    ''' <summary>
    ''' Double-quote character. It wraps every CSV field so that commas inside a value do not split
    ''' it into extra columns.
    ''' </summary>
    Dim charcd As String = Convert.ToChar(34)
    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' SQL literal, e.g. O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Function SqlQuote(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function
    ''' <summary>
    ''' scase picks the format: "1" gives grouping with two decimals, "2" removes commas, "3" gives
    ''' grouping with no decimals, and "4" gives grouping with three decimals. For example, "1234.5"
    ''' with "1" gives "1,234.50", and "1234.56" with "3" gives "1,235". An empty string or "."
    ''' comes back unchanged. Any other scase returns Nothing. Text that cannot convert to Decimal
    ''' (using the current culture) throws.
    ''' </summary>
    Private Function FormatNumber(ByVal numstring As String, ByVal scase As String) As String
        If scase = "1" Then
            If numstring = "" Or numstring = "." Then
                FormatNumber = numstring
            Else
                Dim ncur As Decimal = numstring
                FormatNumber = ncur.ToString("##,##0.00")
            End If
        ElseIf scase = "2" Then
            If numstring = "" Or numstring = "." Then
                FormatNumber = numstring
            Else
                FormatNumber = Replace(numstring, ",", "")
            End If
        ElseIf scase = "3" Then
            If numstring = "" Or numstring = "." Then
                FormatNumber = numstring
            Else
                Dim ncur As Decimal = numstring
                FormatNumber = ncur.ToString("##,##0")
            End If
        ElseIf scase = "4" Then
            If numstring = "" Or numstring = "." Then
                FormatNumber = numstring
            Else
                Dim ncur As Decimal = numstring
                FormatNumber = ncur.ToString("##,##0.000")
            End If
        End If
    End Function
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        With cbo
            ' ShiftKey (16) is tested first because it is also below Space (32). Enter, Tab,
            ' Escape and Backspace close the list. Keys from Space upward, arrows included, open
            ' it at 250 pixels if it is closed.
            If e.KeyCode = Keys.ShiftKey Then ' Shift, held for a capital, leaves the list as it is
            ElseIf e.KeyCode < Keys.Space Then
                .DroppedDown = False
            ElseIf .DroppedDown = False Then
                .DropDownHeight = 250
                .DroppedDown = True
            End If
        End With
    End Function
    ''' <summary>
    ''' Binds the combo to the query result, showing display_name and returning value_name as
    ''' SelectedValue. On any error the connection is closed and the combo keeps its previous
    ''' binding.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        'Fill Dropbox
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
    ''' Writes display_name from each returned row into the combo text, so the last row wins. An
    ''' empty result leaves the text untouched. Errors are swallowed after closing the connection.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Dim dtPre As New DataTable
        Dim drPre As DataRow
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dtPre = sSQLrec.Tables(table_name)
            For Each drPre In dtPre.Rows
                cb_name.Text = drPre(display_name).ToString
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
    ''' Works like Set_Dropdown2 but also copies value_name into txt_name. Both take the last row's
    ''' values.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Dim dtPre As New DataTable
        Dim drPre As DataRow
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dtPre = sSQLrec.Tables(table_name)
            For Each drPre In dtPre.Rows
                cb_name.Text = drPre(display_name).ToString
                txt_name.Text = drPre(value_name).ToString
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Runs outside any Try, so a failed open or query here is not caught in this method.
    ''' </summary>
    Private Sub Frm_Report_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BringToFront()
        Dim sSQL As String
        Dim sFacnty As Integer
        SqlConn = Conn.OpenConnection("")
        '=========================================================================================================================================
        sSQL = " Select * from tblOwnerFreeZone"
        ' The dataset is fetched only when SelectData returns a positive value. Otherwise txPath
        ' keeps its designer value. If several rows come back, the last row's PATHREPORT wins.
        sFacnty = Conn.SelectData(sSQL, "tblOwnerFreeZone", SqlConn)
        If sFacnty > 0 Then
            sSQLrec = Conn.SelectDataset(sSQL, "tblOwnerFreeZone", SqlConn)
            dt = sSQLrec.Tables("tblOwnerFreeZone")
            For Each dr In dt.Rows
                txPath.Text = dr.Item("PATHREPORT").ToString

            Next
        End If
        '=========================================================================================================================================
        Conn.CloseConnection(SqlConn)
    End Sub
    ''' <summary>
    ''' Clears ListView1 and adds one item per joined row. Any exception just closes the connection,
    ''' leaving the list as it was or partly filled.
    ''' </summary>
    Private Sub SetReport(ByVal ReferenceNo As String)
        Dim sSQL As String
        Dim sWhere As String = ""

        Dim fromDate As String = ""
        Dim toDate As String = ""
        Dim row As Integer = 0
        Try
            SqlConn = Conn.OpenConnection(StrConn)
            sSQL = "Select hd.RefNo,det.INVNO,det.INVDATE,det.InvItem,det.ProductID,det.BrandName,det.DescEN,det.DescTH,det.TariffCode,det.StatisticalCode,"
            sSQL += " hd.ConsignmentCN,hd.DestinationCN,det.PackNo,det.PackUnit,det.NetWt,det.NetWtUnit,det.Qty ,det.QtyUnit,det.InvAmtForeign,det.CHARACTERISTIC,det.Currency,"
            sSQL += " auth.LicenseIssue,auth.LicenseNo,pd.LotNo as PLotNo,pd.ManufactureDate as PManufactureDate,pd.ExpiryDate as PExpiryDate,pd.Measurement as PMeasurement,pd.MeasurementUnit as PMeasurementUnit,pd.Qty as PQty,pd.QtyUnit as PQtyUnit"
            ' The header is inner-joined through the WHERE clause, and the outer joins hang off
            ' the detail line. A detail line with two authority rows and three product rows
            ' therefore appears 2 × 3 = 6 times, and one with neither appears once with blank
            ' authority and product columns.
            sSQL += " From tblResGoodsControl hd,tblResGoodsDetail det left outer join tblResGoodsAuthority auth on det.RefNo = auth.RefNo and det.ItemNo = auth.ItemNo  left outer join tblResGoodsProductDetail pd on det.RefNo = pd.RefNo and det.ItemNo = pd.ItemNo"
            sSQL += " where hd.RefNo = det.RefNo "
            If chkDate.Checked Then
                ' The range runs from midnight of the From day to 23:59:00 of the To day, and
                ' Between includes both ends.
                fromDate = dtpFrom.Value.ToString("yyyy-MM-dd 00:00:00")
                toDate = dtpTo.Value.ToString("yyyy-MM-dd 23:59:00")
                sWhere += " and det.INVDATE Between '" & fromDate & "' and '" & toDate & "'"
            End If
            ' "ALL" (in any case) or blank adds no status filter. Otherwise only exact,
            ' case-sensitive "NEW" or "ACCEPT" map to N or A. Any other text leaves statusVal
            ' empty and filters on hd.Status = ''.
            If Microsoft.VisualBasic.UCase(Microsoft.VisualBasic.Trim(Me.cbStatus.Text)) = "ALL" Then

            ElseIf Microsoft.VisualBasic.UCase(Microsoft.VisualBasic.Trim(Me.cbStatus.Text)) = "" Then

            Else
                Dim statusVal As String = ""
                If Microsoft.VisualBasic.Trim(Me.cbStatus.Text) = "NEW" Then
                    statusVal = "N"
                ElseIf Microsoft.VisualBasic.Trim(Me.cbStatus.Text) = "ACCEPT" Then
                    statusVal = "A"
                End If
                sWhere += " and hd.Status = '" & Microsoft.VisualBasic.Trim(statusVal) & "'"
            End If
            If Not Microsoft.VisualBasic.Trim(Me.txComTax.Text) = "" Then
                sWhere += " and hd.CompanyTaxNo = '" & SqlQuote(Microsoft.VisualBasic.Trim(Me.txComTax.Text)) & "'"
            End If
            ' The reference filter applies only when From has text. A To with text turns it into
            ' an inclusive string range. To is tested untrimmed, while its trimmed value is what
            ' goes into the SQL.
            If Not Microsoft.VisualBasic.Trim(Me.cbRefFrom.Text) = "" Then
                If Me.cbRefTo.Text = "" Then
                    sWhere += " and hd.Refno = '" & SqlQuote(Microsoft.VisualBasic.Trim(Me.cbRefFrom.Text)) & "'"
                Else
                    sWhere += " and hd.Refno Between '" & SqlQuote(Microsoft.VisualBasic.Trim(Me.cbRefFrom.Text)) & "' and '" & SqlQuote(Microsoft.VisualBasic.Trim(Me.cbRefTo.Text)) & "'"
                End If
            End If
            ' Sorting by reference, invoice and item keeps each invoice's lines together in the
            ' list and in the export.
            sWhere += " order By hd.RefNo,det.INVNO,det.InvItem "

            sSQL += sWhere
            sSQLrec = Conn.SelectDataset(sSQL, "CONT_HDR", SqlConn)
            dt = sSQLrec.Tables("CONT_HDR")

            Dim oldData As String = ""
            Dim ii As Integer = 0
            Dim jj As Integer = 0
            row = dt.Rows.Count
            Me.ListView1.Items.Clear()
            For Each dr In dt.Rows
                Dim RefNo As String = dr.Item("RefNo").ToString
                Dim INV_NO As String = dr.Item("INVNO").ToString
                Dim INV_DATE As String = dr.Item("INVDATE").ToString
                Dim INV_ITEM As String = dr.Item("InvItem").ToString
                Dim PROD_ID As String = dr.Item("ProductID").ToString
                Dim BRAND As String = dr.Item("BrandName").ToString
                Dim EN_DESC As String = dr.Item("DescEN").ToString
                Dim TH_DESC As String = dr.Item("DescTH").ToString
                Dim TAR_CL As String = dr.Item("TariffCode").ToString
                Dim TAR_ST As String = dr.Item("StatisticalCode").ToString
                Dim ORI_CTRY As String = dr.Item("ConsignmentCN").ToString
                Dim PUR_CTY As String = dr.Item("DestinationCN").ToString
                Dim NUM_ITEM As String = dr.Item("PackNo").ToString
                Dim UNIT_ITEM As String = dr.Item("PackUnit").ToString
                Dim WEIGHT As String = dr.Item("NetWt").ToString
                Dim WEIGHT_U As String = dr.Item("NetWtUnit").ToString
                Dim QUANT As String = dr.Item("Qty").ToString
                Dim QUANT_U As String = dr.Item("QtyUnit").ToString
                Dim Amount As String = dr.Item("InvAmtForeign").ToString
                Dim CHARACTERISTIC As String = dr.Item("CHARACTERISTIC").ToString
                Dim CURRENCY As String = dr.Item("Currency").ToString
                Dim AuthIssue As String = dr.Item("LicenseIssue").ToString
                Dim AuthLicenseNo As String = dr.Item("LicenseNo").ToString
                Dim PLotNo As String = dr.Item("PLotNo").ToString
                Dim PManufactureDate As String = dr.Item("PManufactureDate").ToString
                Dim PExpiryDate As String = dr.Item("PExpiryDate").ToString
                Dim PMeasurement As String = dr.Item("PMeasurement").ToString
                Dim PMeasurementUnit As String = dr.Item("PMeasurementUnit").ToString
                Dim PQty As String = dr.Item("PQty").ToString
                Dim PQtyUnit As String = dr.Item("PQtyUnit").ToString

                ' The leading "" becomes the item's own text (column 0), so the 30 data fields
                ' fill ListView1's subitem columns in the same order as the SELECT list.
                AnyData = New String() {"", RefNo, INV_NO, INV_DATE, INV_ITEM, PROD_ID, BRAND, EN_DESC, TH_DESC, TAR_CL, TAR_ST, ORI_CTRY, PUR_CTY, NUM_ITEM, UNIT_ITEM, WEIGHT, WEIGHT_U, QUANT, QUANT_U, Amount, CHARACTERISTIC, CURRENCY, AuthIssue, AuthLicenseNo, PLotNo, PManufactureDate, PExpiryDate, PMeasurement, PMeasurementUnit, PQty, PQtyUnit}
                wItem = New ListViewItem(AnyData)
                Me.ListView1.Items.Add(wItem)
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    ''' <summary>
    ''' Runs in fixed stages: pick the folder, name the .csv and .xls files, write the header, query
    ''' with the same filter as SetReport, add one quoted CSV line per row, then have Excel open the
    ''' CSV and save it as .xls. The CSV is deleted only on full success.
    ''' </summary>
    Private Sub ExcelExport(ByVal ReferenceNo As String)
        Dim str_ As String
        Dim Startdate As String = ""
        Dim EndDate As String = ""
        '-------------------------------------------------------------------------------------
        Dim sWhere As String = ""
        Dim strHDR As String
        Dim oldData As String = ""
        Dim ii As Integer
        Dim nDate As Date
        Dim nRow As Integer = 0
        '------------------------------------------------------------------------
        Dim xlwb As Excel.Workbook
        Dim xlApp As Excel.Application
        '------------------------------------------------------------------------
        '_____________________________________________________________________________________
        Dim EXCELFILE As String = ""
        ' ReportPath is replaced only when txPath has text. Otherwise it keeps whatever value it
        ' already held.
        If Not Microsoft.VisualBasic.Trim(Me.txPath.Text) = "" Then
            ReportPath = Me.txPath.Text & "\"
        End If

        ' Collapses the doubled separator produced when the chosen path already ends in a
        ' backslash, keeping the leading pair of a network path.
        ReportPath = Microsoft.VisualBasic.Left(ReportPath, 1) & Microsoft.VisualBasic.Mid(ReportPath, 2).Replace("\\", "\")
        ' Folder creation is outside any Try, so a failure here leaves this method before any file
        ' is written.
        If Not System.IO.Directory.Exists(ReportPath) Then
            MkDir(ReportPath)
        End If
        Dim nFileName As String = ""
        ' Names follow status_fromTo plus the extension, using ddMMyyyy dates when chkDate is
        ' checked. Otherwise the raw reference texts are used, so with no references the name is
        ' e.g. "ALL_To.csv".
        If chkDate.Checked Then
            nFileName = ReportPath & Microsoft.VisualBasic.Trim(Me.cbStatus.Text) & "_" & Me.dtpFrom.Value.ToString("ddMMyyyy") & "To" & Me.dtpTo.Value.ToString("ddMMyyyy") & ".csv"
            EXCELFILE = ReportPath & Microsoft.VisualBasic.Trim(Me.cbStatus.Text) & "_" & Me.dtpFrom.Value.ToString("ddMMyyyy") & "To" & Me.dtpTo.Value.ToString("ddMMyyyy") & ".xls"
        Else
            nFileName = ReportPath & Microsoft.VisualBasic.Trim(Me.cbStatus.Text) & "_" & Me.cbRefFrom.Text & "To" & Me.cbRefTo.Text & ".csv"
            EXCELFILE = ReportPath & Microsoft.VisualBasic.Trim(Me.cbStatus.Text) & "_" & Me.cbRefFrom.Text & "To" & Me.cbRefTo.Text & ".xls"
        End If

        ' Removing an old CSV first means the header below goes through WriteLog, and every data
        ' line after it through AppendLog.
        If System.IO.File.Exists(nFileName) Then
            System.IO.File.Delete(nFileName)
        End If
        ' The 30 column titles must stay in the same order as the Data line built for each row and
        ' as the SELECT list.
        strHDR = "REFNO, INVNO, INVDATE, INV Item, PRODUCT ID, BRAND,EN DES,TH DES,TARCL, TARST, ORICTRY, PURCTY, NUMPACK ITEM,UNITPACK ITEM,WEIGHT,WEIGHT UNIT,QTY,QTY UNIT,AMOUNT,CHARACTERISTIC,INV CURRENCY,Authority Issue,Authority LicenseNo,PLotNo,PManufactureDate,PExpiryDate,PMeasurement,PMeasurementUnit,PQty,PQtyUnit"

        If System.IO.File.Exists(nFileName) Then
            Wlog.AppendLog(nFileName, strHDR)
        Else
            Wlog.WriteLog(nFileName, strHDR)
        End If
        '------------------------------------------------------------------------------
        Try
            ' The filter below must stay identical to SetReport's so the preview and the export
            ' show the same rows.
            SqlConn = Conn.OpenConnection(StrConn)
            '-------------------------------------------------------------
            str_ = "Select hd.RefNo,det.INVNO,det.INVDATE,det.InvItem,det.ProductID,det.BrandName,det.DescEN,det.DescTH,det.TariffCode,det.StatisticalCode,"
            str_ += " hd.ConsignmentCN,hd.DestinationCN,det.PackNo,det.PackUnit,det.NetWt,det.NetWtUnit,det.Qty ,det.QtyUnit,det.InvAmtForeign,det.CHARACTERISTIC,det.Currency,"
            str_ += " auth.LicenseIssue,auth.LicenseNo,pd.LotNo as PLotNo,pd.ManufactureDate as PManufactureDate,pd.ExpiryDate as PExpiryDate,pd.Measurement as PMeasurement,pd.MeasurementUnit as PMeasurementUnit,pd.Qty as PQty,pd.QtyUnit as PQtyUnit"
            str_ += " From tblResGoodsControl hd,tblResGoodsDetail det left outer join tblResGoodsAuthority auth on det.RefNo = auth.RefNo and det.ItemNo = auth.ItemNo  left outer join tblResGoodsProductDetail pd on det.RefNo = pd.RefNo and det.ItemNo = pd.ItemNo"
            str_ += " where hd.RefNo = det.RefNo "
            If chkDate.Checked Then
                nDate = dtpFrom.Value
                Startdate = nDate.ToString("yyyy-MM-dd 00:00:00")
                nDate = dtpTo.Value
                EndDate = nDate.ToString("yyyy-MM-dd 23:59:00")
                sWhere += " and det.INVDATE Between '" & Startdate & "' and '" & EndDate & "'"
            End If
            If Microsoft.VisualBasic.UCase(Microsoft.VisualBasic.Trim(Me.cbStatus.Text)) = "ALL" Then

            ElseIf Microsoft.VisualBasic.UCase(Microsoft.VisualBasic.Trim(Me.cbStatus.Text)) = "" Then

            Else
                Dim statusVal As String = ""
                If Microsoft.VisualBasic.Trim(Me.cbStatus.Text) = "NEW" Then
                    statusVal = "N"
                ElseIf Microsoft.VisualBasic.Trim(Me.cbStatus.Text) = "ACCEPT" Then
                    statusVal = "A"
                End If
                sWhere += " and hd.Status = '" & Microsoft.VisualBasic.Trim(statusVal) & "'"
            End If
            If Not Microsoft.VisualBasic.Trim(Me.txComTax.Text) = "" Then
                sWhere += " and hd.CompanyTaxNo = '" & SqlQuote(Microsoft.VisualBasic.Trim(Me.txComTax.Text)) & "'"
            End If
            If Not Microsoft.VisualBasic.Trim(Me.cbRefFrom.Text) = "" Then
                If Me.cbRefTo.Text = "" Then
                    sWhere += " and hd.Refno = '" & SqlQuote(Microsoft.VisualBasic.Trim(Me.cbRefFrom.Text)) & "'"
                Else
                    sWhere += " and hd.Refno Between '" & SqlQuote(Microsoft.VisualBasic.Trim(Me.cbRefFrom.Text)) & "' and '" & SqlQuote(Microsoft.VisualBasic.Trim(Me.cbRefTo.Text)) & "'"
                End If
            End If
            sWhere += " order By hd.RefNo,det.INVNO,det.InvItem "
            str_ += sWhere
            sSQLrec = Conn.SelectDataset(str_, "CONT_HDR", SqlConn)
            dt = sSQLrec.Tables("CONT_HDR")
            oldData = ""
            ii = 0
            nRow = 0
            '----------------------------------------------------------------
            Dim Data As String
            For Each dr In dt.Rows
                Data = ""
                Dim RefNO As String
                Dim INVNO As String
                Dim INVDATE As String
                Dim InvItem As String
                Dim ProductID As String
                Dim BrandName As String
                Dim DescEN As String
                Dim DescTH As String
                Dim TariffCode As String
                Dim StatisticalCode As String
                Dim ConsignmentCN As String
                Dim DestinationCN As String
                Dim PackNo As String
                Dim PackUnit As String
                Dim NetWt As String
                Dim NetWtUnit As String
                Dim Qty As String
                Dim QtyUnit As String
                Dim a_INVAmountForeign As String
                Dim Characteristic As String
                Dim a_Currency As String
                Dim AuthIssue As String
                Dim AuthLicenseNo As String
                Dim PLotNo As String
                Dim PManufactureDate As String
                Dim PExpiryDate As String
                Dim PMeasurement As String
                Dim PMeasurementUnit As String
                Dim PQty As String
                Dim PQtyUnit As String

                ' Every field is wrapped in double quotes, and commas join them later into one CSV
                ' line.
                RefNO = charcd & dr.Item("RefNo").ToString & charcd
                INVNO = charcd & dr.Item("INVNO").ToString & charcd
                ' CDate parses the invoice date with the thread's current culture, because the
                ' switch to en-US happens only after this loop. A null INVDATE becomes "", CDate
                ' throws, and the whole export ends in the Failed message.
                INVDATE = charcd & "'" & CDate(dr.Item("INVDATE").ToString).ToString("dd/MM/yyyy") & charcd
                InvItem = charcd & dr.Item("InvItem").ToString & charcd
                ProductID = charcd & dr.Item("ProductID").ToString & charcd
                BrandName = charcd & dr.Item("BrandName").ToString & charcd
                DescEN = charcd & dr.Item("DescEN").ToString & charcd
                DescTH = charcd & dr.Item("DescTH").ToString & charcd
                ' The apostrophe prefix is added only to non-empty codes, so blank tariff,
                ' statistical and license-issue fields stay as an empty quoted value.
                If dr.Item("TariffCode").ToString = "" Then
                    TariffCode = charcd & dr.Item("TariffCode").ToString & charcd
                Else
                    TariffCode = charcd & "'" & dr.Item("TariffCode").ToString & charcd
                End If
                If dr.Item("StatisticalCode").ToString = "" Then
                    StatisticalCode = charcd & dr.Item("StatisticalCode").ToString & charcd
                Else
                    StatisticalCode = charcd & "'" & dr.Item("StatisticalCode").ToString & charcd
                End If

                ConsignmentCN = charcd & dr.Item("ConsignmentCN").ToString & charcd
                DestinationCN = charcd & dr.Item("DestinationCN").ToString & charcd
                PackNo = charcd & dr.Item("PackNo").ToString & charcd
                PackUnit = charcd & dr.Item("PackUnit").ToString & charcd
                NetWt = charcd & dr.Item("NetWt").ToString & charcd
                NetWtUnit = charcd & dr.Item("NetWtUnit").ToString & charcd
                Qty = charcd & dr.Item("Qty").ToString & charcd
                QtyUnit = charcd & dr.Item("QtyUnit").ToString & charcd
                a_INVAmountForeign = charcd & dr.Item("InvAmtForeign").ToString & charcd
                Characteristic = charcd & dr.Item("CHARACTERISTIC").ToString & charcd
                a_Currency = charcd & dr.Item("Currency").ToString & charcd
                If dr.Item("LicenseIssue").ToString = "" Then
                    AuthIssue = charcd & dr.Item("LicenseIssue").ToString & charcd
                Else
                    AuthIssue = charcd & "'" & dr.Item("LicenseIssue").ToString & charcd
                End If
                AuthLicenseNo = charcd & dr.Item("LicenseNo").ToString & charcd
                PLotNo = charcd & dr.Item("PLotNo").ToString & charcd
                PManufactureDate = charcd & dr.Item("PManufactureDate").ToString & charcd
                PExpiryDate = charcd & dr.Item("PExpiryDate").ToString & charcd
                PMeasurement = charcd & dr.Item("PMeasurement").ToString & charcd
                PMeasurementUnit = charcd & dr.Item("PMeasurementUnit").ToString & charcd
                PQty = charcd & dr.Item("PQty").ToString & charcd
                PQtyUnit = charcd & dr.Item("PQtyUnit").ToString & charcd

                ' Field order here must match strHDR exactly, or the columns shift under the wrong
                ' headings.
                Data = RefNO & "," & INVNO & "," & INVDATE & "," & InvItem & "," & ProductID & "," & BrandName & "," & DescEN & "," & DescTH & "," & TariffCode & "," & StatisticalCode & "," & ConsignmentCN & "," & DestinationCN & "," & PackNo & "," & PackUnit & "," & NetWt & "," & NetWtUnit & "," & Qty & "," & QtyUnit & "," & a_INVAmountForeign & "," & Characteristic & "," & a_Currency & "," & AuthIssue & "," & AuthLicenseNo & "," & PLotNo & "," & PManufactureDate & "," & PExpiryDate & "," & PMeasurement & "," & PMeasurementUnit & "," & PQty & "," & PQtyUnit
                ' After the header write the file exists, so each row is appended.
                If System.IO.File.Exists(nFileName) Then
                    Wlog.AppendLog(nFileName, Data)
                Else
                    Wlog.WriteLog(nFileName, Data)
                End If
            Next

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MsgBox("Export Excel Report to Path : " & ReportPath & " Failed")
            Exit Sub
        End Try


        '----------------------------------------------------------------
        xlApp = New Excel.ApplicationClass

        ' The current culture is saved so that the Excel calls run under en-US. ci is restored on
        ' both the success and the failure path.
        Dim ci As CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")

        Try
            xlApp.Visible = False
            ' Opening the .csv lets Excel split it into columns. SaveAs with xlWorkbookNormal then
            ' writes the binary .xls format.
            xlwb = xlApp.Workbooks.Open(nFileName)

            ' The existing .xls is removed first so that SaveAs does not meet a file of the same
            ' name.
            If System.IO.File.Exists(EXCELFILE) Then
                System.IO.File.Delete(EXCELFILE)
            End If
            xlwb.SaveAs(EXCELFILE, Excel.XlFileFormat.xlWorkbookNormal)
            Try
                ' Closes without saving, since the workbook was already saved. A failure to close
                ' is ignored so Quit still runs.
                xlwb.Close(False)
            Catch ex As Exception

            End Try
            '------------------------------------------------------------
            xlApp.Quit()
            ' Releasing the COM object and forcing a collection lets the Excel process end once
            ' Quit returns.
            If System.Runtime.InteropServices.Marshal.IsComObject(xlApp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)
            System.GC.SuppressFinalize(xlApp)
            System.GC.Collect()
            xlwb = Nothing
            xlApp = Nothing
            '----------------------------------------------------------
            System.IO.File.Delete(nFileName)
            System.Threading.Thread.CurrentThread.CurrentCulture = ci
            MsgBox("Export Excel Report to Path : " & ReportPath & " Completed")
        Catch ex As Exception
            ' Culture comes back first. Close and Quit each sit in their own Try, so a failure in
            ' one does not skip the other. The CSV is left in place on this path.
            System.Threading.Thread.CurrentThread.CurrentCulture = ci
            Try
                If xlwb IsNot Nothing Then
                    xlwb.Close(False)
                End If
            Catch ex2 As Exception

            End Try
            Try
                If xlApp IsNot Nothing Then
                    xlApp.Quit()
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)
                End If
            Catch ex3 As Exception

            End Try
            xlwb = Nothing
            xlApp = Nothing
            MsgBox("Export Excel Report to Path : " & ReportPath & " Failed")
        End Try

    End Sub
    ''' <summary>
    ''' Builds "dd &lt;Thai month name&gt; yyyy". For example, the 5th of March gives "05 มีนาคม "
    ''' followed by the year. The year comes from the current culture's calendar. Month always
    ''' returns 1–12, so every date hits a case.
    ''' </summary>
    Private Function Convertdate(ByVal mn As Date) As String
        Dim mm As Integer = 0

        mm = Month(mn)

        Select Case mm

            Case 1
                Return mn.ToString("dd ") & "มกราคม " & mn.ToString("yyyy")
            Case 2
                Return mn.ToString("dd ") & "กุมภาพันธ์ " & mn.ToString("yyyy")
            Case 3
                Return mn.ToString("dd ") & "มีนาคม " & mn.ToString("yyyy")
            Case 4
                Return mn.ToString("dd ") & "เมษายน " & mn.ToString("yyyy")
            Case 5
                Return mn.ToString("dd ") & "พฤษภาคม " & mn.ToString("yyyy")
            Case 6
                Return mn.ToString("dd ") & "มิถุนายน " & mn.ToString("yyyy")
            Case 7
                Return mn.ToString("dd ") & "กรกฎาคม " & mn.ToString("yyyy")
            Case 8
                Return mn.ToString("dd ") & "สิงหาคม " & mn.ToString("yyyy")
            Case 9
                Return mn.ToString("dd ") & "กันยายน " & mn.ToString("yyyy")
            Case 10
                Return mn.ToString("dd ") & "ตุลาคม " & mn.ToString("yyyy")
            Case 11
                Return mn.ToString("dd ") & "พฤศจิกายน " & mn.ToString("yyyy")
            Case 12
                Return mn.ToString("dd ") & "ธันวาคม " & mn.ToString("yyyy")
        End Select

    End Function

#Region " แปลงตัวเลขเป็นภาษา "
    '//////////////////////////
    Function ThaiBahtText(ByVal m As Double) As String
        Dim s1 As String = ""
        Dim s2 As String = ""
        Dim s3 As String = ""
        ' Spoken pieces are appended in order: millions part, baht part, then satang or ถ้วน.
        Dim ret As New System.Text.StringBuilder   'Thai Bath Text = ret
        ' Zero returns at once, since splitCurr would blank every part and produce only ถ้วน.
        If m = 0 Then
            Return "ศูนย์บาท"
        End If

        ' For example, 1234567.5 splits into s1 "1", s2 "234567" and s3 "5", giving หนึ่งล้าน,
        ' then the six-digit baht words, then ห้าสิบสตางค์. 1000000 gives s2 "000000", which is
        ' blanked, so the result is หนึ่งล้านถ้วน with no บาท.
        splitCurr(m, s1, s2, s3)
        If s1.Length > 0 Then
            ret.Append(Speak(s1) & "ล้าน")
        End If
        If s2.Length > 0 Then
            ret.Append(Speak(s2) & "บาท")
        End If
        If s3.Length > 0 Then
            ret.Append(speakStang(s3) & "สตางค์")
        Else
            ret.Append("ถ้วน")
        End If

        Return ret.ToString()
    End Function

    ''' <summary>
    ''' Reads digits left to right, turning each into a digit word plus its position word. "-"
    ''' becomes ติดลบ, so -5 gives ติดลบห้า.
    ''' </summary>
    Private Function Speak(ByVal s As String) As String
        Dim ret As New System.Text.StringBuilder
        If s.Length = 0 Then
            Return ""
        End If

        Dim n As Integer
        Dim l As Integer = s.Length
        Dim i As Integer
        For i = 1 To l
            If s(i - 1) = "-" Then
                ret.Append("ติดลบ")
            Else
                n = CInt(Val(s(i - 1)))
                ' A final 1 is หนึ่ง when it stands alone or follows a 0 ("101" gives
                ' หนึ่งร้อยหนึ่ง), and เอ็ด otherwise ("21" gives ยี่สิบเอ็ด).
                If (i = l) And (n = 1) Then
                    If l = 1 Then
                        Return "หนึ่ง"
                    ElseIf (l > 1) And (s(l - 2) = "0") Then
                        ret.Append("หนึ่ง")
                    Else
                        ret.Append("เอ็ด")
                    End If
                ElseIf (i = (l - 1)) And (n = 2) Then
                    ret.Append("ยี่สิบ")
                ElseIf (i = (l - 1)) And (n = 1) Then
                    ret.Append("สิบ")
                Else
                    ' Zero digits add nothing, so "205" gives สองร้อยห้า.
                    If n <> 0 Then
                        ret.Append(numSpeak(n) & suffix(l - i + 1))
                    End If
                End If
            End If
        Next
        Return ret.ToString()
    End Function

    ''' <summary>
    ''' Only the first two satang digits are used. A single digit is treated as tens, so "5" becomes
    ''' "50" and gives ห้าสิบ.
    ''' </summary>
    Private Function speakStang(ByVal s As String) As String
        Dim ret As New System.Text.StringBuilder
        Dim l As Integer = s.Length
        If l = 0 Then
            Return ""
        End If
        If l = 1 Then
            s = s & "0"
            l = 2
        End If
        If l > 2 Then
            s = s.Substring(0, 2)
            l = 2
        End If
        Dim i As Integer
        Dim n As Integer
        For i = 1 To 2
            n = CInt(Val(s(i - 1)))
            If (i = l) And (n = 1) Then
                ' A units 1 is หนึ่ง after a zero tens digit ("01") and เอ็ด otherwise ("21" gives
                ' ยี่สิบเอ็ด).
                If CInt(Mid(s, 1, 1)) = 0 Then
                    ret.Append("หนึ่ง")
                Else
                    ret.Append("เอ็ด")
                End If
            ElseIf (i = (l - 1)) And (n = 2) Then
                ret.Append("ยี่สิบ")
            ElseIf (i = (l - 1)) And (n = 1) Then
                ret.Append("สิบ")
            Else
                If n <> 0 Then
                    ret.Append(numSpeak(n) & suffix(2 - i + 1))
                End If
            End If
        Next

        Return ret.ToString()
    End Function

    Private Sub splitCurr(ByVal m As Double, ByRef s1 As String, ByRef s2 As String, ByRef s3 As String)
        ' CStr uses the current culture. The split looks only for ".", so the fraction is read
        ' only when that culture writes a dot.
        Dim t As String = CStr(m)
        Dim i As Integer = t.IndexOf(".") + 1
        If i <> 0 Then
            s1 = t.Substring(0, i - 1)
            s3 = t.Substring(i) 'stangs
            If s3 = "00" Then
                s3 = ""
            End If
        Else
            s1 = t
            s3 = ""
        End If

        Dim len As Integer = s1.Length
        If len > 6 Then
            ' len - 5 - 1 keeps the last six digits as the baht part. For "1234567", s2 is
            ' "234567" and s1 is "1".
            s2 = s1.Substring(len - 5 - 1)
            s1 = s1.Substring(0, len - 6)
        Else
            s2 = s1
            s1 = ""
        End If

        ' A part that is not numeric or evaluates to zero is blanked, so ThaiBahtText skips its
        ' words and its unit.
        If Not IsNumeric(s1) Then
            s1 = ""
        End If
        If Not IsNumeric(s2) Then
            s2 = ""
        End If

        If Val(s1) = 0 Then
            s1 = ""
        End If

        If Val(s2) = 0 Then
            s2 = ""
        End If
    End Sub


#End Region

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExport.Click
        Dim sSQL As String = ""
        ' Blank status becomes "ALL", which also gives the export file name its prefix.
        If Microsoft.VisualBasic.Trim(Me.cbStatus.Text) = "" Then
            Me.cbStatus.Text = "ALL"
        End If
        Try
            ' Has no WHERE clause, so every tblOwnerFreeZone row takes the new folder. A failure
            ' is ignored and the export still runs.
            sSQL = "Update tblOwnerFreeZone set  PATHREPORT = '" & SqlQuote(Me.txPath.Text) & "'"
            SqlConn = Conn.OpenConnection("")
            Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception

        End Try
        ExcelExport(sReferenceNo)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    Private Sub btPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPreview.Click
        If Microsoft.VisualBasic.Trim(Me.cbStatus.Text) = "" Then
            Me.cbStatus.Text = "ALL"
        End If
        SetReport(sReferenceNo)

    End Sub

    Private Sub btBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBrowse.Click
        ' The folder dialog always starts at the application folder, not at the current txPath.
        Me.OPPath.SelectedPath = My.Application.Info.DirectoryPath
        Dim result As DialogResult = OPPath.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            Me.txPath.Text = OPPath.SelectedPath
        End If
    End Sub

    Private Sub cbMailbox_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbStatus.DropDown

    End Sub

    Private Sub txComTax_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txComTax.DropDown
        Dim str As String = ""
        ' The list shows CustomerCode, while SelectedValue carries Company_tax_no.
        str = " Select CustomerCode as Show,Company_tax_no  from tblCustomer "
        Set_Dropdown(str, "tblCustomer", txComTax, "Show", "Company_tax_no")
    End Sub

    Private Sub txComTax_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txComTax.KeyDown
        DDLshowlist(txComTax, e)
    End Sub

    ''' <summary>
    ''' With text and a selected value, looks up the tax number for the CustomerCode in the text and
    ''' puts it in the box. Empty text also clears the company name. Any error is swallowed, leaving
    ''' the text as typed.
    ''' </summary>
    Private Sub txComTax_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txComTax.LostFocus
        If Not txComTax.Text = "" Then
            Try
                If IsDBNull(txComTax.SelectedValue) Or txComTax.SelectedValue.ToString = Nothing Then
                Else
                    Dim str As String = ""
                    str = " Select Company_tax_no from tblCustomer where CustomerCode = '" & SqlQuote(txComTax.Text) & "'"
                    Set_Dropdown2(str, "tblCustomer", txComTax, "Company_tax_no")
                End If
            Catch ex As Exception

            End Try
        Else
            txComTax.Text = ""
            txComName.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Looks up the customer whose CustomerCode equals the current text, then writes the tax number
    ''' into the box and the name into txComName. After this, the box holds the tax number, which is
    ''' what the report filter matches on hd.CompanyTaxNo.
    ''' </summary>
    Private Sub txComTax_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txComTax.SelectedValueChanged, txComTax.SelectionChangeCommitted
        Dim str As String = ""
        Dim ds As New DataSet
        Dim dt As New DataTable
        If Not txComTax.Text = "" Then
            If IsDBNull(txComTax.SelectedValue) OrElse txComTax.SelectedValue Is Nothing OrElse txComTax.SelectedValue.ToString = Nothing Then
            Else
                str = " Select *  from tblCustomer Where CustomerCode = '" & SqlQuote(txComTax.Text) & "'"
                ' The connection is opened outside any Try, so a query error here is not caught in
                ' this method.
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(str, "Type", SqlConn)
                dt = ds.Tables("Type")
                For Each dr In dt.Rows
                    Me.txComTax.Text = dr.Item("Company_tax_no").ToString
                    Me.txComName.Text = dr.Item("CustomerName").ToString

                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If
    End Sub

    Private Sub cbRefFrom_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRefFrom.DropDown
        ' Lists references newest first. "tblFac" is only the name of the result table inside the
        ' dataset.
        Dim str As String = " Select RefNo,RefNo as show from tblResGoodsControl order by RefNo desc"
        Set_Dropdown(str, "tblFac", cbRefFrom, "show", "RefNo")
    End Sub

    Private Sub cbRefFrom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbRefFrom.KeyDown
        DDLshowlist(cbRefFrom, e)
    End Sub

    Private Sub cbRefTo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRefTo.DropDown
        Dim str As String = " Select RefNo,RefNo as show from tblResGoodsControl order by RefNo desc"
        Set_Dropdown(str, "tblFac", cbRefTo, "show", "RefNo")
    End Sub

    Private Sub cbRefTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbRefTo.KeyDown
        DDLshowlist(cbRefTo, e)
    End Sub

    Private Sub chkDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDate.CheckedChanged
        ' The pickers only follow the checkbox. The reports read chkDate.Checked directly to
        ' decide whether to filter by date.
        If chkDate.Checked Then
            dtpFrom.Enabled = True
            dtpTo.Enabled = True
        Else
            dtpFrom.Enabled = False
            dtpTo.Enabled = False
        End If
    End Sub
End Class
