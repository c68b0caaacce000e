' Shows the restricted-goods lines of one reference number in a list view and exports them to an
' .xls file. The reference is chosen from a combo box whose list is reloaded from
' tblResGoodsControl each time it opens; Preview fills ListView1 through SetReport, and Export
' saves the output folder to tblOwnerFreeZone before ExcelExport runs. ExcelExport writes a quoted
' CSV, has Excel open it and save it as a workbook, then deletes the CSV. The form shares SqlConn,
' sSQLrec, dt and dr across methods, so each database method opens and closes the connection
' itself. A further set of helpers formats numbers, dates and Thai baht amounts as text.
Imports Microsoft.Office.Interop
Imports CrystalDecisions.CrystalReports.Engine

Imports CrystalDecisions.Shared

Public Class Frm_ImportReport
    Dim Conn As New Cls_connection(StrConn)
    Dim sSQLrec As New DataSet
    Dim sSQLda As New SqlClient.SqlDataAdapter  ' SQL Data adaptor
    Dim changes As DataSet
    Dim ds As New DataSet                    '//Dataset 
    Dim dt As DataTable                      '//Table 
    Dim dr As DataRow                        '//Rows 
    Dim ds2 As New DataSet                   '//Dataset 
    Dim dt2 As DataTable                      '//Table 
    Dim dr2 As DataRow                        '//Rows 
    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim indexUpdate As String = ""
    Dim Wlog As New Cls_WriteFile
    ''' <summary>
    ''' Full path of a Crystal Reports file under the application's Report folder.
    ''' </summary>
    Dim CurrentReports As String = My.Application.Info.DirectoryPath & "\Report\TransactionReport5.rpt"
    ''' <summary>
    ''' Place-value words indexed by a digit's position counted from the right plus one: index 1
    ''' (units) is empty, 2 is tens, 3 hundreds, up to 7 for millions. Index 0 is never used by
    ''' Speak.
    ''' </summary>
    Dim suffix() As String = {"", "", "สิบ", "ร้อย", "พัน", "หมื่น", "แสน", "ล้าน"}
    ''' <summary>
    ''' Digit words indexed by the digit value itself, so numSpeak(3) is the word for three; index 0
    ''' is empty because zero digits are never spoken.
    ''' </summary>
    Dim numSpeak() As String = {"", "หนึ่ง", "สอง", "สาม", "สี่", "ห้า", "หก", "เจ็ด", "แปด", "เก้า"}
    ''' <summary>
    ''' Double-quote character, used to wrap every CSV field in ExcelExport.
    ''' </summary>
    Dim charcd As String = Convert.ToChar(34)
    Public FormSel1 As String
    Public FormSel2 As String
    Public FormSel3 As String

    ''' <summary>
    ''' Formats a numeric string by mode: "1" gives two decimals with thousands separators, "2"
    ''' strips commas, "3" gives no decimals and "4" gives three. For example "1234.5" becomes
    ''' "1,234.50" in mode 1 and "1,234.500" in mode 4, and "1,234.50" becomes "1234.50" in mode 2.
    ''' Empty input or a lone "." is returned as is. A mode outside 1 to 4 returns Nothing.
    ''' </summary>
    Private Function FormatNumber(ByVal numstring As String, ByVal scase As String) As String
        Dim stringout As String
        Dim NumData As Decimal
        If scase = "1" Then
            If numstring = "" Or numstring = "." Then
                stringout = numstring
            Else
                ' The implicit String-to-Decimal conversion follows the current culture and throws
                ' on non-numeric text.
                NumData = numstring
                stringout = NumData.ToString("##,##0.00")
            End If
        ElseIf scase = "2" Then
            If numstring = "" Or numstring = "." Then
                stringout = numstring
            Else
                stringout = Replace(numstring, ",", "")
            End If
        ElseIf scase = "3" Then
            If numstring = "" Or numstring = "." Then
                stringout = numstring
            Else
                NumData = numstring
                stringout = NumData.ToString("##,##0")
            End If
        ElseIf scase = "4" Then
            If numstring = "" Or numstring = "." Then
                stringout = numstring
            Else
                NumData = numstring
                stringout = NumData.ToString("##,##0.000")
            End If
        End If
        FormatNumber = stringout
    End Function

    ''' <summary>
    ''' Opens the combo's list as the user types and closes it on control keys.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        With cbo
            ' ShiftKey has code 16, so without this branch the next test (code below 32) would
            ' close the list.
            If e.KeyCode = Keys.ShiftKey Then ' Shift, held for a capital, leaves the list as it is
            ElseIf e.KeyCode < 32 Then
                .DroppedDown = False
            ElseIf Not .DroppedDown Then
                .DropDownHeight = 250
                .DroppedDown = True
            End If
        End With
    End Function
    ''' <summary>
    ''' Binds the combo to the query result, with display_name shown and value_name used as the
    ''' value. On any error it closes the connection and returns, leaving the combo as it was.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            ' Open Connecting to SQL Server
            SqlConn = Conn.OpenConnection("")
            'Select Data from SQL Server 
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            With cb_name
                ' The table comes from the shared sSQLrec field, which the next query on this form
                ' replaces.
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 300
            End With
            ' Close SQL Server
            Call Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Call Conn.CloseConnection(SqlConn)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Runs the query and sets the combo's text to display_name of the last returned row. An empty
    ''' result leaves the text unchanged, and errors are swallowed after the connection is closed.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            ' Open Connecting to SQL Server
            Dim dt As New DataTable
            SqlConn = Conn.OpenConnection("")
            'Select Data from SQL Server
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt = sSQLrec.Tables(table_name)
            For Each dtr As DataRow In dt.Rows
                cb_name.Text = dtr(display_name).ToString()
            Next
            With cb_name
                .ValueMember = display_name
            End With
            ' Close SQL Server
            Call Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Call Conn.CloseConnection(SqlConn)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Same as Set_Dropdown2, except each row also writes value_name into txt_name. The combo and
    ''' the text box therefore end up holding the last row's values.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Try
            ' Open Connecting to SQL Server
            Dim dt As New DataTable
            SqlConn = Conn.OpenConnection("")
            'Select Data from SQL Server 
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt = sSQLrec.Tables(table_name)

            For Each dtr As DataRow In dt.Rows
                cb_name.Text = dtr(display_name).ToString()
                txt_name.Text = dtr(value_name).ToString()
            Next
            ' Close SQL Server
            Call Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Call Conn.CloseConnection(SqlConn)
            Exit Function
        End Try
    End Function


    ''' <summary>
    ''' When a reference number is passed in through sReferenceNo, the combo is filled and locked
    ''' and the preview runs straight away. After that the output folder is loaded from
    ''' tblOwnerFreeZone into txPath.
    ''' </summary>
    Private Sub Frm_Report_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.BringToFront()

        If Trim(sReferenceNo) <> "" Then
            cbRefNo.Text = sReferenceNo
            cbRefNo.Enabled = False
            ' Runs before txPath is loaded, which is fine because the preview only reads the
            ' reference number.
            btPreview_Click(sender, e)
        Else
            cbRefNo.Enabled = True
        End If

        Dim row As Integer
        Dim strSql As String

        SqlConn = Conn.OpenConnection("")

        strSql = " Select * from tblOwnerFreeZone"
        ' SelectData is used here only for its row count; the same query is run again to get the
        ' rows.
        row = Conn.SelectData(strSql, "tblOwnerFreeZone", SqlConn)

        If row > 0 Then
            sSQLrec = Conn.SelectDataset(strSql, "tblOwnerFreeZone", SqlConn)
            dt = sSQLrec.Tables("tblOwnerFreeZone")
            ' When the table has several rows, the PATHREPORT of the last one is the value that
            ' stays in txPath.
            For Each dr In dt.Rows
                txPath.Text = dr("PATHREPORT").ToString
            Next
        End If

        Conn.CloseConnection(SqlConn)

    End Sub

    ''' <summary>
    ''' Loads every detail line of the reference into ListView1, one item per row. Any failure ends
    ''' the method silently after closing the connection, and rows added before the failure stay in
    ''' the list.
    ''' </summary>
    Private Sub SetReport(ByVal ReferenceNo As String)

        Dim row As Integer
        Dim ds As New DataSet
        Dim SqlStr As String
        Dim dtReport As New DataTable
        Dim drReport As DataRow
        Dim sWhere1 As String = ""
        Dim sWhere2 As String = ""
        Dim sWhere3 As String = ""
        Dim sWhere4 As String = ""
        Dim sResult As String
        Dim refno As String
        Dim companyTax As String
        Dim companyBranch As String
        Dim Invoice As String
        Dim InvoiceDate As String
        Dim itemno As String
        Dim tariff As String
        Dim stat As String
        Dim invoiceqty As String
        Dim invoiceqtyunit As String
        Dim weight As String
        Dim weightunit As String
        Dim permitno As String
        Dim permitdate As String
        Dim permitAuthority As String

        row = 0

        Try

            SqlConn = Conn.OpenConnection(StrConn)

            SqlStr = "select c.RefNo ,c.CompanyTaxNo,c.CompanyBranch,c.INVNO ,d.INVDATE,d.ItemNo,d.TariffCode,d.StatisticalCode ,d.Qty ,d.QtyUnit ,d.NetWt,d.NetWtUnit,c.RestrictedgoodspermitNo ,c.RestrictedgoodspermitDate,a.LicenseIssue  "
            ' The left outer join on both RefNo and ItemNo keeps detail lines that have no
            ' authority row; their LicenseIssue comes back as an empty value.
            SqlStr = SqlStr & "from tblResGoodsDetail d left outer join tblResGoodsAuthority a on d.RefNo = a.RefNo and d.ItemNo = a.ItemNo,tblResGoodsControl c "
            SqlStr = SqlStr & "where c.RefNo = d.RefNo "
            ' Single quotes are doubled so a reference containing one stays inside the SQL string
            ' literal.
            sWhere1 = sWhere1 & " and c.RefNo = '" & Trim(ReferenceNo).Replace("'", "''") & "'"
            SqlStr = SqlStr & sWhere1

            sSQLrec = Conn.SelectDataset(SqlStr, "CONT_HDR", SqlConn)
            dt = sSQLrec.Tables("CONT_HDR")

            sResult = ""
            row = dt.Rows.Count

            ' Cleared before the query results are read, so a failed query after this point leaves
            ' the list empty or partly filled.
            ListView1.Items.Clear()

            For Each dr In dt.Rows

                refno = dr("RefNo").ToString()
                companyTax = dr("CompanyTaxNo").ToString()
                companyBranch = dr("CompanyBranch").ToString()
                Invoice = dr("INVNO").ToString()
                InvoiceDate = dr("INVDATE").ToString()
                itemno = dr("ItemNo").ToString()
                tariff = dr("TariffCode").ToString()
                stat = dr("StatisticalCode").ToString()
                invoiceqty = dr("Qty").ToString()
                invoiceqtyunit = dr("QtyUnit").ToString()
                weight = dr("NetWt").ToString()
                weightunit = dr("NetWtUnit").ToString()
                permitno = dr("RestrictedgoodspermitNo").ToString()
                ' A reference without a permit yet has no permit date: it is left blank.
                permitdate = If(dr("RestrictedgoodspermitDate").ToString() = "", "", CDate(dr("RestrictedgoodspermitDate").ToString()).ToString("dd/MM/yyyy"))
                permitAuthority = dr("LicenseIssue").ToString()

                ' The first element is an empty string, so the first list column stays blank and
                ' the data starts in the second column.
                Me.AnyData = New String() {"", refno, companyTax, companyBranch, Invoice, InvoiceDate, itemno, tariff, stat, invoiceqty, invoiceqtyunit, weight, weightunit, permitno, permitdate, permitAuthority}
                wItem = New ListViewItem(AnyData)
                ListView1.Items.Add(wItem)

            Next

            Call Conn.CloseConnection(SqlConn)

        Catch ex As Exception

            Call Conn.CloseConnection(SqlConn)
            Exit Sub

        End Try

    End Sub
    ''' <summary>
    ''' Builds the export in two stages. First the header and one quoted CSV line per detail row are
    ''' written through Wlog; then Excel opens that CSV, saves it as .xls next to it, and the CSV is
    ''' deleted. A database failure shows the "Failed" message before Excel is started.
    ''' </summary>
    Private Sub ExcelExport(ByVal ReferenceNo As String)
        Dim ds As New DataSet
        Dim SqlStr As String
        Dim dtExport As New DataTable
        Dim drExport As DataRow
        Dim sWhere1 As String = ""
        Dim sWhere2 As String = ""
        Dim sWhere3 As String = ""
        Dim sWhere4 As String = ""
        Dim sResult As String = ""
        Dim sPath As String = ""
        Dim sCSV As String = ""
        Dim sPathCSV As String = ""
        Dim myculture As System.Globalization.CultureInfo

        Dim app As Microsoft.Office.Interop.Excel.Application
        Dim excelWorkbook As Microsoft.Office.Interop.Excel.Workbook

        Dim refno As String = ""
        Dim companyTax As String = ""
        Dim companyBranch As String = ""
        Dim Invoice As String = ""
        Dim InvoiceDate As String = ""
        Dim itemno As String = ""
        Dim tariff As String = ""
        Dim stat As String = ""
        Dim invoiceqty As String = ""
        Dim invoiceqtyunit As String = ""
        Dim weight As String = ""
        Dim weightunit As String = ""
        Dim permitno As String = ""
        Dim permitdate As String = ""
        Dim permitAuthority As String = ""

        ' ReportPath is shared state. When txPath is blank, the previous value is kept. Replacing
        ' "\\" collapses the doubled separator when the chosen path already ends in "\", so "C:\"
        ' gives "C:\". The first character is left out of the replace so that a network path keeps
        ' its leading "\\".
        If Trim(txPath.Text) <> "" Then
            ReportPath = txPath.Text & "\"
        End If
        ReportPath = Microsoft.VisualBasic.Left(ReportPath, 1) & Microsoft.VisualBasic.Mid(ReportPath, 2).Replace("\\", "\")

        ' MkDir creates only the last folder of the path; it throws if the parent folder does not
        ' exist.
        If Not (System.IO.Directory.Exists(ReportPath)) Then

            MkDir(ReportPath)

        End If

        ' Both names are stamped to the second. A file with the same name exists only if another
        ' export ran in the same second, and it is deleted below.
        sPathCSV = ReportPath & "ImportDecalration_" & Now.ToString("yyyyMMddHHmmss") & ".csv"
        sPath = ReportPath & "ImportDecalration_" & Now.ToString("yyyyMMddHHmmss") & ".xls"

        If System.IO.File.Exists(sPathCSV) Then

            System.IO.File.Delete(sPathCSV)
        End If

        ' The header has fourteen columns; each data line below writes the same fields in the same
        ' order, and RefNo is not one of them.
        sCSV = "Company Tax, Company Branch, Invoice No, Invoice Date, Item No, Tariff, Stat, Invoice Quantity, Invoice Quantity Unit, Weight, Weight Unit, Permit No, Permit Date, Permit Authority"

        If System.IO.File.Exists(sPathCSV) Then
            Call Wlog.AppendLog(sPathCSV, sCSV)
        Else
            Call Wlog.WriteLog(sPathCSV, sCSV)
        End If


        Try

            SqlConn = Conn.OpenConnection(StrConn)
            SqlStr = "select c.RefNo ,c.CompanyTaxNo,c.CompanyBranch,c.INVNO ,d.INVDATE,d.ItemNo,d.TariffCode,d.StatisticalCode ,d.Qty ,d.QtyUnit ,d.NetWt,d.NetWtUnit,c.RestrictedgoodspermitNo ,c.RestrictedgoodspermitDate,a.LicenseIssue  "
            SqlStr = SqlStr & "from tblResGoodsDetail d left outer join tblResGoodsAuthority a on d.RefNo = a.RefNo and d.ItemNo = a.ItemNo,tblResGoodsControl c "
            SqlStr = SqlStr & "where c.RefNo = d.RefNo "
            sWhere1 = sWhere1 & " and c.RefNo = '" & Trim(ReferenceNo).Replace("'", "''") & "'"
            SqlStr = SqlStr & sWhere1

            sSQLrec = Conn.SelectDataset(SqlStr, "CONT_HDR", SqlConn)
            dt = sSQLrec.Tables("CONT_HDR")

            sResult = ""

            For Each dr In dt.Rows

                sCSV = ""
                ' Every value is wrapped in double quotes, so commas inside a value do not split
                ' the column.
                refno = charcd & dr("RefNo").ToString() & charcd
                ' The tax number, branch, tariff, statistical code, permit number and authority
                ' are written with a leading apostrophe inside the quotes.
                companyTax = charcd & "'" & dr("CompanyTaxNo").ToString() & charcd
                companyBranch = charcd & "'" & dr("CompanyBranch").ToString() & charcd
                Invoice = charcd & dr("INVNO").ToString() & charcd
                ' CDate throws on an empty or unparsable invoice date. The catch below then
                ' reports failure, and the CSV is left with the lines written so far.
                InvoiceDate = charcd & CDate(dr("INVDATE").ToString()).ToString("yyyy-MM-dd") & charcd
                itemno = charcd & dr("ItemNo").ToString() & charcd
                tariff = charcd & "'" & dr("TariffCode").ToString() & charcd
                stat = charcd & "'" & dr("StatisticalCode").ToString() & charcd
                invoiceqty = charcd & dr("Qty").ToString() & charcd
                invoiceqtyunit = charcd & dr("QtyUnit").ToString() & charcd
                weight = charcd & dr("NetWt").ToString() & charcd
                weightunit = charcd & dr("NetWtUnit").ToString() & charcd
                permitno = charcd & "'" & dr("RestrictedgoodspermitNo").ToString() & charcd
                ' An empty permit date becomes an empty quoted field instead of going through
                ' CDate.
                permitdate = charcd & If(dr("RestrictedgoodspermitDate").ToString() = "", "", CDate(dr("RestrictedgoodspermitDate").ToString()).ToString("yyyy-MM-dd")) & charcd
                permitAuthority = charcd & "'" & dr("LicenseIssue").ToString() & charcd

                sCSV = companyTax & "," & companyBranch & "," & Invoice & "," & InvoiceDate & "," & itemno & "," & tariff & "," & stat & "," & invoiceqty & "," & invoiceqtyunit & "," & weight & "," & weightunit & "," & permitno & "," & permitdate & "," & permitAuthority

                If System.IO.File.Exists(sPathCSV) Then
                    Call Wlog.AppendLog(sPathCSV, sCSV)
                Else
                    Call Wlog.WriteLog(sPathCSV, sCSV)
                End If

            Next

            Call Conn.CloseConnection(SqlConn)

        Catch ex As Exception

            Call Conn.CloseConnection(SqlConn)
            MsgBox("Export Excel Report to Path :" & " " & ReportPath & " Failed")
            Exit Sub

        End Try

        'Export to Excel
        app = New Microsoft.Office.Interop.Excel.Application()
        ' The thread culture is switched to en-US for the Excel calls, and the saved culture is
        ' put back on both the success and the failure path.
        myculture = System.Threading.Thread.CurrentThread.CurrentCulture
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")

        Try

            app.Visible = False
            ' Excel parses the CSV when it opens it; SaveAs then writes that workbook to sPath in
            ' the xlWorkbookNormal format.
            excelWorkbook = app.Workbooks.Open(sPathCSV)
            If System.IO.File.Exists(sPath) Then

                System.IO.File.Delete(sPath)
            End If

            excelWorkbook.SaveAs(sPath, Microsoft.Office.Interop.Excel.XlFileFormat.xlWorkbookNormal)

            Try
                ' Close(False) discards changes so Excel does not prompt. A failure here is
                ' ignored because the .xls has already been saved.
                excelWorkbook.Close(False)
            Catch lEX As Exception

            End Try


            app.Quit()

            ' Releasing the COM reference and forcing a collection lets the Excel process end once
            ' Quit has run.
            If System.Runtime.InteropServices.Marshal.IsComObject(app) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(app)

            GC.SuppressFinalize(app)
            GC.Collect()

            excelWorkbook = Nothing
            app = Nothing

            ' The CSV is deleted only after the workbook has been closed and released; on the
            ' failure path it is left in the folder.
            System.IO.File.Delete(sPathCSV)

            System.Threading.Thread.CurrentThread.CurrentCulture = myculture

            MsgBox("Export Excel Report to Path :" & " " & ReportPath & " Completed")
        Catch ex As Exception

            System.Threading.Thread.CurrentThread.CurrentCulture = myculture
            Try
                If excelWorkbook IsNot Nothing Then excelWorkbook.Close(False)
            Catch lEX As Exception
            End Try
            Try
                If app IsNot Nothing Then
                    app.Quit()
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(app)
                    app = Nothing
                End If
            Catch lEX As Exception
            End Try
            MsgBox("Export Excel Report to Path :" & " " & ReportPath & " Failed")

            Exit Sub
        End Try

    End Sub
#Region "convert date to string" '---------------------------------------

    ''' <summary>
    ''' Returns the two-digit day, the Thai month name for the month number, and the four-digit year
    ''' from the current culture's calendar. Month always returns 1 to 12, so one case always
    ''' matches.
    ''' </summary>
    Private Function Convertdate(ByVal mn As DateTime) As String
        Dim smonth As Integer = 0


        smonth = Month(mn)
        Select Case smonth
            Case 1
                Convertdate = mn.ToString("dd ") & "มกราคม " & mn.ToString("yyyy")
            Case 2
                Convertdate = mn.ToString("dd ") & "กุมภาพันธ์ " & mn.ToString("yyyy")
            Case 3
                Convertdate = mn.ToString("dd ") & "มีนาคม " & mn.ToString("yyyy")
            Case 4
                Convertdate = mn.ToString("dd ") & "เมษายน " & mn.ToString("yyyy")
            Case 5
                Convertdate = mn.ToString("dd ") & "พฤษภาคม " & mn.ToString("yyyy")
            Case 6
                Convertdate = mn.ToString("dd ") & "มิถุนายน " & mn.ToString("yyyy")
            Case 7
                Convertdate = mn.ToString("dd ") & "กรกฎาคม " & mn.ToString("yyyy")
            Case 8
                Convertdate = mn.ToString("dd ") & "สิงหาคม " & mn.ToString("yyyy")
            Case 9
                Convertdate = mn.ToString("dd ") & "กันยายน " & mn.ToString("yyyy")
            Case 10
                Convertdate = mn.ToString("dd ") & "ตุลาคม " & mn.ToString("yyyy")
            Case 11
                Convertdate = mn.ToString("dd ") & "พฤศจิกายน " & mn.ToString("yyyy")
            Case 12
                Convertdate = mn.ToString("dd ") & "ธันวาคม " & mn.ToString("yyyy")
        End Select

    End Function
    ''' <summary>
    ''' Spells an amount as Thai words in three parts: the millions group, the group below one
    ''' million followed by the baht word, and then either the satang words or the word used for a
    ''' whole amount. For example, 1234567.5 splits into "1", "234567" and "5", and the satang part
    ''' is spoken as fifty.
    ''' </summary>
    Function ThaiBahtText(ByVal m As Double) As String
        Dim s1 As String = ""
        Dim s2 As String = ""
        Dim s3 As String = ""
        Dim Strb As New System.Text.StringBuilder

        If m = 0 Then Return "ศูนย์บาท"

        splitCurr(m, s1, s2, s3)

        If s1.Length > 0 Then Strb.Append(Speak(s1) & "ล้าน")
        If s2.Length > 0 Then Strb.Append(Speak(s2) & "บาท")
        If s3.Length > 0 Then Strb.Append(speakStang(s3) & "สตางค์") Else Strb.Append("ถ้วน")

        Return Strb.ToString()
    End Function

    ''' <summary>
    ''' Spells one digit group from left to right. Each non-zero digit gets its digit word plus the
    ''' place word suffix(n - i + 1). The tens digit 1 uses only the tens word, the tens digit 2
    ''' uses its own word, and a final 1 uses its alternate form unless it is the only digit or the
    ''' tens digit is 0. A "-" adds the negative word and is skipped.
    ''' </summary>
    Private Function Speak(ByVal s As String) As String
        Dim i, n As Integer
        Dim strb As New System.Text.StringBuilder
        If s.Length = 0 Then Return ""
        n = s.Length
        For i = 1 To n
            If s(i - 1) = "-" Then strb.Append("ติดลบ") : Continue For
            Dim v As Integer = Val(s(i - 1))
            If i = n And v = 1 Then ' หลักหน่วย 
                If n = 1 Then Return "หนึ่ง"
                ' For example, "101" ends in "01", so the plain word for one is used, while "21"
                ' takes the alternate form.
                If n > 1 And s(n - 2) = "0" Then
                    strb.Append("หนึ่ง")
                Else
                    strb.Append("เอ็ด")
                End If
            ElseIf i = n - 1 And v = 2 Then
                strb.Append("ยี่สิบ")
            ElseIf i = n - 1 And v = 1 Then
                strb.Append("สิบ")
            Else
                If Not v = 0 Then
                    strb.Append(numSpeak(v) & suffix(n - i + 1))
                End If
            End If
        Next
        Return strb.ToString()
    End Function

    ''' <summary>
    ''' Spells the fraction as satang using exactly two digits: "5" is padded to "50" (fifty) and
    ''' "567" is cut to "56" with no rounding. The same tens and units rules as Speak apply.
    ''' </summary>
    Private Function speakStang(ByVal s As String) As String
        Dim i, n, v As Integer
        Dim strb As New System.Text.StringBuilder

        n = s.Length
        If n = 0 Then Return ""
        If n = 1 Then
            s = s & "0"
            n = 2
        End If
        If n > 2 Then
            s = s.Substring(0, 2)
            n = 2
        End If

        For i = 1 To 2
            v = Val(s(i - 1))
            If i = n And v = 1 Then ' หลักหน่วย 
                ' The units digit 1 takes the plain word only when the tens digit is 0, as in
                ' "01"; "11" gives the tens word followed by the alternate form.
                If CInt(Mid(s, 1, 1)) = 0 Then
                    strb.Append("หนึ่ง")
                Else
                    strb.Append("เอ็ด")
                End If
            ElseIf i = n - 1 And v = 2 Then
                strb.Append("ยี่สิบ")
            ElseIf i = n - 1 And v = 1 Then
                strb.Append("สิบ")
            Else
                If Not v = 0 Then
                    strb.Append(numSpeak(v) & suffix(2 - i + 1))
                End If
            End If
        Next
        Return strb.ToString()
    End Function

    ''' <summary>
    ''' Splits the amount's default string form at the decimal point into s1 (integer digits) and s3
    ''' (fraction digits). s1 is then split again so that s2 holds the last six digits and s1 the
    ''' millions. For example, 1234567.5 gives s1 "1", s2 "234567" and s3 "5", while 500 gives s1 ""
    ''' and s2 "500".
    ''' </summary>
    Private Sub splitCurr(ByVal m As Double, ByRef s1 As String, ByRef s2 As String, ByRef s3 As String)
        Dim ms As String = m
        ' IndexOf returns -1 when there is no dot, so dotIndex is 0 (False) in that case and
        ' otherwise the one-based position of the dot.
        Dim dotIndex As Integer = ms.IndexOf(".") + 1
        If dotIndex Then
            s1 = ms.Substring(0, dotIndex - 1)
            s3 = ms.Substring(dotIndex)
            If s3 = "00" Then s3 = ""
        Else
            s1 = ms
            s3 = ""
        End If
        Dim i As Integer = s1.Length

        If i > 6 Then
            ' i - 5 - 1 equals i - 6, so this keeps the final six digits.
            s2 = s1.Substring(i - 5 - 1)
            s1 = s1.Substring(0, i - 6)
        Else
            s2 = s1
            s1 = ""
        End If
        If Not IsNumeric(s1) Then s1 = ""
        If Not IsNumeric(s2) Then s2 = ""
        ' A group that is all zeros is cleared so it produces no words; for example, 3000000
        ' leaves s2 empty and no baht group is spoken for it.
        If Val(s1) = 0 Then s1 = ""
        If Val(s2) = 0 Then s2 = ""
    End Sub
