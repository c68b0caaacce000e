Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Threading
Imports System.Runtime.InteropServices
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Loads invoice detail lines from an Excel worksheet into a list view, then writes them into the
''' goods-detail tables for the current reference number. ReadXLS opens the workbook through Excel
''' interop and maps header names to column positions. It checks each row against the header invoice
''' number and date held in modGParam, takes product data from the sheet or from tblProduct (adding
''' unknown products), and looks up an exchange rate to compute the baht amount. Each row becomes a
''' 40-column list item laid out by HeadAllTab, and btn_save_Click reads those items back by column
''' position to insert or update tblResGoodsDetail with its authority and lot rows, then logs the
''' outcome to tblActivityLog. The list view is the only hand-off between reading and saving, so the
''' column order in HeadAllTab, ReadXLS and btn_save_Click must stay the same.
''' </summary>
Public Class Import_Detail
    ''' <summary>
    ''' Connection helper built once per form from the shared connection string; each method opens
    ''' SqlConn through it for its queries and closes it again afterwards.
    ''' </summary>
    Dim Conn As New Cls_connection(modGParam.StrConn)
    ''' <summary>
    ''' Result set shared by the helper methods and Set_DataGrid; every SelectDataset call replaces
    ''' it, so a caller must take what it needs before calling another helper.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    ''' <summary>
    ''' Holds the result of the latest lookup in ReadXLS and btn_save_Click, such as the maximum
    ''' item number, the product row or the currency rate; each query replaces it.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Scratch table and row reused by ReadXLS, Set_DataGrid and btn_save_Click for every lookup;
    ''' each query reassigns dt, so it holds only the newest result and cannot be relied on across
    ''' calls.
    ''' </summary>
    Dim dt As New DataTable
    Dim dr As DataRow
    ''' <summary>
    ''' SQL text that Set_DataGrid runs, so it must be assigned before that method is called.
    ''' </summary>
    Dim StrSql As String
    ''' <summary>
    ''' Values for one list item; their order must follow the columns created in HeadAllTab, because
    ''' btn_save_Click reads sub-items back by index.
    ''' </summary>
    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim flag As String
    ''' <summary>
    ''' Result of the most recent insert, update or delete; btn_save_Click checks it right after the
    ''' main detail write to decide whether the authority and lot rows are written.
    ''' </summary>
    Dim flagupdate As Boolean = False
    Dim str_country As String

    ''' <summary>
    ''' Left-pads with zeros to the width lens by building (lens minus length) spaces and turning
    ''' them into zeros: an 8-character tariff text with lens 12 gets four zeros in front, giving 12
    ''' characters. Text already at the width comes back unchanged. Longer text gives Space a
    ''' negative count and raises an error, which inside ReadXLS ends the read through its catch
    ''' block.
    ''' </summary>
    Public Function FullZero(ByVal str_running As String, ByVal lens As Integer) As String
        Dim c_run As String = ""
        Dim intstr As Integer = 0
        intstr = Len(str_running)
        c_run = Space(lens - intstr).Replace(" ", "0") & str_running
        Return c_run
    End Function

    ''' <summary>
    ''' Prepares text for a quoted SQL literal by doubling each apostrophe, so Men's becomes Men''s;
    ''' Nothing is treated as empty text.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return If(value, "").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Checks text that is placed unquoted into SQL as a number. Nothing, blank text and the
    ''' literal null pass through unchanged so later code can default them. Other text must parse as
    ''' a Decimal under the invariant culture with Number style, which allows a sign, thousands
    ''' commas and a decimal point, so 1,234.50 passes and is returned as typed. Anything else, such
    ''' as 12kg, throws FormatException, which btn_save_Click catches as a failed import at the
    ''' current row.
    ''' </summary>
    Private Function SqlNumber(ByVal value As String) As String
        Dim n As Decimal
        If value Is Nothing OrElse Trim(value) = "" OrElse value = "null" Then
            Return value
        End If
        If Decimal.TryParse(value, NumberStyles.Number, CultureInfo.InvariantCulture, n) Then
            Return value
        End If
        Throw New FormatException("Invalid numeric value: " & value)
    End Function

    ''' <summary>
    ''' Runs str_sql with strWhere appended and returns the Show column of the first row, or empty
    ''' text when nothing matches; the result overwrites the shared sSQLrec and dt.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim get_rec As String = ""
        Dim str_select As String
        str_select = str_sql & strWhere
        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(str_select, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)
        If dt.Rows.Count > 0 Then
            get_rec = dt.Rows(0).Item("Show").ToString
        Else
        End If
        Conn.CloseConnection(SqlConn)
        Return get_rec
    End Function

    ''' <summary>
    ''' Binds a combo box to a query result, showing display_name and using value_name as the value;
    ''' the table is taken from the shared sSQLrec, and any error is swallowed after the connection
    ''' is closed.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Sets the combo text from each returned row in turn, so the text left showing is that of the
    ''' last row, or unchanged text when no rows come back; the same column then serves as the value
    ''' member.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim dt_sql As New DataTable
            Dim dr_sql As DataRow

            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt_sql = sSQLrec.Tables(table_name)
            For Each dr_sql In dt_sql.Rows
                cb_name.Text = dr_sql.Item(display_name).ToString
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
    ''' Rebuilds the list view with 40 columns in the order ReadXLS fills them and btn_save_Click
    ''' reads them. Columns of width 0 are hidden but still carry data, and sub-item k holds the
    ''' column numbered k+1 below, so sub-item 4 is InvDate. Clear removes both items and columns,
    ''' so calling this again resets the grid.
    ''' </summary>
    Private Sub HeadAllTab()
        With Me.lst_Customer
            .Clear()
            With .Columns
                '=======================Focus Item=============================

                '1
                .Add("", 0, HorizontalAlignment.Center)

                '2
                .Add("Item", 0, HorizontalAlignment.Center)

                '3
                .Add("InvNo", 150, HorizontalAlignment.Center)

                '4
                .Add("InvItem", 70, HorizontalAlignment.Center)

                '5
                .Add("InvDate", 150, HorizontalAlignment.Center)

                '6
                .Add("ProductID", 150, HorizontalAlignment.Center)

                '7
                .Add("BrandName", 100, HorizontalAlignment.Center)

                '8
                .Add("TariffCode", 150, HorizontalAlignment.Center)

                '9
                .Add("StatisticalCode", 100, HorizontalAlignment.Center)

                '10
                .Add("DescTH", 200, HorizontalAlignment.Center)

                '11
                .Add("DescEN", 200, HorizontalAlignment.Center)

                '12
                .Add("PackNo", 100, HorizontalAlignment.Center)

                '13
                .Add("PackUnit", 0, HorizontalAlignment.Center)

                '14
                .Add("NetWt", 100, HorizontalAlignment.Center)

                '15
                .Add("NetWtUnit", 0, HorizontalAlignment.Center)

                '16
                .Add("Qty", 100, HorizontalAlignment.Center)

                '17
                .Add("QtyUnit", 0, HorizontalAlignment.Center)

                '18
                .Add("InvAmtForeign", 100, HorizontalAlignment.Center)

                '19
                .Add("Currency", 100, HorizontalAlignment.Center)

                '20
                .Add("InvAmtBaht", 100, HorizontalAlignment.Center)

                '21
                .Add("Exchange Rate", 100, HorizontalAlignment.Center)

                '22
                .Add("RestrictedGoodsCode", 0, HorizontalAlignment.Center)

                '23
                .Add("DGDescTH", 0, HorizontalAlignment.Center)

                '24
                .Add("DGDescEN", 0, HorizontalAlignment.Center)

                '25
                .Add("DGGoodsInform", 0, HorizontalAlignment.Center)

                '26
                .Add("Characteristic", 0, HorizontalAlignment.Center)

                '27
                .Add("OriginCN", 0, HorizontalAlignment.Center)

                '28
                .Add("PurcCN", 0, HorizontalAlignment.Center)

                '29
                .Add("LicenseIssue", 0, HorizontalAlignment.Center)

                '30
                .Add("LicenseNo", 0, HorizontalAlignment.Center)

                '31
                .Add("Lot", 0, HorizontalAlignment.Center)

                '32
                .Add("ManufactureDate", 0, HorizontalAlignment.Center)

                '33
                .Add("ExpiryDate", 0, HorizontalAlignment.Center)

                '34
                .Add("Measurement", 0, HorizontalAlignment.Center)

                '35
                .Add("MeasurementUnit", 0, HorizontalAlignment.Center)

                '36
                .Add("PQty", 0, HorizontalAlignment.Center)

                '37
                .Add("PQtyUnit", 0, HorizontalAlignment.Center)

                '38
                .Add("Remark", 0, HorizontalAlignment.Center)

                '39
                .Add("MakerName", 0, HorizontalAlignment.Center)

                '40
                .Add("DeclItem", 0, HorizontalAlignment.Center)
            End With

                ' Details view is needed for columns and sub-items to show at all; grid lines
                ' separate the cells.
                .View = View.Details
                .GridLines = True

        End With
    End Sub

    ''' <summary>
    ''' Fills the list from the query in StrSql, read as table tblCustomer, with one item per
    ''' returned row and the tariff code zero-padded to 12 characters; errors are swallowed after
    ''' the connection is closed, keeping whatever items were added before the failure.
    ''' </summary>
    Private Sub Set_DataGrid()
        Try
            SqlConn = Conn.OpenConnection("")

            sSQLrec = Conn.SelectDataset(StrSql, "tblCustomer", SqlConn)
            dt = sSQLrec.Tables("tblCustomer")
            lst_Customer.Items.Clear()
            If dt.Rows.Count > 0 Then
                Dim Str As String = "Select * from tblProduct where TaxNo = '" & dt.Rows(0).Item("TaxNo").ToString & "' and ProductID = '" & dt.Rows(0).Item("ProductID").ToString & "'"
                For Each dr In dt.Rows
                    AnyData = {"", dr("TaxNo").ToString, dr("ProductID").ToString, dr("BrandName").ToString, FullZero(dr("TariffCode").ToString, 12), dr("StatisticalCode").ToString, dr("DescTH").ToString, _
                               dr("DescEN").ToString, dr("RestrictedGoodsCode").ToString, dr("DGDescTH").ToString, dr("DGDescEN").ToString, dr("DGGoodsInform").ToString, dr("Characteristic").ToString, _
                               dr("OriginCN").ToString, dr("LicenseIssue").ToString, dr("LicenseNo").ToString, dr("MakerName").ToString}
                    wItem = New ListViewItem(AnyData)
                    Me.lst_Customer.Items.Add(wItem)
                Next


            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the first worksheet of the workbook at strPath into the list view. Row 1 is a header
    ''' that only sets column positions, and every later row with an invoice number becomes one list
    ''' item. The user's Yes/No answer decides whether product data comes from the sheet (sMaster N)
    ''' or from tblProduct (sMaster Y). Excel, the workbook and the thread culture are released or
    ''' restored on both the normal and the error path.
    ''' </summary>
    Private Sub ReadXLS(ByVal strPath As String)
        Dim xlApp As Microsoft.Office.Interop.Excel.Application
        Dim xlWorkBook As Microsoft.Office.Interop.Excel.Workbook
        Dim xlWorkSheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim strSt As String = ""


        Dim rInvNo As Microsoft.Office.Interop.Excel.Range
        Dim rInvitN As Microsoft.Office.Interop.Excel.Range
        Dim rInvDate As Microsoft.Office.Interop.Excel.Range
        Dim rProductID As Microsoft.Office.Interop.Excel.Range
        Dim rBrand As Microsoft.Office.Interop.Excel.Range
        Dim rTick1 As Microsoft.Office.Interop.Excel.Range
        Dim rTick2 As Microsoft.Office.Interop.Excel.Range
        Dim rDesth As Microsoft.Office.Interop.Excel.Range
        Dim rDescen As Microsoft.Office.Interop.Excel.Range
        Dim rPackingNo As Microsoft.Office.Interop.Excel.Range
        Dim rPackUnit As Microsoft.Office.Interop.Excel.Range
        Dim rNetWt As Microsoft.Office.Interop.Excel.Range
        Dim rNetWtU As Microsoft.Office.Interop.Excel.Range
        Dim rQty As Microsoft.Office.Interop.Excel.Range
        Dim rQtyU As Microsoft.Office.Interop.Excel.Range
        Dim rAmt As Microsoft.Office.Interop.Excel.Range
        Dim rCurr As Microsoft.Office.Interop.Excel.Range
        Dim rOrg As Microsoft.Office.Interop.Excel.Range
        Dim rPcnt As Microsoft.Office.Interop.Excel.Range
        Dim rLcIs As Microsoft.Office.Interop.Excel.Range
        Dim rLci As Microsoft.Office.Interop.Excel.Range
        Dim rPlot As Microsoft.Office.Interop.Excel.Range
        Dim rMnfac As Microsoft.Office.Interop.Excel.Range
        Dim rExpir As Microsoft.Office.Interop.Excel.Range
        Dim rMeas As Microsoft.Office.Interop.Excel.Range
        Dim rMeasUnit As Microsoft.Office.Interop.Excel.Range
        Dim rPqty As Microsoft.Office.Interop.Excel.Range
        Dim rPqtyU As Microsoft.Office.Interop.Excel.Range
        Dim rRmk As Microsoft.Office.Interop.Excel.Range
        Dim rChar As Microsoft.Office.Interop.Excel.Range
        Dim rDecit As Microsoft.Office.Interop.Excel.Range


        Dim sInvNo As String
        Dim sInvDate As String
        Dim sProductID As String
        Dim sBrand As String
        Dim sTick1 As String
        Dim sTick2 As String
        Dim sDesth As String
        Dim sDescen As String
        Dim sPackingNo As String
        Dim sPackUnit As String
        Dim sNetWt As String
        Dim sNetWtU As String
        Dim sQty As String
        Dim sQtyU As String
        Dim sAmt As String
        Dim sCurr As String
        Dim sOrg As String
        Dim sPcnt As String
        Dim sLcIs As String
        Dim sLci As String
        Dim sPlot As String
        Dim sMnfac As String
        Dim sExpir As String
        Dim sMeas As String
        Dim sMeasUnit As String
        Dim sPqty As String
        Dim sPqtyU As String
        Dim sRmk As String
        Dim sItmN As String
        Dim sChar As String
        Dim sInvitN As String
        Dim sDecItem As String

        ' Column positions found in the header row; 0 means the header was not found, and the
        ' matching field is then read as empty text.
        Dim xInvNo As Integer
        Dim xInvDate As Integer
        Dim xProductID As Integer
        Dim xBrand As Integer
        Dim xTarif As Integer
        Dim xSatisH As Integer
        Dim xDescTh As Integer
        Dim xDescEn As Integer
        Dim xNumpkg As Integer
        Dim xUnitPkg As Integer
        Dim xNetWt As Integer
        Dim xNetWtu As Integer
        Dim xQty As Integer
        Dim xQtyu As Integer
        Dim xAmt As Integer
        Dim xCurr As Integer
        Dim xOrgcn As Integer
        Dim xPurc As Integer
        Dim xLcIs As Integer
        Dim xLcno As Integer
        Dim xPlot As Integer
        Dim xMnfac As Integer
        Dim xExpire As Integer
        Dim xMeasurement As Integer
        Dim xPmsUnit As Integer
        Dim xPqty As Integer
        Dim xPqtyu As Integer
        Dim xRmark As Integer
        Dim xInvItem As Integer
        Dim xChar As Integer
        Dim xDecl As Integer

        Dim lastRow As Long
        Dim lastCol As Long
        xlApp = New Microsoft.Office.Interop.Excel.Application

        Dim sMf As String = ""
        Dim xlPth As String = "H"
        Dim str As String = ""
        Dim BathCurRec As String
        Dim BaseCurRec As String
        Dim Totbath As String
        Dim Chk_Date As String
        Dim Nmonth As String
        Dim nmaker As String
        Dim xRgCode As String
        Dim xDgDescTh As String
        Dim xDgDescEn As String
        Dim xDgGoods As String
        Dim language As System.Globalization.CultureInfo
        Dim astDate() As String

        ' The current culture is saved and set to en-US so that CType on amounts and rates and the
        ' ##,###0.00 format of the baht total use a period for decimals and commas for thousands;
        ' it is put back at the end and in the catch block.
        language = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")

        Try
            lst_Customer.Items.Clear()

            ' Only the first worksheet is read; UsedRange gives the row and column counts, so a
            ' sheet holding only a header has lastRow 1.
            xlWorkBook = xlApp.Workbooks.Open(strPath)
            xlWorkSheet = xlWorkBook.Worksheets(1)

            lastRow = xlWorkSheet.UsedRange.Rows.Count
            lastCol = xlWorkSheet.UsedRange.Columns.Count
            Dim sInvoice As String = ""
            Dim chkInvedit As Boolean = False

            'หา maxitem 
            Dim strMax As String
            ' Finds the highest ItemNo already stored for this reference so that list rows
            ' continue numbering from it. With no stored rows, max returns NULL, CInt on the
            ' resulting empty text throws, and maxit becomes 0, so the first data row is item 1.
            strMax = "select max(itemno) as maxit from tblResGoodsDetail where refno = '" & sReferenceNo & "'"
            Dim maxit As Integer = 0
            SqlConn = Conn.OpenConnection("")
            ds = Conn.SelectDataset(strMax, "tblProduct", SqlConn)
            dt = ds.Tables("tblProduct")

            If dt.Rows.Count > 0 Then
                For Each dr In dt.Rows
                    Try
                        maxit = CInt(dr("maxit").ToString)
                    Catch ex As Exception
                        maxit = 0
                    End Try
                Next
            End If
            Conn.CloseConnection(SqlConn)

            ' A header row alone, or an empty sheet, gives nothing to import.
            If lastRow < 2 Then
                MsgBox("Excel File ไม่มีข้อมูลกรุณาตรวจสอบ Excel File", MsgBoxStyle.OkOnly)
            Else

                ' Yes sets sMaster to N, which keeps the sheet's product fields and adds unknown
                ' products to tblProduct; No sets it to Y, which replaces the sheet's product
                ' fields with those of a matching tblProduct row.
                If MessageBox.Show("ต้องการ Import ข้อมูลโดยใช้ข้อมูล สินค้า ตาม Excel File หรือ Master Product ? " & vbNewLine & "[Yes : ตาม Excel File ,No : ตาม Master Product]", "Warning !!!!", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    sMaster = "N"
                Else
                    sMaster = "Y"
                End If
                Dim irpt As Boolean = False

                For i = 1 To lastRow

                    'หา column_Name
                    If i = 1 Then
                        ' Header names are compared after trimming and upper-casing, so invno and
                        ' InvNo both match. Some fields accept two names, and when a name appears
                        ' twice the later column wins.
                        For j = 1 To lastCol
                            rOrg = xlWorkSheet.Cells(i, j)
                            str = rOrg.Text
                            Select Case UCase(Trim(str))
                                Case "INVNO"
                                    xInvNo = j
                                Case "INVDATE"
                                    xInvDate = j
                                Case "PRODUCT_ID"
                                    xProductID = j
                                Case "BRAND"
                                    xBrand = j
                                Case "TARCL"
                                    xTarif = j
                                Case "TARST"
                                    xSatisH = j
                                Case "THDES1"
                                    xDescTh = j
                                Case "DES1"
                                    xDescEn = j
                                Case "NUMPKG", "NUM_PACKITEM"
                                    xNumpkg = j
                                Case "UNITPKG", "UNIT_PACKITEM"
                                    xUnitPkg = j
                                Case "WEIGHT"
                                    xNetWt = j
                                Case "WEIGHTU"
                                    xNetWtu = j
                                Case "QTY"
                                    xQty = j
                                Case "QTYU"
                                    xQtyu = j
                                Case "AMOUNT"
                                    xAmt = j
                                Case "INVCURR"
                                    xCurr = j
                                Case "ORICTRY"
                                    xOrgcn = j
                                Case "PURCTY"
                                    xPurc = j
                                Case "AUTHORITY_ISSUE"
                                    xLcIs = j
                                Case "AUTHORITY_LICENSENO"
                                    xLcno = j
                                Case "PLOTNO"
                                    xPlot = j
                                Case "PMANUFACTUREDATE"
                                    xMnfac = j
                                Case "PEXPIRYDATE"
                                    xExpire = j
                                Case "PMEASUREMENT"
                                    xMeasurement = j
                                Case "PMEASUREMENTUNIT"
                                    xPmsUnit = j
                                Case "PQTY"
                                    xPqty = j
                                Case "PQTYUNIT"
                                    xPqtyu = j
                                Case "MR1", "REMARK"
                                    xRmark = j
                                Case "INVITEM"
                                    xInvItem = j
                                Case "CHARACTERISTIC"
                                    xChar = j
                                Case "DECLITEM"
                                    xDecl = j
                            End Select
                        Next
                    Else
                        Dim strday As String = ""
                        sInvDate = ""
                        sMnfac = ""
                        sExpir = ""

                        ' maxit rises for every data row, including rows later skipped for a blank
                        ' invoice number: with a stored maximum of 5 and three data rows, the
                        ' items shown are 6, 7 and 8. The number is only for display, because
                        ' btn_save_Click assigns its own ItemNo on insert.
                        maxit = maxit + 1
                        If xInvNo = 0 Then
                            sInvNo = ""
                        Else
                            ' Text returns each cell as Excel displays it, so numbers keep display
                            ' formatting such as thousands commas and dates keep the sheet's
                            ' format; the date padding and comma removal further on work on that
                            ' text form.
                            rInvNo = xlWorkSheet.Cells(i, xInvNo)
                            sInvNo = Trim(rInvNo.Text)
                        End If


                        ' A row with no invoice number is skipped entirely and leaves no list
                        ' item.
                        If sInvNo = "" Then
                        Else

                            If xInvItem = 0 Then
                                sInvitN = ""
                            Else
                                rInvitN = xlWorkSheet.Cells(i, xInvItem)
                                sInvitN = Trim(rInvitN.Text)
                            End If

                            If xDecl = 0 Then
                                sDecItem = ""
                            Else
                                rDecit = xlWorkSheet.Cells(i, xDecl)
                                sDecItem = Trim(rDecit.Text)
                            End If


                            If xInvDate = 0 Then
                                sInvDate = ""
                            Else

                                rInvDate = xlWorkSheet.Cells(i, xInvDate)
                                sInvDate = rInvDate.Text
                            End If

                            If xProductID = 0 Then
                                sProductID = ""
                            Else

                                rProductID = xlWorkSheet.Cells(i, xProductID)
                                sProductID = rProductID.Text
                            End If

                            If xBrand = 0 Then
                                sBrand = ""
                            Else
                                rBrand = xlWorkSheet.Cells(i, xBrand)
                                sBrand = rBrand.Text
                            End If
                            If xTarif = 0 Then
                                sTick2 = ""
                            Else
                                rTick2 = xlWorkSheet.Cells(i, xTarif)
                                ' Tariff codes are zero-padded to 12 characters, so a cell showing
                                ' 1234 becomes 000000001234 and codes whose leading zeros are
                                ' missing in the cell come out at full width.
                                sTick2 = FullZero(rTick2.Text, 12)
                            End If
                            If xSatisH = 0 Then
                                sTick1 = ""
                            Else
                                rTick1 = xlWorkSheet.Cells(i, xSatisH)
                                sTick1 = rTick1.Text
                            End If
                            If xDescTh = 0 Then
                                sDesth = ""
                            Else
                                rDesth = xlWorkSheet.Cells(i, xDescTh)
                                sDesth = rDesth.Text
                            End If
                            If xDescEn = 0 Then
                                sDescen = ""
                            Else
                                rDescen = xlWorkSheet.Cells(i, xDescEn)
                                sDescen = rDescen.Text
                            End If
                            If xNumpkg = 0 Then
                                sPackingNo = ""
                            Else
                                rPackingNo = xlWorkSheet.Cells(i, xNumpkg)
                                sPackingNo = Trim(rPackingNo.Text)
                            End If
                            If xUnitPkg = 0 Then
                                sPackUnit = ""
                            Else
                                rPackUnit = xlWorkSheet.Cells(i, xUnitPkg)
                                sPackUnit = Trim(rPackUnit.Text)
                            End If
                            If xNetWt = 0 Then
                                sNetWt = ""
                            Else
                                rNetWt = xlWorkSheet.Cells(i, xNetWt)
                                sNetWt = Trim(rNetWt.Text)
                            End If
                            If xNetWtu = 0 Then
                                sNetWtU = ""
                            Else
                                rNetWtU = xlWorkSheet.Cells(i, xNetWtu)
                                sNetWtU = Trim(rNetWtU.Text)
                            End If
                            If xQty = 0 Then
                                sQty = ""
                            Else
                                rQty = xlWorkSheet.Cells(i, xQty)
                                sQty = Trim(rQty.Text)
                            End If
                            If xQtyu = 0 Then
                                sQtyU = ""
                            Else
                                rQtyU = xlWorkSheet.Cells(i, xQtyu)
                                sQtyU = Trim(rQtyU.Text)
                            End If
                            If xAmt = 0 Then
                                sAmt = ""
                            Else
                                rAmt = xlWorkSheet.Cells(i, xAmt)
                                sAmt = Trim(rAmt.Text)
                            End If
                            If xCurr = 0 Then
                                sCurr = ""
                            Else
                                rCurr = xlWorkSheet.Cells(i, xCurr)
                                sCurr = Trim(rCurr.Text)
                            End If
                            If xChar = 0 Then
                                sChar = ""
                            Else
                                rChar = xlWorkSheet.Cells(i, xChar)
                                sChar = Trim(rChar.Text)
                            End If
                            If xOrgcn = 0 Then
                                sOrg = ""
                            Else
                                rOrg = xlWorkSheet.Cells(i, xOrgcn)
                                sOrg = Trim(rOrg.Text)
                            End If
                            If xPurc = 0 Then
                                sPcnt = ""
                            Else
                                rPcnt = xlWorkSheet.Cells(i, xPurc)
                                sPcnt = Trim(rPcnt.Text)
                            End If
                            If xLcIs = 0 Then
                                sLcIs = ""
                            Else
                                rLcIs = xlWorkSheet.Cells(i, xLcIs)
                                sLcIs = Trim(rLcIs.Text)
                            End If
                            If xLcno = 0 Then
                                sLci = ""
                            Else
                                rLci = xlWorkSheet.Cells(i, xLcno)
                                sLci = Trim(rLci.Text)
                            End If
                            If xPlot = 0 Then
                                sPlot = ""
                            Else
                                rPlot = xlWorkSheet.Cells(i, xPlot)
                                sPlot = Trim(rPlot.Text)
                            End If
                            If xMnfac = 0 Then
                                sMnfac = ""
                            Else
                                rMnfac = xlWorkSheet.Cells(i, xMnfac)
                                sMnfac = Trim(rMnfac.Text)
                            End If
                            If xExpire = 0 Then
                                sExpir = ""
                            Else
                                rExpir = xlWorkSheet.Cells(i, xExpire)
                                sExpir = Trim(rExpir.Text)
                            End If

                            If xMeasurement = 0 Then
                                sMeas = ""
                            Else
                                rMeas = xlWorkSheet.Cells(i, xMeasurement)
                                sMeas = Trim(rMeas.Text)
                            End If

                            If xPmsUnit = 0 Then
                                sMeasUnit = ""
                            Else
                                rMeasUnit = xlWorkSheet.Cells(i, xPmsUnit)
                                sMeasUnit = Trim(rMeasUnit.Text)
                            End If

                            If xPqty = 0 Then
                                sPqty = ""
                            Else
                                rPqty = xlWorkSheet.Cells(i, xPqty)
                                sPqty = Trim(rPqty.Text)
                            End If

                            If xPqtyu = 0 Then
                                sPqtyU = ""
                            Else
                                rPqtyU = xlWorkSheet.Cells(i, xPqtyu)
                                sPqtyU = Trim(rPqtyU.Text)
                            End If

                            If xRmark = 0 Then
                                sRmk = ""
                            Else
                                rRmk = xlWorkSheet.Cells(i, xRmark)
                                sRmk = Trim(rRmk.Text)
                            End If

                            sItmN = maxit.ToString
                            If irpt Then
                                sInvNo = modGParam.sInvNo
                            Else
                            End If
                            ' Every row must carry the header invoice number; the first mismatch
                            ' empties the list and stops reading, so no part of that file is left
                            ' to save.
                            If modGParam.sInvNo <> sInvNo Then
                                MsgBox("Invoice No ใน Excel Row ที่ " & i.ToString & " ไม่ตรงกับ Invoice No ใน Header ไม่สามารถ Import ข้อมูลได้ ")
                                lst_Customer.Items.Clear()
                                Exit For
                            Else
                            End If
                            Dim nd As String = ""
                            Dim nm As String = ""
                            Dim ny As String = ""
                            Dim sInvd As String
                            ' The date is split on slashes and day and month are padded to two
                            ' digits, so 5/3 followed by a four-digit year becomes 05/03 with that
                            ' year. This gives the dd/mm/yyyy text that is compared with the
                            ' header date and that btn_save_Click cuts apart by character
                            ' position. Text without three parts is used unchanged.
                            astDate = Split(sInvDate, "/")

                            If astDate.Length >= 3 Then
                                nd = astDate(0)
                                If Len(Trim(nd)) < 2 Then
                                    nd = "0" & nd
                                End If
                                nm = astDate(1)
                                If Len(Trim(nm)) < 2 Then
                                    nm = "0" & nm
                                End If
                                ny = astDate(2)
                                sInvd = nd & "/" & nm & "/" & ny
                            Else
                                sInvd = sInvDate
                            End If
                            ' The padded date must match the header invoice date exactly as text;
                            ' a mismatch also empties the list and stops the read.
                            If modGParam.sInvDate <> sInvd Then
                                MsgBox("Invoice Date ใน Excel Row ที่ " & i.ToString & " ไม่ตรงกับ Invoice Date ใน Header ไม่สามารถ Import ข้อมูลได้ ")
                                lst_Customer.Items.Clear()
                                Exit For
                            Else
                            End If

                            ' One connection is opened for each data row and closed after it, and
                            ' the product and currency lookups below share it.
                            SqlConn = Conn.OpenConnection("")

                            ' In sheet mode an existing product is left untouched, and only a
                            ' product missing for this tax number is added from the sheet values.
                            ' The restricted-goods and dangerous-goods variables are set only in
                            ' master mode, so here SqlText turns them into empty text. Insert
                            ' errors are ignored so the row is still listed.
                            If Trim(sMaster) = "N" Then

                                strday = "select * from tblProduct where ProductID = '" & SqlText(sProductID) & "' and TaxNo = '" & sTaxNo & "'"
                                ds = Conn.SelectDataset(strday, "tblProduct", SqlConn)
                                dt = ds.Tables("tblProduct")
                                If dt.Rows.Count > 0 Then

                                Else
                                    Try
                                        nmaker = ""
                                        strday = "Insert INTO tblProduct(TaxNo, ProductID, RestrictedGoodsCode, TariffCode, StatisticalCode, DescTH, DescEN, DGDescTH, DGDescEN, BrandName, DGGoodsInform,Characteristic,OriginCN,LicenseIssue,LicenseNo)"
                                        strday &= "values('" & sTaxNo & "','" & SqlText(sProductID) & "','" & SqlText(xRgCode) & "','" & SqlText(sTick2) & "','" & SqlText(sTick1) & "','" & SqlText(sDesth) & "','" & SqlText(sDescen) & "','" & SqlText(xDgDescTh) & "','" & SqlText(xDgDescEn) & "','" & SqlText(sBrand) & "','" & SqlText(xDgGoods) & "','" & SqlText(sChar) & "','" & SqlText(sOrg) & "','" & SqlText(sLcIs) & "','" & SqlText(sLci) & "')"
                                        flagupdate = Conn.Update_Insert_Delete_Data(strday, SqlConn)
                                    Catch ex As Exception

                                    End Try
                                End If
                            Else
                                ' In master mode a matching product replaces brand, tariff,
                                ' statistical code, descriptions, dangerous-goods fields,
                                ' characteristic, origin, license and maker with its stored
                                ' values; when several rows match, the last one wins. A product
                                ' not yet in tblProduct is added from the sheet values, and those
                                ' sheet values are then listed.
                                If Trim(sMaster) = "Y" Then
                                    '=========================================================Loop tblproduct=====================================================
                                    strday = "select * from tblProduct where ProductID = '" & SqlText(sProductID) & "' and TaxNo = '" & sTaxNo & "'"
                                    ds = Conn.SelectDataset(strday, "tblProduct", SqlConn)
                                    dt = ds.Tables("tblProduct")
                                    If dt.Rows.Count > 0 Then
                                        For Each dr In dt.Rows
                                            sBrand = dr("BrandName").ToString
                                            sTick2 = dr("TariffCode").ToString
                                            sTick1 = dr("StatisticalCode").ToString
                                            sDesth = dr("DescTH").ToString
                                            sDescen = dr("DescEN").ToString
                                            xRgCode = dr("RestrictedGoodsCode").ToString
                                            xDgDescTh = dr("DGDescTH").ToString
                                            xDgDescEn = dr("DGDescEN").ToString
                                            xDgGoods = dr("DGGoodsInform").ToString
                                            sChar = dr("Characteristic").ToString
                                            sOrg = dr("OriginCN").ToString
                                            sLcIs = dr("LicenseIssue").ToString
                                            sLci = dr("LicenseNo").ToString
                                            nmaker = dr("MakerName").ToString
                                        Next
                                    Else
                                        Try
                                            strday = "Insert INTO tblProduct(TaxNo, ProductID, RestrictedGoodsCode, TariffCode, StatisticalCode, DescTH, DescEN, DGDescTH, DGDescEN, BrandName, DGGoodsInform,Characteristic,OriginCN,LicenseIssue,LicenseNo)"
                                            strday &= "values('" & sTaxNo & "','" & SqlText(sProductID) & "','" & SqlText(xRgCode) & "','" & SqlText(sTick2) & "','" & SqlText(sTick1) & "','" & SqlText(sDesth) & "','" & SqlText(sDescen) & "','" & SqlText(xDgDescTh) & "','" & SqlText(xDgDescEn) & "','" & SqlText(sBrand) & "','" & SqlText(xDgGoods) & "','" & SqlText(sChar) & "','" & SqlText(sOrg) & "','" & SqlText(sLcIs) & "','" & SqlText(sLci) & "')"
                                            flagupdate = Conn.Update_Insert_Delete_Data(strday, SqlConn)
                                        Catch ex As Exception

                                        End Try
                                    End If
                                    '==============================================================End Loop tblproduct==================================
                                End If

                            End If
                            ' A blank packing count, net weight or amount becomes 0, giving the
                            ' currency arithmetic below and the numeric SQL in btn_save_Click a
                            ' number to work with.
                            If sPackingNo = "" Then
                                sPackingNo = "0"
                            Else
                            End If
                            If sNetWt = "" Then
                                sNetWt = "0"
                            Else
                            End If

                            If sAmt = "" Then
                                sAmt = "0"
                            Else
                            End If

                            ' The import license type chooses the rate table: types 0, 4 and 7 use
                            ' tblCurrencyIM, all others tblCurrency. A rate applies when its
                            ' StartDate is at or before the start of the arrival day and its
                            ' EndDate at or after the day's last second, matched on the sheet's
                            ' currency code.
                            Select Case sLicnType

                                Case "0", "4", "7"
                                    strday = "select distinct * from  tblCurrencyIM cr Where cr.StartDate <= '" & sArrDate & " 00:00:00' and cr.EndDate >= '" & sArrDate & " 23:59:59'" & _
                                            " and cr.CurrencyCountryCode = '" & SqlText(Trim(sCurr)) & "'"

                                Case Else
                                    strday = "select distinct * from  tblCurrency cr Where cr.StartDate <= '" & sArrDate & " 00:00:00' and cr.EndDate >= '" & sArrDate & " 23:59:59'" & _
                                            " and cr.CurrencyCountryCode = '" & SqlText(Trim(sCurr)) & "'"
                            End Select
                            ds = Conn.SelectDataset(strday, "tblCurrency", SqlConn)

                            dt = ds.Tables("tblCurrency")
                            ' When several rates match, the last row read supplies both values.
                            ' The baht amount is amount times BathCurrency divided by
                            ' BaseCurrency, so 1,000 at 35.5 per 1 gives 35,500.00. Any conversion
                            ' failure, a zero base included, gives 0. With no rate found, both the
                            ' amount and the rate listed become 0.
                            If dt.Rows.Count > 0 Then
                                For Each dr In dt.Rows
                                    BathCurRec = dr("BathCurrency").ToString
                                    BaseCurRec = dr("BaseCurrency").ToString
                                Next
                                Try
                                    Totbath = CType(CType(sAmt, Decimal) * CType(BathCurRec, Decimal) / CType(BaseCurRec, Decimal), Decimal).ToString("##,###0.00")
                                Catch ex As Exception
                                    Totbath = "0"
                                End Try
                            Else
                                Totbath = "0"
                                BathCurRec = "0"
                            End If


                            ' Manufacture and expiry dates get the same padding as the invoice
                            ' date; when one has fewer than three slash-separated parts, a blank
                            ' cell included, the invoice date is listed in its place.
                            Dim astInvd() As String
                            astInvd = Split(sMnfac, "/")

                            If astInvd.Length >= 3 Then
                                nd = astInvd(0)
                                If Len(Trim(nd)) < 2 Then
                                    nd = "0" & nd
                                End If
                                nm = astInvd(1)
                                If Len(Trim(nm)) < 2 Then
                                    nm = "0" & nm
                                End If
                                ny = astInvd(2)
                                Chk_Date = nd & "/" & nm & "/" & ny
                            Else
                                Chk_Date = sInvd
                            End If

                            Dim aspDate() As String
                            aspDate = Split(sExpir, "/")
                            If aspDate.Length >= 3 Then
                                nd = aspDate(0)
                                If Len(Trim(nd)) < 2 Then
                                    nd = "0" & nd
                                End If
                                nm = aspDate(1)
                                If Len(Trim(nm)) < 2 Then
                                    nm = "0" & nm
                                End If
                                ny = aspDate(2)
                                Nmonth = nd & "/" & nm & "/" & ny
                            Else
                                Nmonth = sInvd
                            End If
                            ' The 40 values match the HeadAllTab columns one for one: the leading
                            ' empty string fills the zero-width first column, and the baht total
                            ' and the rate fill the InvAmtBaht and Exchange Rate columns.
                            AnyData = {"", sItmN, sInvNo, sInvitN, sInvd, sProductID, sBrand, sTick2, sTick1, sDesth, _
                        sDescen, sPackingNo, sPackUnit, sNetWt, sNetWtU, sQty, sQtyU, sAmt, sCurr, Totbath, BathCurRec, _
                        xRgCode, xDgDescTh, xDgDescEn, xDgGoods, sChar, sOrg, sPcnt, sLcIs, sLci, _
                        sPlot, Chk_Date, Nmonth, sMeas, sMeasUnit, sPqty, sPqtyU, sRmk, nmaker, _
                        sDecItem}
                            wItem = New ListViewItem(AnyData)
                            Me.lst_Customer.Items.Add(wItem)

                        End If
                        Conn.CloseConnection(SqlConn)

                    End If




                Next
                MsgBox("อ่าน Excel File เรียบร้อยแล้ว", MsgBoxStyle.OkOnly)
            End If
            ' On the normal path the workbook is closed, Excel is quit and both COM objects are
            ' released so no Excel process stays open, and then the saved culture is restored.
            xlWorkBook.Close()
            ReleaseComObject(xlWorkBook)
            xlWorkBook = Nothing

            xlApp.Quit()
            ReleaseComObject(xlApp)

            Thread.CurrentThread.CurrentCulture = language
        Catch ex As Exception
            ' On the error path both connections are closed, the workbook is closed only if it was
            ' opened, Excel is quit and released, and the culture is restored before the exception
            ' text is shown.
            Conn.CloseConnection(SqlPaperConn)
            Conn.CloseConnection(SqlConn)
            If xlWorkBook IsNot Nothing Then
                xlWorkBook.Close()
            End If
            ReleaseComObject(xlWorkBook)
            xlWorkBook = Nothing

            xlApp.Quit()
            ReleaseComObject(xlApp)
            Thread.CurrentThread.CurrentCulture = language
            MsgBox("Read Excel File Failed : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Calls Marshal.ReleaseComObject until the returned reference count reaches 0, dropping every
    ''' runtime wrapper reference. Failures, such as passing Nothing, are swallowed, and Finally
    ''' sets the ByRef argument to Nothing so the caller's variable no longer points at the released
    ''' object.
    ''' </summary>
    Private Sub ReleaseComObject(ByRef Reference As Object)
        Try
            While Marshal.ReleaseComObject(Reference) > 0
            End While
            Return
        Catch
            Return
        Finally
            Reference = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' On load the list is emptied and its 40 columns are created, ready for ReadXLS.
    ''' </summary>
    Private Sub Master_Customer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lst_Customer.Items.Clear()
        HeadAllTab()
    End Sub

    ''' <summary>
    ''' Saves every list row to tblResGoodsDetail for sReferenceNo, reading values by sub-item
    ''' position. A row is inserted when no stored detail matches its invoice item (and its
    ''' declaration item when one is given), and updated otherwise; license, lot and log rows
    ''' follow. Any exception stops the loop at that row and logs the failure with the row index,
    ''' and the form closes after both success and failure.
    ''' </summary>
    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click
        Dim sItem As String
        Dim sInvNo As String
        Dim InvItem As String
        Dim sInvDate As String
        Dim xProdt As String
        Dim sBrand As String
        Dim xHscode As String
        Dim xStatis As String
        Dim sDesth As String
        Dim sDescen As String
        Dim xNumpkg As String
        Dim xUnitPkg As String
        Dim xNetWt As String
        Dim xNetWtu As String
        Dim xQty As String
        Dim xQtyu As String
        Dim xAmt As String
        Dim xCurr As String
        Dim xBahtAmt As String
        Dim xRate As String
        Dim xRgCode As String
        Dim xDgDescTh As String
        Dim xDgDescEn As String
        Dim xDgGoods As String
        Dim xChar As String
        Dim xOrgcn As String
        Dim xPurc As String
        Dim xLcIs As String
        Dim xLcno As String
        Dim xPlot As String
        Dim xManDt As String
        Dim xExpireDt As String
        Dim xMstamp1 As String
        Dim xMstamp2 As String
        Dim xMqty As String
        Dim xMqtytu As String
        Dim xRmark As String
        Dim xMfact As String
        Dim sDecItem As String
        Dim str_sql As String
        Dim slstUpd As String

        Dim str_chk As String = "select * from tblProduct"
        Dim tmpItem As String = ""
        ' Index of the list row being saved; the failure log and message report it counted from 0,
        ' so a failure on the third row reports 2.
        Dim tchkItem As Integer = 0
        Try
            For tchkItem = 0 To lst_Customer.Items.Count - 1
                sItem = lst_Customer.Items(tchkItem).SubItems(1).Text
                sInvNo = lst_Customer.Items(tchkItem).SubItems(2).Text.Replace("'", "''")
                ' Numeric columns go through SqlNumber, which throws on text that is not a number,
                ' while text columns only have their apostrophes doubled.
                InvItem = SqlNumber(lst_Customer.Items(tchkItem).SubItems(3).Text)
                ' The list date must be dd/mm/yyyy: characters 7-10 give the year, 4-5 the month
                ' and 1-2 the day, producing yyyy-mm-dd 00:00:00. Manufacture and expiry dates
                ' below use the same positions with no separators, giving yyyymmdd.
                sInvDate = SqlText(Mid(lst_Customer.Items(tchkItem).SubItems(4).Text, 7, 4) & "-" & Mid(lst_Customer.Items(tchkItem).SubItems(4).Text, 4, 2) & "-" & Mid(lst_Customer.Items(tchkItem).SubItems(4).Text, 1, 2) & " 00:00:00")
                xProdt = lst_Customer.Items(tchkItem).SubItems(5).Text.Replace("'", "''")
                sBrand = lst_Customer.Items(tchkItem).SubItems(6).Text.Replace("'", "''")
                xHscode = lst_Customer.Items(tchkItem).SubItems(7).Text.Replace("'", "''")
                xStatis = lst_Customer.Items(tchkItem).SubItems(8).Text.Replace("'", "''")
                sDesth = lst_Customer.Items(tchkItem).SubItems(9).Text.Replace("'", "''")
                sDescen = lst_Customer.Items(tchkItem).SubItems(10).Text.Replace("'", "''")
                xNumpkg = SqlNumber(lst_Customer.Items(tchkItem).SubItems(11).Text)
                xUnitPkg = lst_Customer.Items(tchkItem).SubItems(12).Text.Replace("'", "''")
                xNetWt = SqlNumber(lst_Customer.Items(tchkItem).SubItems(13).Text)
                xNetWtu = lst_Customer.Items(tchkItem).SubItems(14).Text.Replace("'", "''")
                xQty = SqlNumber(lst_Customer.Items(tchkItem).SubItems(15).Text)
                xQtyu = lst_Customer.Items(tchkItem).SubItems(16).Text.Replace("'", "''")
                xAmt = SqlNumber(lst_Customer.Items(tchkItem).SubItems(17).Text)
                xCurr = lst_Customer.Items(tchkItem).SubItems(18).Text.Replace("'", "''")
                xBahtAmt = SqlNumber(lst_Customer.Items(tchkItem).SubItems(19).Text)
                xRate = SqlNumber(lst_Customer.Items(tchkItem).SubItems(20).Text)
                xRgCode = lst_Customer.Items(tchkItem).SubItems(21).Text.Replace("'", "''")
                xDgDescTh = lst_Customer.Items(tchkItem).SubItems(22).Text.Replace("'", "''")
                xDgDescEn = lst_Customer.Items(tchkItem).SubItems(23).Text.Replace("'", "''")
                xDgGoods = lst_Customer.Items(tchkItem).SubItems(24).Text.Replace("'", "''")
                xChar = lst_Customer.Items(tchkItem).SubItems(25).Text.Replace("'", "''")
                xOrgcn = lst_Customer.Items(tchkItem).SubItems(26).Text.Replace("'", "''")
                xPurc = lst_Customer.Items(tchkItem).SubItems(27).Text.Replace("'", "''")
                xLcIs = lst_Customer.Items(tchkItem).SubItems(28).Text.Replace("'", "''")
                xLcno = lst_Customer.Items(tchkItem).SubItems(29).Text.Replace("'", "''")
                xPlot = lst_Customer.Items(tchkItem).SubItems(30).Text.Replace("'", "''")
                xManDt = SqlText(Mid(lst_Customer.Items(tchkItem).SubItems(31).Text, 7, 4) & Mid(lst_Customer.Items(tchkItem).SubItems(31).Text, 4, 2) & Mid(lst_Customer.Items(tchkItem).SubItems(31).Text, 1, 2))
                xExpireDt = SqlText(Mid(lst_Customer.Items(tchkItem).SubItems(32).Text, 7, 4) & Mid(lst_Customer.Items(tchkItem).SubItems(32).Text, 4, 2) & Mid(lst_Customer.Items(tchkItem).SubItems(32).Text, 1, 2))
                xMstamp1 = SqlNumber(lst_Customer.Items(tchkItem).SubItems(33).Text)
                xMstamp2 = lst_Customer.Items(tchkItem).SubItems(34).Text.Replace("'", "''")
                xMqty = SqlNumber(lst_Customer.Items(tchkItem).SubItems(35).Text)
                xMqtytu = lst_Customer.Items(tchkItem).SubItems(36).Text.Replace("'", "''")
                xRmark = lst_Customer.Items(tchkItem).SubItems(37).Text.Replace("'", "''")
                xMfact = lst_Customer.Items(tchkItem).SubItems(38).Text.Replace("'", "''")
                sDecItem = SqlNumber(lst_Customer.Items(tchkItem).SubItems(39).Text)

                ' Without a declaration item, the stored record is matched on reference and
                ' invoice item alone and the insert writes SQL null; with one, the declaration
                ' item is part of the match too.
                If Trim(sDecItem) = "" Then
                    str_chk = "select * from tblResGoodsDetail where refno = '" & sReferenceNo & "' and InvItem = " & InvItem
                    sDecItem = "null"
                Else
                    str_chk = "select * from tblResGoodsDetail where refno = '" & sReferenceNo & "' and InvItem = " & InvItem & " and DeclarItem = " & sDecItem
                End If
                SqlConn = Conn.OpenConnection("")
                ' A result of 0 from SelectData takes the insert path; any other result takes the
                ' update path.
                Dim i_chk As Integer = Conn.SelectData(str_chk, "tblCustomer_cnt", SqlConn)
                If i_chk = 0 Then 'Insert
                    Dim strMax As String
                    Dim maxit As Integer
                    ' ItemNo is recomputed here as the stored maximum plus 1, so the item number
                    ' shown in the list is not used; with no stored rows the CInt failure leaves 0
                    ' and the first item becomes 1.
                    strMax = "select max(itemno) as maxit from tblResGoodsDetail where refno = '" & sReferenceNo & "'"
                    maxit = 0
                    ds = Conn.SelectDataset(strMax, "tblProduct", SqlConn)
                    dt = ds.Tables("tblProduct")
                    If dt.Rows.Count > 0 Then
                        For Each dr In dt.Rows
                            Try
                                maxit = CInt(dr("maxit").ToString)
                            Catch ex As Exception
                                maxit = 0
                            End Try

                        Next
                    End If
                    Dim mxit As Integer = maxit + 1
                    sItem = mxit.ToString


                    ' Numeric values are written unquoted with commas removed, so 1,250.50 becomes
                    ' 1250.50. Status starts as N, LastUpdate takes the server clock through
                    ' getdate(), and Mid keeps only the first 70 characters of the maker name.
                    str_sql = "INSERT INTO [dbo].[tblResGoodsDetail]([RefNo],[ItemNo],[InvNo],[InvDate],[InvItem],[DeclarItem],[DescTH],[DescEN],[DGDescTH],[DGDescEN],[BrandName]"
                    str_sql &= " ,[DGGoodsInform],[Characteristic],[TariffCode],[StatisticalCode],[RestrictedGoodsCode],[Qty],[QtyUnit],[NetWt],[NetWtUnit],[PackNo],[PackUnit]"
                    str_sql &= " ,[Origin],[Purchase],[InvAmtForeign],[Currency],[ExchangeRate],[InvAmtBaht],[Remark],[Status],[LastUpdate],[LastUser],[ProductID],[GOVCode],[Manufacture])"

                    str_sql &= " VALUES('" & sReferenceNo & "'," & sItem & ",'" & sInvNo & "','" & sInvDate & "'," & InvItem & "," & sDecItem & ",'" & sDesth & "','" & sDescen & "','" & xDgDescTh & "','" & xDgDescEn & "','" & sBrand & "'"

                    str_sql &= " ,'" & xDgGoods & "','" & xChar & "','" & xHscode & "','" & xStatis & "','" & xRgCode & "'," & Replace(xQty, ",", "") & ",'" & xQtyu & "'," & Replace(xNetWt, ",", "") & ",'" & xNetWtu & "'," & Replace(xNumpkg, ",", "") & ",'" & xUnitPkg & "'"

                    str_sql &= ",'" & xOrgcn & "','" & xPurc & "'," & Replace(xAmt, ",", "") & ",'" & xCurr & "'," & xRate & "," & Replace(xBahtAmt, ",", "") & ",'" & xRmark & "','N',getdate(),'" & sLoginUser & "','" & xProdt & "','" & sGovCode & "','" & Mid(xMfact, 1, 70) & "')"
                    flagupdate = Conn.Update_Insert_Delete_Data(str_sql, SqlConn)
                    ' Dependent rows are written only when the detail insert reported success. An
                    ' authority row needs both the issuing authority and the license number. A lot
                    ' row needs a lot number and gets seqSort 1, with blank measurement and
                    ' quantity written as 0.
                    If flagupdate = True Then
                        If Trim(xLcIs) = "" Or Trim(xLcno) = "" Then

                        Else
                            'Insert Authority
                            str_sql = "Insert INTO tblResGoodsAuthority(RefNo,ItemNo,LicenseIssue,LicenseNo)values"
                            str_sql &= "('" & sReferenceNo & "'," & sItem & ",'" & xLcIs & "','" & xLcno & "')"
                            flagupdate = Conn.Update_Insert_Delete_Data(str_sql, SqlConn)
                        End If

                        If Trim(xPlot) = "" Then

                        Else
                            If xMstamp1 = "" Then
                                xMstamp1 = "0"
                            End If
                            If xMqty = "" Then
                                xMqty = "0"
                            End If
                            str_sql = "Insert INTO tblResGoodsProductDetail(RefNo,ItemNo,LotNo,ManufactureDate,ExpiryDate,Measurement,MeasurementUnit,Qty,QtyUnit,seqSort)values"
                            str_sql &= "('" & sReferenceNo & "'," & sItem & ",'" & xPlot & "','" & xManDt & "','" & xExpireDt & "'," & Replace(xMstamp1, ",", "") & ",'" & xMstamp2 & "'," & Replace(xMqty, ",", "") & ",'" & xMqtytu & "',1)"
                            flagupdate = Conn.Update_Insert_Delete_Data(str_sql, SqlConn)
                            ' Keeping the item lets the update path recognize a following list row
                            ' for the same item and keep this lot instead of deleting it.
                            tmpItem = sItem
                        End If

                    End If

                Else    'Update
                    ' The update is keyed on reference, invoice number and invoice item, plus the
                    ' declaration item when one was given; str_chk is rebuilt with the same keys
                    ' to fetch the stored ItemNo, and when several rows match the last one read is
                    ' used.
                    If Trim(sDecItem) = "" Or sDecItem = "null" Then
                        str_sql = "Update [tblResGoodsDetail] Set [DescTH] = '" & sDesth & "',[DescEN] = '" & sDescen & "',[DGDescTH] = '" & xDgDescTh & "',[DGDescEN] = '" & xDgDescEn & "',[BrandName] = '" & sBrand & "' "
                        str_sql &= " ,[DGGoodsInform] = '" & xDgGoods & "',[Characteristic] = '" & xChar & "',[TariffCode] = '" & xHscode & "',[StatisticalCode] = '" & xStatis & "',[RestrictedGoodsCode] = '" & xRgCode & "',[Qty] = " & Replace(xQty, ",", "") & " ,[QtyUnit] = '" & xQtyu & "',[NetWt] = " & Replace(xNetWt, ",", "") & " ,[NetWtUnit] = '" & xNetWtu & "',[PackNo] = " & Replace(xNumpkg, ",", "") & ",[PackUnit] = '" & xUnitPkg & "' "
                        str_sql &= " ,[Origin] = '" & xOrgcn & "',[Purchase] = '" & xPurc & "',[InvAmtForeign] = " & Replace(xAmt, ",", "") & ",[Currency] = '" & xCurr & "',[ExchangeRate] = " & xRate & " ,[InvAmtBaht] = " & Replace(xBahtAmt, ",", "") & " ,[Remark] = '" & xRmark & "',[LastUpdate] = getdate(),[LastUser] = '" & sLoginUser & "',[ProductID] = '" & xProdt & "',[GOVCode] = '" & sGovCode & "'"
                        str_sql &= " Where RefNo = '" & sReferenceNo & "' and InvNo = '" & sInvNo & "' and InvItem = " & InvItem
                        str_chk = "select * from tblResGoodsDetail where refno = '" & sReferenceNo & "' and InvItem = " & InvItem
                    Else
                        str_sql = "Update [tblResGoodsDetail] Set [DescTH] = '" & sDesth & "',[DescEN] = '" & sDescen & "',[DGDescTH] = '" & xDgDescTh & "',[DGDescEN] = '" & xDgDescEn & "',[BrandName] = '" & sBrand & "' "
                        str_sql &= " ,[DGGoodsInform] = '" & xDgGoods & "',[Characteristic] = '" & xChar & "',[TariffCode] = '" & xHscode & "',[StatisticalCode] = '" & xStatis & "',[RestrictedGoodsCode] = '" & xRgCode & "',[Qty] = " & Replace(xQty, ",", "") & " ,[QtyUnit] = '" & xQtyu & "',[NetWt] = " & Replace(xNetWt, ",", "") & " ,[NetWtUnit] = '" & xNetWtu & "',[PackNo] = " & Replace(xNumpkg, ",", "") & ",[PackUnit] = '" & xUnitPkg & "' "
                        str_sql &= " ,[Origin] = '" & xOrgcn & "',[Purchase] = '" & xPurc & "',[InvAmtForeign] = " & Replace(xAmt, ",", "") & ",[Currency] = '" & xCurr & "',[ExchangeRate] = " & xRate & " ,[InvAmtBaht] = " & Replace(xBahtAmt, ",", "") & " ,[Remark] = '" & xRmark & "',[LastUpdate] = getdate(),[LastUser] = '" & sLoginUser & "',[ProductID] = '" & xProdt & "',[GOVCode] = '" & sGovCode & "'"
                        str_sql &= " Where RefNo = '" & sReferenceNo & "' and InvNo = '" & sInvNo & "' and InvItem = " & InvItem & " and DeclarItem = " & sDecItem
                        str_chk = "select * from tblResGoodsDetail where refno = '" & sReferenceNo & "' and InvItem = " & InvItem & " and DeclarItem = " & sDecItem
                    End If
                    ds = Conn.SelectDataset(str_chk, "SelItem", SqlConn)
                    dt = ds.Tables("SelItem")
                    If dt.Rows.Count > 0 Then
                        For Each dr In dt.Rows
                            sItem = dr("ItemNo").ToString
                        Next
                    End If
                    ' The detail update runs after the ItemNo lookup, so the license and lot steps
                    ' below work with the stored item number.
                    flagupdate = Conn.Update_Insert_Delete_Data(str_sql, SqlConn)

                    If flagupdate = True Then
                        ' This path changes an existing authority row for the item, and only when
                        ' both license fields are present.
                        If Trim(xLcIs) = "" Or Trim(xLcno) = "" Then

                        Else
                            str_sql = "Update tblResGoodsAuthority Set LicenseIssue = '" & xLcIs & "',LicenseNo = '" & xLcno & "' where RefNo = '" & sReferenceNo & "' and ItemNo = " & sItem
                            flagupdate = Conn.Update_Insert_Delete_Data(str_sql, SqlConn)
                        End If

                        Dim nchk As Integer = 0

                        ' An item's stored lots are deleted only when it differs from the item
                        ' handled just before, so consecutive list rows for the same item keep
                        ' adding lots. With two rows for item 6 carrying lots L1 and L2, the first
                        ' deletes the stored lots and inserts L1 with seqSort 1, and the second
                        ' skips the delete and inserts L2 with seqSort 2.
                        If sItem = tmpItem Then

                        Else
                            str_sql = "Delete From tblResGoodsProductDetail where RefNo = '" & sReferenceNo & "' and ItemNo = " & sItem
                            flagupdate = Conn.Update_Insert_Delete_Data(str_sql, SqlConn)
                        End If
                        tmpItem = sItem

                        If Trim(xPlot) = "" Then

                        Else
                            If nchk = 0 Then
                                Dim str_day As String
                                Dim maxitSeq As Integer
                                ' seqSort continues from the highest stored value for this item;
                                ' when none exists, max returns NULL, the CInt failure leaves 0,
                                ' and the new lot gets 1.
                                str_day = "select max(seqSort) as maxitseq from tblResGoodsProductDetail where refno = '" & sReferenceNo & "' and ItemNo = " & sItem
                                maxitSeq = 0
                                ds = Conn.SelectDataset(str_day, "strmaxseq", SqlConn)
                                dt = ds.Tables("strmaxseq")
                                If dt.Rows.Count > 0 Then
                                    For Each dr In dt.Rows
                                        Try
                                            maxitSeq = CInt(dr("maxitseq").ToString)
                                        Catch ex As Exception
                                            maxitSeq = 0
                                        End Try
                                    Next
                                End If
                                maxitSeq = maxitSeq + 1
                                If xMstamp1 = "" Then
                                    xMstamp1 = "0"
                                End If
                                If xMqty = "" Then
                                    xMqty = "0"
                                End If
                                str_sql = "Insert INTO tblResGoodsProductDetail(RefNo,ItemNo,LotNo,ManufactureDate,ExpiryDate,Measurement,MeasurementUnit,Qty,QtyUnit,seqSort)values"
                                str_sql &= "('" & sReferenceNo & "'," & sItem & ",'" & xPlot & "','" & xManDt & "','" & xExpireDt & "'," & Replace(xMstamp1, ",", "") & ",'" & xMstamp2 & "'," & Replace(xMqty, ",", "") & ",'" & xMqtytu & "'," & maxitSeq.ToString & ")"
                                flagupdate = Conn.Update_Insert_Delete_Data(str_sql, SqlConn)

                            Else
                                If xMstamp1 = "" Then
                                    xMstamp1 = "0"
                                End If
                                If xMqty = "" Then
                                    xMqty = "0"
                                End If
                                str_sql = "Update tblResGoodsProductDetail Set ManufactureDate = '" & xManDt & "' ,ExpiryDate = '" & xExpireDt & "',Measurement = " & Replace(xMstamp1, ",", "") & ",MeasurementUnit = '" & xMstamp2 & "',Qty = " & Replace(xMqty, ",", "") & ",QtyUnit = '" & xMqtytu & "' "
                                str_sql &= " Where RefNo = '" & sReferenceNo & "' and ItemNo = " & sItem & " and LotNo = '" & xPlot & "' "
                                flagupdate = Conn.Update_Insert_Delete_Data(str_sql, SqlConn)
                            End If

                        End If
                    End If
                    '============================================ End Update ============================================
                End If
                ' The connection opened for each list row is closed before the next row, so all
                ' queries of one row share a single connection.
                Conn.CloseConnection(SqlConn)
            Next


            ' After all rows, one log entry records how many list rows were processed; a failure
            ' to write the log is ignored so the success message still appears.
            Dim slog As String = "Import Data Success : " & lst_Customer.Items.Count.ToString & " Record"
            slstUpd = "Insert Into tblActivityLog(REFNO, INDICATOR, ITEM, DESCRIPT, USERNAME, LSTUpdate) "
            slstUpd &= "values('" & sReferenceNo & "','IMP','Muti','" & slog & "','" & sUserName & "',getdate())"
            Try
                SqlConn = Conn.OpenConnection("")
                Conn.Update_Insert_Delete_Data(slstUpd, SqlConn)
                Conn.CloseConnection(SqlConn)
            Catch ex As Exception

            End Try

            MsgBox("Import Transaction Detail Completed")
        Catch ex As Exception
            ' The failure entry is written on whichever connection was open when the error arose,
            ' which is then closed; any error while logging is ignored so the failure message
            ' still shows.
            Dim ilog As String = "Import Data Failed บรรทัดที่ : " & tchkItem.ToString
            slstUpd = "Insert Into tblActivityLog(REFNO, INDICATOR, ITEM, DESCRIPT, USERNAME, LSTUpdate) "
            slstUpd &= "values('" & sReferenceNo & "','IMP','Muti','" & ilog & "','" & sUserName & "',getdate())"
            Try
                Conn.Update_Insert_Delete_Data(slstUpd, SqlConn)
            Catch
            End Try
            Conn.CloseConnection(SqlConn)
            MsgBox("Import Transaction Detail Failed ตั้งแต่ บรรทัดที่ " & tchkItem.ToString)
        End Try
        ' The form closes after both success and failure, so the list is not kept for another
        ' attempt.
        Me.Close()
    End Sub

    ''' <summary>
    ''' A path must be chosen before reading; ReadXLS reports its own errors.
    ''' </summary>
    Private Sub btn_list_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_list.Click
        If txPathSource.Text = "" Then
            MsgBox("ยังไม่ได้เลือก Excel File สำหรับ Import Data กรุณาเลือกก่อน", MsgBoxStyle.OkOnly)
        Else
            Call ReadXLS(txPathSource.Text)
        End If


    End Sub


    ''' <summary>
    ''' Both shared flags are cleared before closing, so a later check of sEntryToCus, as in
    ''' btn_close_Click, sees False.
    ''' </summary>
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        sEntryToCus = False
        sFlagshp = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' When sEntryToCus is set, closing clears both flags and simply closes. Otherwise a new
    ''' mainscreen is first shown as an MDI child of MainMenu, with any error shown in a message
    ''' box, and this form closes in both cases.
    ''' </summary>
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        If sEntryToCus = True Then
            sEntryToCus = False
            sFlagshp = False
            Me.Close()
        Else
            Dim f As New mainscreen
            Try
                f.MdiParent = MainMenu
                f.Show()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            Me.Close()
        End If

    End Sub


    ''' <summary>
    ''' Opens the combo's drop-down list while the user types. Key codes below 32, such as Enter,
    ''' Escape and Backspace, close it, and Shift leaves it as it is.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As System.Windows.Forms.ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        With cbo
            If e.KeyCode = Keys.ShiftKey Then ' Shift, held for a capital, leaves the list as it is
            ElseIf e.KeyCode < 32 Then
                'Arrow keys and stuff
                .DroppedDown = False
            Else
                If .DroppedDown = False Then
                    .DroppedDown = True
                End If
            End If
        End With
    End Function


    ''' <summary>
    ''' Same zero padding as FullZero: lens minus the text length zeros go in front, so 7 with lens
    ''' 4 gives 0007, and text longer than lens raises an error through Space.
    ''' </summary>
    Private Function FullZeroRunning(ByVal str_running As String, ByVal lens As Integer) As String
        Dim c_run As String = ""
        Dim intstr As Integer = 0
        intstr = Len(str_running)
        c_run = Space(lens - intstr).Replace(" ", "0") & str_running
        Return c_run
    End Function

    ''' <summary>
    ''' Lets the user pick the source workbook with any file type allowed; the dialog starts in the
    ''' current directory and, with RestoreDirectory set, puts the process's current directory back
    ''' after closing.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        OPFile.InitialDirectory = System.Environment.CurrentDirectory
        OPFile.Title = "Open File"
        OPFile.Filter = "All files (*.*)|*.*"
        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True
        OPFile.FileName = ""
        Dim dr As DialogResult = OPFile.ShowDialog()
        If dr = Windows.Forms.DialogResult.OK Then
            txPathSource.Text = OPFile.FileName
        End If
    End Sub
End Class
