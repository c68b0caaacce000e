' Lists and exports transaction counts per reference for a chosen date range and mailbox prefix,
' and holds helpers that turn amounts and dates into Thai text. On load it fills the export folder
' from tblOwnerFreeZone and the mailbox list from tblTrans_Cnt. Preview runs a grouped query into
' the ListView. Export first stores the folder, then runs the same query, writes a quoted CSV
' through Cls_WriteFile, opens it in Excel, saves it as .xls and deletes the CSV. The methods
' share the module-level sqlConn and the fields sSQLrec, dt and dr, which each query overwrites.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports System.Threading
Imports System.Globalization
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Text
Imports System.IO

Public Class Frm_TransReport
    Public FormSel1, FormSel2, FormSel3 As String
    ''' <summary>
    ''' Methods open through this object into the shared sqlConn and close it again before
    ''' returning, so no connection is held between button clicks.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Export uses WriteLog when the CSV does not exist yet and AppendLog for every later line.
    ''' </summary>
    Dim Wlog As New Cls_WriteFile
    ''' <summary>
    ''' Reassigned by every query in this form, so a method must read its table out of it before
    ''' running another query.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim ds As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim ds2 As New DataSet
    Dim dt2 As DataTable
    Dim dr2 As DataRow
    Private AnyData() As String
    Private wItem As ListViewItem
    Dim indexUpdate As String = ""
    Dim CurrentReports As String = My.Application.Info.DirectoryPath & "\Report\TransactionReport5.rpt"

    ''' <summary>
    ''' Place words indexed by a digit's position counted from the right, so 1 is units (empty), 2
    ''' tens, 3 hundreds and so on; Speak computes that position as l - i + 1.
    ''' </summary>
    Dim suffix() As String = {"", "", "สิบ", "ร้อย", "พัน", "หมื่น", "แสน", "ล้าน"}
    ''' <summary>
    ''' Digit words indexed by the digit's value; index 0 is empty, so zero digits add nothing to
    ''' the text.
    ''' </summary>
    Dim numSpeak() As String = {"", "หนึ่ง", "สอง", "สาม", "สี่", "ห้า", "หก", "เจ็ด", "แปด", "เก้า"}
    ''' <summary>
    ''' A double-quote character, used to wrap each CSV field so commas inside a value stay in one
    ''' field.
    ''' </summary>
    Dim charcd As String = Convert.ToChar(34)
    ''' <summary>
    ''' scase picks the output: "1" two decimals with thousands separators, "2" strips commas, "3"
    ''' no decimals, "4" three decimals; for example "1234.5" with "1" gives "1,234.50". Empty text
    ''' and a lone "." come back unchanged, and any other scase returns Nothing.
    ''' </summary>
    Private Function FormatNumber(ByVal numstring As String, ByVal scase As String) As String
        If scase = "1" Then
            If numstring = "" Or numstring = "." Then
                FormatNumber = numstring
            Else
                FormatNumber = CDec(numstring).ToString("##,##0.00")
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
                FormatNumber = CDec(numstring).ToString("##,##0")
            End If
        ElseIf scase = "4" Then
            If numstring = "" Or numstring = "." Then
                FormatNumber = numstring
            Else
                FormatNumber = CDec(numstring).ToString("##,##0.000")
            End If
        End If
    End Function
    'ค้นหา Dropdown list
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        ' Keys below Space (Back, Tab, Enter, Escape) close the list; any other key, arrows
        ' included since their codes are above Space, opens it at 250 pixels if it is not already
        ' open. The function returns nothing.
        With cbo
            If e.KeyCode = Keys.ShiftKey Then ' Shift, held for a capital, leaves the list as it is
            ElseIf e.KeyCode < Keys.Space Then '// special characters
                .DroppedDown = False
            ElseIf Not .DroppedDown Then
                .DropDownHeight = 250
                .DroppedDown = True
            End If
        End With
    End Function

    'โหลดค่าใส่ combobox
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, _
                                         ByVal cb_name As ComboBox, ByVal display_name As String, _
                                         ByVal value_name As String)
        ' Binds the combo to the whole result table; on any failure the combo is left as it was
        ' and the error is swallowed.
        Try
            sqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, sqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 300
            End With
            Conn.CloseConnection(sqlConn)
        Catch ex As Exception
            Conn.CloseConnection(sqlConn)
            Exit Function
        End Try

    End Function
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, _
                                         ByVal cb_name As ComboBox, ByVal display_name As String)
        Dim sSQLtb As DataTable
        Dim r As DataRow
        Try
            sSQLtb = New DataTable
            sqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, sqlConn)
            sSQLtb = sSQLrec.Tables(table_name)
            ' Only the text is set, so after the loop the combo shows the last row's value; an
            ' empty result leaves the text untouched.
            For Each r In sSQLtb.Rows
                cb_name.Text = r.Item(display_name).ToString
            Next
            cb_name.ValueMember = display_name
            Conn.CloseConnection(sqlConn)
        Catch ex As Exception
            Conn.CloseConnection(sqlConn)
            Exit Function
        End Try

    End Function
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, _
                                    ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Dim sSQLtb As DataTable
        Dim r As DataRow
        Try
            sSQLtb = New DataTable
            sqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, sqlConn)
            sSQLtb = sSQLrec.Tables(table_name)
            ' Same as above: the last row wins for both the combo text and the text box, and no
            ' rows leaves both unchanged.
            For Each r In sSQLtb.Rows
                cb_name.Text = r.Item(display_name).ToString
                txt_name.Text = r.Item(value_name).ToString
            Next
            Conn.CloseConnection(sqlConn)
        Catch ex As Exception
            Conn.CloseConnection(sqlConn)
            Exit Function
        End Try

    End Function
    Private Sub Frm_Report_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sSQL As String

        Dim rowcount As Integer
        Dim str_sql As String
        Me.BringToFront()

        SqlConn = Conn.OpenConnection("")
        '======set textbox======
        sSQL = " Select * from tblOwnerFreeZone"
        ' SelectData only supplies a row count; the table itself comes from running the same query
        ' again.
        rowcount = Conn.SelectData(sSQL, "tblOwnerFreeZone", sqlConn)
        If rowcount > 0 Then
            sSQLrec = Conn.SelectDataset(sSQL, "tblOwnerFreeZone", SqlConn)
            dt = sSQLrec.Tables("tblOwnerFreeZone")
            ' Every row overwrites the box, so with several owner rows the last one's PATHREPORT
            ' is shown.
            For Each dr In dt.Rows
                txPath.Text = dr("PATHREPORT").ToString
            Next
        End If
        '============================================================
        str_sql = ""
        ' The list holds the distinct first four characters of RefNo, the same prefix that the
        ' report filter compares against.
        str_sql = "Select distinct substring(RefNo,1,4) as mailbox from tblTrans_Cnt"
        ds = Conn.SelectDataset(str_sql, "Mailbox", sqlConn)
        dt = ds.Tables("Mailbox")
        ' "ALL" goes in first as the no-filter choice; items are added rather than bound, so typed
        ' text in the box is also used as a filter.
        cbMailbox.Items.Add("ALL")
        For Each dr In dt.Rows
            cbMailbox.Items.Add(dr("mailbox").ToString())
        Next
        Conn.CloseConnection(sqlConn)
    End Sub

    Private Sub SetReport(ByVal ReferenceNo As String)
        Dim dsReport As New DataSet
        Dim dtReport As New DataTable
        Dim drReport As DataRow
        Dim sSQL, sWhere, ss_sql, ss_date, ss_Totime, ss_Fromtime As String
        Dim runno As Integer = 0

        sWhere = ""
        ss_sql = ""
        ss_Totime = ""
        ss_date = ""
        runno = 0

        Try
            ' Flow: build the date and mailbox filter, group the transactions, then for each group
            ' look up a permit number and add one list row.
            sqlConn = Conn.OpenConnection(StrConn)

            sSQL = "Select RefNo, CAST(SendDate as date) as SendDate, SendTime, INVNO, CompanyTaxNo, RATE, USERNAME, GOVCODE, Mailbox ,count(RefNo) as cnt from tblTrans_Cnt "

            ' The bounds are built with the invariant culture, so the year is Gregorian under any
            ' culture's calendar.
            ss_Fromtime = dtpFrom.Value.ToString("yyyy-MM-dd 00:00:00", CultureInfo.InvariantCulture)
            ' From midnight of the From day to 23:59:00 of the To day; SQL Between includes both
            ' ends.
            ss_Totime = dtpTo.Value.ToString("yyyy-MM-dd 23:59:00", CultureInfo.InvariantCulture)
            '===========================================
            sWhere &= " Where SendDate Between '" & ss_Fromtime & "' and '" & ss_Totime & "'"


            ' "ALL" in any letter case, or an empty box, adds no mailbox filter; otherwise the
            ' trimmed text must equal the RefNo prefix, with quotes doubled so they stay inside
            ' the SQL literal.
            If UCase(Trim(cbMailbox.Text)) = "ALL" Then
            Else
                If UCase(Trim(cbMailbox.Text)) <> "" Then
                    sWhere &= " and substring(RefNo,1,4) = '" & Trim(cbMailbox.Text).Replace("'", "''") & "'"
                Else
                End If
            End If

            '====================================
            sWhere &= " Group By RefNo, CAST(SendDate as date), SendTime, INVNO, CompanyTaxNo, RATE, USERNAME, GOVCODE, Mailbox"
            ' Grouping on CAST(SendDate as date) drops the time part, so cnt counts the rows
            ' sharing reference, day, SendTime, invoice, tax number, rate, user, code and mailbox.
            sWhere &= " order By RefNo, CAST(SendDate as date), SendTime"

            sSQL = sSQL & sWhere
            sSQLrec = Conn.SelectDataset(sSQL, "CONT_HDR", sqlConn)
            dt = sSQLrec.Tables("CONT_HDR")

            Dim sDataUse As String = ""

            'Prepare the array AnyData to be put into each Item of the ListView

            Dim Counter As Integer, runtotal As Decimal

            Counter = 0
            runtotal = 0


            Dim RestrictedgoodspermitNo, Qty, inv, tax, RefNo, FCPNo, CountryOrigin, SendDate, SendTime, cnt, Description, Details, IsCategory, Category, NetTotal, SOCostContainer, PriceCont, TotalSeal, Amount, Rate, username, mailbox As String
            Dim total As Integer
            Dim sqlquery As String
            Dim cntrecord As DataSet
            Dim cntdt As DataTable

            runno = dt.Rows.Count
            ' Cleared first so each preview replaces, rather than adds to, the previous rows.
            ListView1.Items.Clear()
            For Each dr In dt.Rows


                ' A second query per group row; only the first matching permit is shown, and none
                ' gives an empty cell.
                sqlquery = "Select RestrictedgoodspermitNo from tblResGoodsControl Where RefNo = '" & dr("RefNo").ToString.Replace("'", "''") & "' "

                cntrecord = New DataSet
                cntdt = New DataTable
                cntrecord = Conn.SelectDataset(sqlquery, "cnt", sqlConn)
                cntdt = cntrecord.Tables("cnt")
                If cntdt.Rows.Count > 0 Then
                    RestrictedgoodspermitNo = cntdt.Rows(0).Item("RestrictedgoodspermitNo").ToString()
                Else
                    RestrictedgoodspermitNo = ""
                End If

                RefNo = dr("RefNo").ToString
                ' The date is parsed back from its string and shown as day/month/year.
                SendDate = CDate(dr("SendDate").ToString).ToString("dd/MM/yyyy")
                SendTime = dr("SendTime").ToString
                inv = dr("INVNO").ToString
                tax = dr("CompanyTaxNo").ToString
                Rate = dr("RATE").ToString
                username = dr("USERNAME").ToString
                FCPNo = dr("GOVCODE").ToString
                mailbox = dr("Mailbox").ToString

                ' The grouped count reaches the Integer through its string form.
                Counter = dr("cnt").ToString
                ' Rate is text converted implicitly; the product keeps its fraction.
                runtotal = Rate * Counter

                ' The leading empty string becomes the item's own text, so the visible columns
                ' start with RefNo; the order is reference, date, time, invoice, tax number, rate,
                ' count, total, permit, user, mailbox, code.
                AnyData = New String() {"", RefNo, SendDate, SendTime, inv, tax, Rate, Counter.ToString, runtotal.ToString, RestrictedgoodspermitNo, username, mailbox, FCPNo}
                wItem = New ListViewItem(AnyData)
                ListView1.Items.Add(wItem)
            Next


            Conn.CloseConnection(sqlConn)
        Catch ex As Exception
            ' Any failure stops filling silently, leaving the rows added so far in the list.
            Conn.CloseConnection(sqlConn)
            Exit Sub
        End Try
    End Sub

    Private Sub ExcelExport(ByVal ReferenceNo As String)
        Dim dsReport As New DataSet
        Dim dtReport As New DataTable
        Dim drReport As DataRow
        Dim sMessage, sLine, spath, sFileName As String

        Dim sSQL, sWhere, ss_sql, ss_date, ss_Totime, ss_Fromtime As String

        sWhere = ""
        ss_sql = ""
        ss_Totime = ""
        ss_date = ""
        spath = ""
        sFileName = ""

        Dim excelapp As Microsoft.Office.Interop.Excel.Application
        Dim excelbook As Microsoft.Office.Interop.Excel.Workbook
        Dim Culture As CultureInfo
        ' With an empty box the module-level ReportPath keeps whatever value it already had.
        If Trim(txPath.Text) <> "" Then
            ReportPath = txPath.Text & "\"

        End If
        ' Collapses the doubled backslash left when the chosen folder already ends with one,
        ' keeping the leading pair of a network path.
        ReportPath = Microsoft.VisualBasic.Left(ReportPath, 1) & Microsoft.VisualBasic.Mid(ReportPath, 2).Replace("\\", "\")
        ' The folder is created on demand before any file is written into it.
        If Not System.IO.Directory.Exists(ReportPath) Then
            MkDir(ReportPath)
        End If
        ' The CSV and .xls share one stem, TransactionReport_<mailbox>_<from>To<to>, with dates as
        ' ddMMyyyy under the current culture, unlike the invariant query bounds.
        spath = ReportPath & "TransactionReport_" & Trim(cbMailbox.Text) & "_" & dtpFrom.Value.ToString("ddMMyyyy") & "To" & dtpTo.Value.ToString("ddMMyyyy") & ".csv"

        sFileName = ReportPath & "TransactionReport_" & Trim(cbMailbox.Text) & "_" & dtpFrom.Value.ToString("ddMMyyyy") & "To" & dtpTo.Value.ToString("ddMMyyyy") & ".xls"
        ' Removing an earlier CSV means the header below starts a new file through WriteLog.
        If System.IO.File.Exists(spath) Then
            System.IO.File.Delete(spath)
        End If

        ' Column labels in output order: Amount holds the rate, Transaction the count, Totals rate
        ' times count, license per Invoice the permit number.
        sLine = "RefNo, SendDate, SendTime, INVNO, CompanyTaxNo, Amount,Transaction,Totals,license per Invoice, USERNAME, Mailbox, GOVCODE"

        If File.Exists(spath) Then
            Wlog.AppendLog(spath, sLine)
        Else
            Wlog.WriteLog(spath, sLine)
        End If

        Try
            sqlConn = Conn.OpenConnection(StrConn)

            sSQL = "Select RefNo, CAST(SendDate as date) as SendDate, SendTime, INVNO, CompanyTaxNo, RATE, USERNAME, GOVCODE, Mailbox ,count(RefNo) as cnt from tblTrans_Cnt "

            ss_Fromtime = dtpFrom.Value.ToString("yyyy-MM-dd 00:00:00", CultureInfo.InvariantCulture)
            ss_Totime = dtpTo.Value.ToString("yyyy-MM-dd 23:59:00", CultureInfo.InvariantCulture)
            '===========================================
            sWhere &= " Where SendDate Between '" & ss_Fromtime & "' and '" & ss_Totime & "'"


            If UCase(Trim(cbMailbox.Text)) = "ALL" Then
            Else
                If UCase(Trim(cbMailbox.Text)) <> "" Then
                    sWhere &= " and substring(RefNo,1,4) = '" & Trim(cbMailbox.Text).Replace("'", "''") & "'"
                Else
                End If
            End If

            '====================================
            sWhere &= " Group By RefNo, CAST(SendDate as date), SendTime, INVNO, CompanyTaxNo, RATE, USERNAME, GOVCODE, Mailbox"
            sWhere &= " order By RefNo, CAST(SendDate as date), SendTime"

            sSQL = sSQL & sWhere
            sSQLrec = Conn.SelectDataset(sSQL, "CONT_HDR", sqlConn)
            dt = sSQLrec.Tables("CONT_HDR")

            'get data
            Dim sDataUse As String = ""

            'Prepare the array AnyData to be put into each Item of the ListView

            Dim Counter As Integer, runtotal As Decimal

            For Each dr In dt.Rows

                Counter = 0
                runtotal = 0
                Dim RestrictedgoodspermitNo As String
                Dim Qty, inv, tax, RefNo, aSendDate, SendTime, FCPNo, aRate, username, mailbox, Details As String
                Dim total As Integer

                Dim sqlqueries As String
                Dim cntrecords As DataSet
                Dim cntdts As DataTable
                sqlqueries = "Select RestrictedgoodspermitNo from tblResGoodsControl Where RefNo = '" & dr("RefNo").ToString.Replace("'", "''") & "' "

                cntrecords = New DataSet
                cntdts = New DataTable
                cntrecords = Conn.SelectDataset(sqlqueries, "cnt", sqlConn)
                cntdts = cntrecords.Tables("cnt")
                If cntdts.Rows.Count > 0 Then
                    ' Quoted like every other field, with an apostrophe written in front of the
                    ' number inside the quotes.
                    RestrictedgoodspermitNo = charcd + "'" + cntdts.Rows(0).Item("RestrictedgoodspermitNo").ToString + charcd
                Else
                    RestrictedgoodspermitNo = ""
                End If

                sMessage = ""

                ' The variable names do not match their contents: inv holds RefNo, tax holds
                ' INVNO, FCPNo holds CompanyTaxNo and Details holds GOVCODE; the line order below
                ' follows the header.
                inv = charcd + dr("RefNo").ToString + charcd
                aSendDate = charcd + "'" + CDate(dr("SendDate").ToString).ToString("dd/MM/yyyy") + charcd
                SendTime = charcd + dr("SendTime").ToString + charcd
                tax = charcd + dr("INVNO").ToString + charcd
                FCPNo = charcd + "'" + dr("CompanyTaxNo").ToString + charcd
                aRate = charcd + dr("RATE").ToString + charcd
                username = charcd + dr("USERNAME").ToString + charcd
                Details = charcd + dr("GOVCODE").ToString + charcd
                mailbox = charcd + dr("Mailbox").ToString + charcd

                Counter = dr("cnt").ToString
                ' The product keeps its fraction, as in the list.
                runtotal = CDbl(dr("RATE").ToString) * Counter

                'Write output to the file.
                sMessage = inv & "," & aSendDate & "," & SendTime & "," & tax & "," & FCPNo & "," & aRate & "," & Counter.ToString & "," & runtotal.ToString & "," & RestrictedgoodspermitNo & "," & username & "," & mailbox & "," & Details


                ' The header already created the file, so each data line goes through AppendLog.
                If File.Exists(spath) Then
                    Wlog.AppendLog(spath, sMessage)
                Else
                    Wlog.WriteLog(spath, sMessage)
                End If
            Next

            Conn.CloseConnection(sqlConn)
        Catch ex As Exception
            ' On a query or write failure Excel is never started and the partial CSV stays on
            ' disk.
            Conn.CloseConnection(sqlConn)
            MsgBox("Export Excel Report to Path : " & ReportPath & " Failed")
            Exit Sub
        End Try

        ' Excel starts only after the whole CSV is written.
        excelapp = New Microsoft.Office.Interop.Excel.ApplicationClass
        Culture = Thread.CurrentThread.CurrentCulture
        ' Excel runs under en-US for the conversion; the saved culture is put back on both the
        ' success and failure paths.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        'Process output csv file to xls file with data format
        Try
            excelapp.Visible = False
            ' Excel parses the quoted CSV into cells when it opens it.
            excelbook = excelapp.Workbooks.Open(spath)
            ' An older .xls of the same name is deleted so SaveAs can write to a free name.
            If System.IO.File.Exists(sFileName) Then
                System.IO.File.Delete(sFileName)
            End If
            ' xlWorkbookNormal saves in the binary Excel workbook format that matches the .xls
            ' extension.
            excelbook.SaveAs(sFileName, Excel.XlFileFormat.xlWorkbookNormal)

            Try
                ' Closed without saving further changes; a failure here is ignored so Excel still
                ' gets shut down.
                excelbook.Close(False)
            Catch ex As Exception
            End Try

            ' Quitting and releasing the COM reference, then collecting, lets the Excel process
            ' end instead of staying in the background.
            excelapp.Quit()
            If System.Runtime.InteropServices.Marshal.IsComObject(excelapp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(excelapp)
            System.GC.SuppressFinalize(excelapp)
            System.GC.Collect()
            'Release all resources
            excelbook = Nothing
            excelapp = Nothing
            ' The intermediate CSV is removed only after a successful save; on failure it is left
            ' in the folder.
            System.IO.File.Delete(spath)
            Thread.CurrentThread.CurrentCulture = Culture
            MsgBox("Export Excel Report to Path : " & ReportPath & " Completed")
        Catch ex As Exception
            Thread.CurrentThread.CurrentCulture = Culture
            ' Each cleanup step has its own Try so one failing step does not skip the others.
            Try
                If excelbook IsNot Nothing Then excelbook.Close(False)
            Catch ex2 As Exception
            End Try
            Try
                If excelapp IsNot Nothing Then
                    excelapp.Quit()
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(excelapp)
                End If
            Catch ex3 As Exception
            End Try
            excelbook = Nothing
            excelapp = Nothing
            MsgBox("Export Excel Report to Path : " & ReportPath & " Failed")
        End Try
    End Sub
    ''' <summary>
    ''' Builds "dd &lt;Thai month name&gt; yyyy" by picking the name from the month number; for
    ''' example month 3 takes the third name. The day and year use the current culture.
    ''' </summary>
    Private Function Convertdate(ByVal mn As Date) As String
        Dim xmonth As Integer = 0

        xmonth = Month(mn)
        Select Case xmonth
            Case 1
                Convertdate = mn.ToString("dd ") + "มกราคม " + mn.ToString("yyyy")
            Case 2
                Convertdate = mn.ToString("dd ") + "กุมภาพันธ์ " + mn.ToString("yyyy")
            Case 3
                Convertdate = mn.ToString("dd ") + "มีนาคม " + mn.ToString("yyyy")
            Case 4
                Convertdate = mn.ToString("dd ") + "เมษายน " + mn.ToString("yyyy")
            Case 5
                Convertdate = mn.ToString("dd ") + "พฤษภาคม " + mn.ToString("yyyy")
            Case 6
                Convertdate = mn.ToString("dd ") + "มิถุนายน " + mn.ToString("yyyy")
            Case 7
                Convertdate = mn.ToString("dd ") + "กรกฎาคม " + mn.ToString("yyyy")
            Case 8
                Convertdate = mn.ToString("dd ") + "สิงหาคม " + mn.ToString("yyyy")
            Case 9
                Convertdate = mn.ToString("dd ") + "กันยายน " + mn.ToString("yyyy")
            Case 10
                Convertdate = mn.ToString("dd ") + "ตุลาคม " + mn.ToString("yyyy")
            Case 11
                Convertdate = mn.ToString("dd ") + "พฤศจิกายน " + mn.ToString("yyyy")
            Case 12
                Convertdate = mn.ToString("dd ") + "ธันวาคม " + mn.ToString("yyyy")
        End Select
    End Function
    ''' <summary>
    ''' The amount is split into a millions part, the last six integer digits and a fraction. Each
    ''' part is spoken and followed by its unit word, and with no fraction the word for "exact"
    ''' closes the text. For 1234567.5 the parts are "1", "234567" and "5", read as one million, two
    ''' hundred thirty-four thousand five hundred sixty-seven baht, fifty satang.
    ''' </summary>
    Public Function ThaiBahtText(ByVal m As Double) As String
        Dim s1 As String = ""
        Dim s2 As String = ""
        Dim s3 As String = ""
        Dim result As New StringBuilder
        ' Zero needs its own wording, since splitCurr would empty every part.
        If m = 0 Then
            Return "ศูนย์บาท"
        End If
        ' s1, s2 and s3 come back empty for any part that is zero or not numeric, and that part's
        ' words are then left out.
        splitCurr(m, s1, s2, s3)

        If s1.Length > 0 Then
            result.Append(Speak(s1) & "ล้าน")
        End If

        If s2.Length > 0 Then
            result.Append(Speak(s2) & "บาท")
        End If

        If s3.Length > 0 Then
            result.Append(speakStang(s3) & "สตางค์")
        Else
            result.Append("ถ้วน")
        End If
        Return result.ToString
    End Function

    Private Function Speak(ByVal s As String) As String
        Dim result As New StringBuilder
        If s.Length = 0 Then
            Return ""
        End If
        Dim l As Integer = s.Length
        ' Digits are read left to right, and each one's place comes from its distance to the end
        ' of the string.
        For i As Integer = 1 To l
            ' A minus sign becomes the word for "negative" and adds no place word.
            If s.Chars(i - 1) = "-" Then
                result.Append("ติดลบ")
            Else
                Dim p As Integer = Val(s.Chars(i - 1))
                ' A final 1 alone reads as "one". After a zero tens digit it is also "one";
                ' otherwise it takes the form used after tens, so "21" gives twenty-one and "101"
                ' gives one hundred one.
                If (i = l) And (p = 1) Then
                    If l = 1 Then
                        Return ("หนึ่ง")
                    End If

                    If ((l > 1) And (s.Chars(l - 2) = "0")) Then
                        result.Append("หนึ่ง")
                    Else
                        result.Append("เอ็ด")
                    End If

                ElseIf (i = (l - 1)) And (p = 2) Then
                    result.Append("ยี่สิบ")
                ElseIf (i = (l - 1)) And (p = 1) Then
                    result.Append("สิบ")
                Else
                    ' Zero digits add nothing, so "105" has no tens word at all.
                    If (p <> 0) Then
                        result.Append(numSpeak(p) & suffix(l - i + 1))
                    End If
                End If
            End If
        Next
        Return result.ToString
    End Function

    Private Function speakStang(ByVal s As String) As String
        Dim p, l, n As Integer
        Dim result As New StringBuilder
        ' The fraction is always read as exactly two digits.
        n = s.Length
        If n = 0 Then
            Return ""
        End If
        ' One digit is padded on the right, so ".5" is read as fifty satang, not five.
        If n = 1 Then
            s = s & "0"
            n = 2
        End If
        ' Digits past the second are cut off without rounding.
        If n > 2 Then
            s = s.Substring(0, 2)
            n = 2
        End If
        l = 1
        While l <= 2
            p = Val(s.Chars(l - 1))
            ' As in Speak: a final 1 reads as "one" when the tens digit is 0 ("01") and takes the
            ' after-tens form otherwise ("21").
            If (l = n) And (p = 1) Then
                If CInt(Mid(s, 1, 1)) = 0 Then
                    result.Append("หนึ่ง")
                Else
                    result.Append("เอ็ด")
                End If
            ElseIf (l = (n - 1)) And (p = 2) Then
                result.Append("ยี่สิบ")
            ElseIf (l = (n - 1) And (p = 1)) Then
                result.Append("สิบ")
            Else
                If (p <> 0) Then
                    ' suffix(2 - l + 1) gives the tens word for the first digit and none for the
                    ' second, so "35" reads thirty-five.
                    result.Append(numSpeak(p) & suffix(2 - l + 1))
                End If
            End If
            l += 1
        End While
        Return result.ToString
    End Function

    Private Sub splitCurr(ByVal m As Double, ByRef s1 As String, ByRef s2 As String, ByRef s3 As String)
        Dim l, n As Integer
        ' The Double becomes text in its shortest form, and the split below looks only for "." as
        ' the separator.
        Dim s As String = m
        ' n is the 1-based position of the point, or 0 when there is none; for "12.75", n = 3, s1
        ' = "12", s3 = "75".
        n = s.IndexOf(".") + 1
        If n <> 0 Then
            s1 = s.Substring(0, n - 1)
            s3 = s.Substring(n)
            If s3 = "00" Then
                s3 = ""
            End If
        Else
            s1 = s
            s3 = ""
        End If
        l = s1.Length
        ' More than six integer digits go to the millions group: for "1234567", s2 = "234567" and
        ' s1 = "1".
        If l > 6 Then
            s2 = s1.Substring(l - 5 - 1)
            s1 = s1.Substring(0, l - 6)
        Else
            s2 = s1
            s1 = ""
        End If

        ' Parts that are non-numeric or zero, such as "000000" from 5000000, become empty so
        ' ThaiBahtText writes no words for them.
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

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' An empty box becomes "ALL", so both the filter and the file name carry it.
        If Trim(cbMailbox.Text) = "" Then cbMailbox.Text = "ALL"

        Try
            Dim str_sql As String
            ' With no Where clause the chosen folder is written to every owner row, so the next
            ' load shows it; any save failure is ignored and the export still runs.
            str_sql = "Update tblOwnerFreeZone set " & _
                     " PATHREPORT = '" & txPath.Text.Replace("'", "''") & "'"
            SqlConn = Conn.OpenConnection("")
            Conn.Update_Insert_Delete_Data(str_sql, sqlConn)

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
        End Try

        ExcelExport(sReferenceNo)
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub


    Private Sub btPreview_Click(sender As System.Object, e As System.EventArgs) Handles btPreview.Click
        ' Same default as export, so an empty box previews every mailbox.
        If Trim(cbMailbox.Text) = "" Then cbMailbox.Text = "ALL"
        SetReport(sReferenceNo)
    End Sub

    Private Sub btBrowse_Click(sender As System.Object, e As System.EventArgs) Handles btBrowse.Click
        Dim result As DialogResult
        ' The dialog starts in the program folder; Cancel leaves the path box unchanged.
        OPPath.SelectedPath = My.Application.Info.DirectoryPath
        result = OPPath.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            txPath.Text = OPPath.SelectedPath
        End If
    End Sub

    Private Sub cbMailbox_DropDown(sender As Object, e As System.EventArgs) Handles cbMailbox.DropDown

    End Sub
End Class