#End Region


    ''' <summary>
    ''' Requires a reference number, stores txPath as the report folder, then runs the export. A
    ''' failure while saving the folder is ignored and the export still runs.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If Trim(cbRefNo.Text) = "" Then
            MsgBox("กรุณาเลือก Reference ก่อน Export รายงาน")
            cbRefNo.Select()
            Exit Sub
        End If

        Try

            Dim sSql1 As String

            ' The update has no WHERE clause, so every row of tblOwnerFreeZone gets the new
            ' PATHREPORT.
            sSql1 = "Update tblOwnerFreeZone"
            sSql1 = sSql1 & " set  PATHREPORT = '" & txPath.Text.Replace("'", "''") & "'"

            SqlConn = Conn.OpenConnection("")
            Call Conn.Update_Insert_Delete_Data(sSql1, SqlConn)
            Call Conn.CloseConnection(SqlConn)

        Catch ex As Exception
        End Try

        Call ExcelExport(Trim(cbRefNo.Text))

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Refuses to run without a reference number and otherwise refreshes ListView1 through
    ''' SetReport.
    ''' </summary>
    Private Sub btPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPreview.Click

        If Trim(cbRefNo.Text) = "" Then
            MsgBox("กรุณาเลือก Reference ก่อน Preview รายงาน")
            cbRefNo.Select()
            Exit Sub
        End If

        Call SetReport(Trim(cbRefNo.Text))
    End Sub

    ''' <summary>
    ''' Opens the folder picker at the application folder. Cancelling leaves txPath unchanged.
    ''' </summary>
    Private Sub btBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBrowse.Click
        Dim rc As DialogResult

        OPPath.SelectedPath = My.Application.Info.DirectoryPath


        rc = OPPath.ShowDialog

        If rc <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        txPath.Text = OPPath.SelectedPath

    End Sub

    ''' <summary>
    ''' Reloads the list each time it opens, so new references appear without reopening the form.
    ''' Only references with Status 'A' are listed, in descending RefNo order, and the same column
    ''' serves as both the display and the value.
    ''' </summary>
    Private Sub cbRefNo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRefNo.DropDown
        Dim sWhere1 As String

        sWhere1 = " Select RefNo,RefNo as show from tblResGoodsControl Where Status = 'A' order by RefNo DESC"

        Call Set_Dropdown(sWhere1, "tblFac", cbRefNo, "show", "RefNo")
    End Sub

    ''' <summary>
    ''' Lets typing open the reference list and control keys close it, through DDLshowlist.
    ''' </summary>
    Private Sub cbRefNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbRefNo.KeyDown

        Call DDLshowlist(cbRefNo, e)

    End Sub

End Class
