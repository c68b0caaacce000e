' Shows a Crystal Reports document for the reference number in sReferenceNo inside the crvDisplay
' viewer. The viewer's own toolbar is hidden, and the form's page, zoom, print and refresh
' controls take its place. On load the form sets up those controls and then calls SetReport.
' SetReport queries the control, detail, customer, authority, product, country and product-detail
' tables, copies the values into three lists of row objects, and binds them to the main report's
' two tables and its subreport. The loaded ReportDocument is kept in ReportDoc so the close
' handler can detach and dispose it. The file also holds number and date formatting helpers, combo
' box filling helpers, and a routine that spells an amount in Thai baht and satang words.
Imports System.Text

Public Class Frm_Report
    Public FormSel1 As String
    Public FormSel2 As String
    Public FormSel3 As String
    ''' <summary>
    ''' One connection helper built from StrConn serves every query in the form; each method opens
    ''' it into the shared SqlConn and closes it again.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Dim Wlog As New Cls_WriteFile
    ''' <summary>
    ''' Reassigned by every query helper, so it only ever holds the result of the most recent
    ''' select.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim ds As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    ''' <summary>
    ''' ds2 and dt2 carry the detail rows from the first control row to the later ones in SetReport,
    ''' where DetailCnt reads dt2 again without a new query.
    ''' </summary>
    Dim ds2 As New DataSet
    Dim dt2 As DataTable
    Dim dr2 As DataRow
    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim indexUpdate As String = ""
    Private ReportDoc As CrystalDecisions.CrystalReports.Engine.ReportDocument

    ''' <summary>
    ''' Report file expected beside the executable; SetReport loads it on every call, and the table
    ''' and subreport names it binds must exist in this file.
    ''' </summary>
    Dim CurrentReports As String = My.Application.Info.DirectoryPath & "\LPIForm.rpt"
    ''' <summary>
    ''' Place-value words indexed by digit position counted from the right plus one: index 1 (units)
    ''' is empty, 2 is tens, up to 7 for millions. Index 0 is never reached by Speak or speakStang.
    ''' </summary>
    Dim suffix() As String = New String() {"", "", "สิบ", "ร้อย", "พัน", "หมื่น", "แสน", "ล้าน"}
    ''' <summary>
    ''' Digit words indexed by the digit value itself, so index 0 is empty and a zero digit adds
    ''' nothing.
    ''' </summary>
    Dim numSpeak() As String = {"", "หนึ่ง", "สอง", "สาม", "สี่", "ห้า", "หก", "เจ็ด", "แปด", "เก้า"}

    ''' <summary>
    ''' scase picks the layout: "1" gives two decimals with thousands separators, so "1234.5"
    ''' becomes "1,234.50". "2" strips commas, "3" drops decimals and "4" keeps three. Any other
    ''' scase leaves mystring unassigned and returns Nothing.
    ''' </summary>
    Private Function FormatNumber(ByVal numstring As String, ByVal scase As String) As String
        Dim mystring As String
        If scase = "1" Then
            ' An empty string or a lone "." is passed through untouched, so a half-typed entry is
            ' not converted; any other non-numeric text makes the implicit Decimal conversion
            ' throw to the caller.
            If numstring = "" Or numstring = "." Then
                mystring = numstring
            Else
                Dim num As Decimal = numstring
                mystring = num.ToString("##,##0.00")
            End If
        ElseIf scase = "2" Then
            If numstring = "" Or numstring = "." Then
                mystring = numstring
            Else
                mystring = Replace(numstring, ",", "")
            End If
        ElseIf scase = "3" Then
            If numstring = "" Or numstring = "." Then
                mystring = numstring
            Else
                Dim num As Decimal = numstring
                mystring = num.ToString("##,##0")
            End If
        ElseIf scase = "4" Then
            If numstring = "" Or numstring = "." Then
                mystring = numstring
            Else
                Dim num As Decimal = numstring
                mystring = num.ToString("##,##0.000")
            End If
        End If
        Return mystring
    End Function

    ''' <summary>
    ''' Opens a combo box's list as the user types and closes it on control keys. Declared as a
    ''' Function but never assigns a result, so it returns Nothing.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        With cbo
            If e.KeyCode = Keys.ShiftKey Then ' Shift, held for a capital, leaves the list as it is
            ElseIf e.KeyCode < Keys.Space Then
                .DroppedDown = False
            Else
                ' Opening only when closed avoids resetting the list, and its selection, on every
                ' keystroke.
                If .DroppedDown = False Then
                    .DropDownHeight = 250
                    .DroppedDown = True
                End If
            End If
        End With
    End Function

    ''' <summary>
    ''' Binds the combo box to the whole result table, showing display_name and returning
    ''' value_name. Any failure is swallowed after closing the connection, leaving the combo box as
    ''' it was.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)

            With cb_name
                .DataSource = sSQLrec.Tables.Item(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 300
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Writes each row's display_name value into the combo box text in turn, so the last row wins
    ''' and an empty result leaves the text unchanged. ValueMember is set to the same column.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim dtemp As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dtemp = sSQLrec.Tables(table_name)
            For Each drow As DataRow In dtemp.Rows
                cb_name.Text = drow.Item(display_name).ToString
            Next
            With cb_name
                .ValueMember = display_name
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Like Set_Dropdown2 but also fills txt_name from value_name; both controls end with the last
    ''' row's values.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Try
            Dim dtemp As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dtemp = sSQLrec.Tables(table_name)
            For Each drow As DataRow In dtemp.Rows
                cb_name.Text = drow.Item(display_name).ToString
                txt_name.Text = drow.Item(value_name).ToString
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            Exit Function
        End Try
    End Function

    Private Sub Frm_Report_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The built-in toolbar buttons are hidden because the form's own buttons call the viewer
        ' directly and keep lblPage in step.
        With crvDisplay
            .ShowGroupTreeButton = False
            .ShowCloseButton = False
            .ShowExportButton = False
            .ShowGotoPageButton = False
            .ShowPageNavigateButtons = False
            .ShowPrintButton = False
            .ShowRefreshButton = False
            .ShowTextSearchButton = False
            .ShowZoomButton = False
        End With
        With cboZoom
            .Items.Add("50%")
            .Items.Add("75%")
            .Items.Add("100%")
            .Items.Add("200%")
            .Items.Add("300%")
            ' Setting index 2 raises SelectedIndexChanged, which applies 100% zoom before the
            ' report is loaded.
            .SelectedIndex = 2
        End With
        txtPage.Text = "1"

        lblPage.Text = "หน้าที่ : 1"

        ' Runs last so the navigation and zoom controls exist before the viewer receives a report.
        Call SetReport()
    End Sub

    Private Sub cmdMoveFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveFirst.Click
        With crvDisplay
            .ShowFirstPage()
            ' The label is read back from the viewer after the move rather than counted locally,
            ' so it stays right at the first and last pages.
            lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber.ToString
        End With
    End Sub

    Private Sub cmdMovePrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMovePrevious.Click
        With crvDisplay
            .ShowPreviousPage()
            lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber.ToString
        End With
    End Sub

    Private Sub cmdMoveNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveNext.Click
        With crvDisplay
            .ShowNextPage()
            lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber.ToString
        End With
    End Sub

    Private Sub cmdMoveLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveLast.Click
        With crvDisplay
            .ShowLastPage()
            lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber.ToString
        End With
    End Sub

    Private Sub cmdGoTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGoTo.Click
        Try
            If txtPage.Text <> "" Then
                ' CInt throws on non-numeric text, which the Catch below turns into a warning and
                ' reselects the box for retyping.
                crvDisplay.ShowNthPage(CInt(txtPage.Text))
                lblPage.Text = "หน้าที่ : " & crvDisplay.GetCurrentPageNumber.ToString
            Else
                MessageBox.Show("กรุณาป้อนหมายเลขหน้าก่อน !!!", "ผลการตรวจสอบ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtPage.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show("กรุณาป้อนหมายเลข เป็นตัวเลข !!!", "ผลการตรวจสอบ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            With txtPage
                .Focus()
                .SelectAll()
            End With
        End Try
    End Sub

    Private Sub Frm_Report_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' The viewer is detached first so it no longer refers to the document that is then closed
        ' and disposed.
        If ReportDoc IsNot Nothing Then
            crvDisplay.ReportSource = Nothing
            ReportDoc.Close()
            ReportDoc.Dispose()
            ReportDoc = Nothing
        End If
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        crvDisplay.PrintReport()
    End Sub

    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        crvDisplay.RefreshReport()
        lblPage.Text = "หน้าที่ : " & crvDisplay.GetCurrentPageNumber.ToString
    End Sub

    Private Sub cboZoom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboZoom.SelectedIndexChanged
        With crvDisplay
            ' Indexes follow the order of the items added in Frm_Report_Load; adding or reordering
            ' items there needs a matching change here.
            Select Case cboZoom.SelectedIndex
                Case 0
                    .Zoom(50)
                Case 1
                    .Zoom(75)
                Case 2
                    .Zoom(100)
                Case 3
                    .Zoom(200)
                Case 4
                    .Zoom(300)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a quoted SQL literal; every query in
    ''' SetReport passes its values through here.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Builds the three row lists and binds them to the report. The report is still loaded and
    ''' shown after a failed query, with whatever rows were gathered before the exception.
    ''' </summary>
    Private Sub SetReport()
        Dim vResGoodsControl As New List(Of ResGoodsControl_Row)
        Dim vResGoodsDetail As New List(Of ResGoodsDetail_Row)
        Dim vSubLPIForm As New List(Of ResGoodsProductDetail_Row)

        Dim l_ds As New DataSet
        Dim dt3 As New DataTable
        Dim dr3 As DataRow
        Dim str As String = ""
        Try
            SqlConn = Conn.OpenConnection("")
            str = "Select * From tblResGoodsControl where RefNo = '" & SqlText(sReferenceNo) & "'"
            sSQLrec = Conn.SelectDataset(str, "tblResGoodsControl", SqlConn)

            ' dt and dr are form fields, so this loop reuses shared state rather than locals.
            dt = sSQLrec.Tables("tblResGoodsControl")

            Dim str2 As String
            Dim detailsAdded As Boolean = False
            For Each dr In dt.Rows
                Dim rp_dr00 As New ResGoodsControl_Row()

                Dim str4 As String = ""

                rp_dr00.reference_no = sReferenceNo
                rp_dr00.Permit_no = dr("RestrictedgoodspermitNo").ToString
                Try
                    ' A date that CDate cannot read becomes an empty string instead of stopping
                    ' the report.
                    rp_dr00.Permit_date = CDate(dr("RestrictedgoodspermitDate").ToString).ToString("dd/MM/yyyy")
                Catch ex As Exception
                    rp_dr00.Permit_date = ""
                End Try

                rp_dr00.CompanyTax = dr("CompanyTaxNo").ToString
                rp_dr00.CompanyBranch = dr("CompanyBranch").ToString
                rp_dr00.CompanyName = dr("CompanyName").ToString
                ' Tax number and branch are trimmed before matching, and only the first customer
                ' row's address is used.
                str2 = "Select * from tblCustomer Where Company_tax_no = '" & SqlText(Trim(dr("CompanyTaxNo").ToString)) & "' and Company_branch = '" & SqlText(Trim(dr("CompanyBranch").ToString)) & "'"
                dt3 = Conn.SelectDataset(str2, "Company", SqlConn).Tables("Company")
                If dt3.Rows.Count > 0 Then
                    rp_dr00.CompanyAddr = dt3.Rows(0)("Adress").ToString
                Else
                    rp_dr00.CompanyAddr = ""
                End If

                Try
                    rp_dr00.Expired_date = CDate(dr("RestrictedgoodsExpiredDate").ToString).ToString("dd/MM/yyyy")
                Catch ex As Exception
                    rp_dr00.Expired_date = ""
                End Try

                rp_dr00.InvoiceNo = dr("INVNO").ToString
                str2 = "Select * from tblResGoodsDetail Where RefNo = '" & SqlText(sReferenceNo) & "' and InvNo = '" & SqlText(rp_dr00.InvoiceNo) & "'"
                ' The table name given to SelectDataset is only a label for the result table. An
                ' InvDate that CDate cannot parse is not caught here and ends the whole build
                ' through the outer Catch.
                dt3 = Conn.SelectDataset(str2, "tblCountry", SqlConn).Tables("tblCountry")
                If dt3.Rows.Count > 0 Then
                    rp_dr00.InvoiceDate = CDate(dt3.Rows(0)("InvDate").ToString).ToString("dd/MM/yyyy")
                Else
                    rp_dr00.InvoiceDate = ""
                End If

                ' The detail query runs only for the first control row; later rows reuse dt2, so
                ' every control row gets the same DetailCnt.
                If Not detailsAdded Then
                    SqlConn = Conn.OpenConnection("")
                    str4 = "Select * From tblResGoodsDetail where RefNo = '" & SqlText(sReferenceNo) & "'"
                    ds2 = Conn.SelectDataset(str4, "tblResGoodsDetail", SqlConn)
                    dt2 = ds2.Tables("tblResGoodsDetail")
                End If
                ' Example: 12 detail rows give "12", and 1500 give "1,500".
                rp_dr00.DetailCnt = dt2.Rows.Count.ToString("##,##0")

                vResGoodsControl.Add(rp_dr00)

                ' This loop runs inside the control-row loop. The full detail set for the
                ' reference is added only once, with the first control row.
                For Each dr2 In dt2.Rows
                    If detailsAdded Then Exit For
                    Dim rp_dr01 As New ResGoodsDetail_Row()

                    Dim str5 As String
                    str5 = ""

                    rp_dr01.reference_no = sReferenceNo
                    rp_dr01.Item_no = dr2("ItemNo").ToString
                    rp_dr01.Item_inv = dr2("InvItem").ToString
                    ' Only the first authority row's LicenseNo is taken; no match leaves it empty.
                    str2 = "Select * from tblResGoodsAuthority Where RefNo = '" & SqlText(sReferenceNo) & "' and ItemNo = '" & SqlText(Trim(dr2("ItemNo").ToString)) & "'"
                    dt3 = Conn.SelectDataset(str2, "License_no", SqlConn).Tables("License_no")
                    If dt3.Rows.Count > 0 Then
                        rp_dr01.License_no = dt3.Rows(0).Item("LicenseNo").ToString
                    Else
                        rp_dr01.License_no = ""
                    End If
                    rp_dr01.Tradename = dr2("BrandName").ToString
                    rp_dr01.Productname = dr2("DescEN").ToString
                    rp_dr01.Markername = dr2("Manufacture").ToString
                    ' When the detail row has no manufacturer, the product table is searched by
                    ' product ID and the current control row's tax number.
                    If Trim(rp_dr01.Markername) = "" Then
                        str2 = "Select * from tblProduct Where ProductID = '" & SqlText(Trim(dr2("ProductID").ToString)) & "' and TaxNo = '" & SqlText(rp_dr00.CompanyTax) & "'"
                        dt3 = Conn.SelectDataset(str2, "ProductID", SqlConn).Tables("ProductID")
                        If dt3.Rows.Count > 0 Then
                            rp_dr01.Markername = dt3.Rows(0).Item("MakerName").ToString
                        Else
                            rp_dr01.Markername = ""
                        End If
                    End If
                    rp_dr01.Originname = dr2("Origin").ToString

                    ' Originname first holds the raw code and is then replaced by the country
                    ' name. An unknown code yields an empty string, not the code.
                    str2 = "Select * from tblCountry Where CountryCode = '" & SqlText(Trim(dr2("Origin").ToString)) & "'"
                    dt3 = Conn.SelectDataset(str2, "tblCountry", SqlConn).Tables("tblCountry")
                    If dt3.Rows.Count > 0 Then
                        rp_dr01.Originname = dt3.Rows(0).Item("CountryName").ToString
                    Else
                        rp_dr01.Originname = ""
                    End If

                    ' CDec throws on an empty or non-numeric quantity, which ends the build
                    ' through the outer Catch; values are shown with three decimals, such as
                    ' "2.500".
                    rp_dr01.Qty = CDec(dr2("Qty").ToString).ToString("##,##0.000")
                    rp_dr01.QtyU = dr2("QtyUnit").ToString
                    rp_dr01.PMeasure = CDec(dr2("NetWt").ToString).ToString("##,##0.000")
                    rp_dr01.PMeasureU = dr2("NetWtUnit").ToString

                    vResGoodsDetail.Add(rp_dr01)


                    str2 = "Select * from tblResGoodsProductDetail Where RefNo = '" & SqlText(sReferenceNo) & "' and ItemNo = '" & SqlText(Trim(dr2("ItemNo").ToString)) & "' order by seqSort"
                    dt3 = Conn.SelectDataset(str2, "tblResGoodsProductDetail", SqlConn).Tables("tblResGoodsProductDetail")
                    If dt3.Rows.Count > 0 Then
                        Dim i As Integer = 0
                        For Each dr3 In dt3.Rows
                            Dim rp_dr02 As New ResGoodsProductDetail_Row()
                            i += 1
                            rp_dr02.reference_no = rp_dr01.reference_no
                            rp_dr02.Item_no = rp_dr01.Item_no
                            ' Sub-item numbers follow the seqSort order: the second lot of item
                            ' "3" becomes "3.2".
                            rp_dr02.Item_no_sub = rp_dr01.Item_no & "." & i.ToString
                            rp_dr02.PLot = dr3("LotNo").ToString
                            ' Slices a yyyyMMdd-shaped string: characters 7–8, then 5–6, then 1–4
                            ' give dd/MM/yyyy. Shorter text yields partial pieces rather than an
                            ' error.
                            rp_dr02.PManuDate = Mid(dr3("ManufactureDate").ToString, 7, 2) & "/" & Mid(dr3("ManufactureDate").ToString, 5, 2) & "/" & Mid(dr3("ManufactureDate").ToString, 1, 4)
                            rp_dr02.PExdate = Mid(dr3("ExpiryDate").ToString, 7, 2) & "/" & Mid(dr3("ExpiryDate").ToString, 5, 2) & "/" & Mid(dr3("ExpiryDate").ToString, 1, 4)
                            rp_dr02.PMeasure = CDec(dr3("Measurement").ToString).ToString("##,##0.000")
                            rp_dr02.PMeasureU = dr3("MeasurementUnit").ToString
                            rp_dr02.PQty = CDec(dr3("Qty").ToString).ToString("##,##0.000")
                            rp_dr02.PQtyU = dr3("QtyUnit").ToString
                            vSubLPIForm.Add(rp_dr02)
                        Next
                    Else
                        ' A blank placeholder row keeps every detail item represented in the
                        ' subreport even when it has no lots.
                        Dim rp_dr02 As New ResGoodsProductDetail_Row()
                        rp_dr02.reference_no = rp_dr01.reference_no
                        rp_dr02.Item_no = rp_dr01.Item_no
                        rp_dr02.Item_no_sub = ""
                        rp_dr02.PLot = ""
                        rp_dr02.PManuDate = ""
                        rp_dr02.PExdate = ""
                        rp_dr02.PMeasure = ""
                        rp_dr02.PMeasureU = ""
                        rp_dr02.PQty = ""
                        rp_dr02.PQtyU = ""
                        vSubLPIForm.Add(rp_dr02)
                    End If


                Next dr2
                ' Set after the first control row so both the detail query and the inner loop are
                ' skipped for the rest.
                detailsAdded = True
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message, "ผลการตรวจสอบ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Dim rpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        ' Stored before loading so Frm_Report_FormClosed can dispose it even if a later binding
        ' step throws.
        ReportDoc = rpt
        rpt.Load(CurrentReports)
        ' The first list is also bound as the default source, then each named report table and the
        ' subreport get their own list; these names must match those defined in the report file.
        rpt.SetDataSource(vResGoodsControl)
        rpt.Database.Tables("RestrictedGoodsPermit_ResGoodsControl_Row").SetDataSource(vResGoodsControl)
        rpt.Database.Tables("RestrictedGoodsPermit_ResGoodsDetail_Row").SetDataSource(vResGoodsDetail)
        rpt.Subreports.Item("SubLPIForm.rpt").SetDataSource(vSubLPIForm)
        crvDisplay.ReportSource = rpt
        crvDisplay.Show()

    End Sub

    ''' <summary>
    ''' Returns the two-digit day, the Thai month name for the month number, and the year formatted
    ''' with "yyyy" under the current culture.
    ''' </summary>
    Private Function Convertdate(ByVal mn As DateTime) As String
        Dim dm As Integer = 0
        dm = DateAndTime.Month(mn)
        Select Case dm
            Case Is = 1
                Convertdate = mn.ToString("dd ") & "มกราคม " & mn.ToString("yyyy")
            Case Is = 2
                Convertdate = mn.ToString("dd ") & "กุมภาพันธ์ " & mn.ToString("yyyy")
            Case Is = 3
                Convertdate = mn.ToString("dd ") & "มีนาคม " & mn.ToString("yyyy")
            Case Is = 4
                Convertdate = mn.ToString("dd ") & "เมษายน " & mn.ToString("yyyy")
            Case Is = 5
                Convertdate = mn.ToString("dd ") & "พฤษภาคม " & mn.ToString("yyyy")
            Case Is = 6
                Convertdate = mn.ToString("dd ") & "มิถุนายน " & mn.ToString("yyyy")
            Case Is = 7
                Convertdate = mn.ToString("dd ") & "กรกฎาคม " & mn.ToString("yyyy")
            Case Is = 8
                Convertdate = mn.ToString("dd ") & "สิงหาคม " & mn.ToString("yyyy")
            Case Is = 9
                Convertdate = mn.ToString("dd ") & "กันยายน " & mn.ToString("yyyy")
            Case Is = 10
                Convertdate = mn.ToString("dd ") & "ตุลาคม " & mn.ToString("yyyy")
            Case Is = 11
                Convertdate = mn.ToString("dd ") & "พฤศจิกายน " & mn.ToString("yyyy")
            Case Is = 12
                Convertdate = mn.ToString("dd ") & "ธันวาคม " & mn.ToString("yyyy")
        End Select
    End Function
    ''' <summary>
    ''' Joins the millions part with the million word, the lower six digits with the baht word, and
    ''' either the satang words or the word for an exact amount. For 1234567.5, splitCurr gives "1",
    ''' "234567" and "5", which produce one million, the spoken 234567 baht, and fifty satang.
    ''' </summary>
    Function ThaiBahtText(ByVal m As Double) As String
        Dim s1 As String = ""
        Dim s2 As String = ""
        Dim s3 As String = ""
        Dim builder As New StringBuilder()
        ' Zero is returned early because splitCurr would clear both parts and leave only the
        ' exact-amount word.
        If m = 0.0 Then
            Return "ศูนย์บาท"
        End If
        splitCurr(m, s1, s2, s3)
        If s1.Length > 0 Then builder.Append(Speak(s1) & "ล้าน")
        If s2.Length > 0 Then builder.Append(Speak(s2) & "บาท")
        If s3.Length > 0 Then
            builder.Append(speakStang(s3) & "สตางค์")
        Else
            builder.Append("ถ้วน")
        End If
        Return builder.ToString
    End Function
    ''' <summary>
    ''' Reads digits left to right, using i's distance from the end as the index into suffix.
    ''' Example "21": the tens digit 2 takes the special twenty word and the final 1 becomes the
    ''' "et" form, giving twenty-one.
    ''' </summary>
    Private Function Speak(ByVal s As String) As String
        Dim pos, n As Integer
        Dim Ret As New StringBuilder
        If s.Length = 0 Then Return ""
        pos = s.Length
        For i As Integer = 1 To pos
            If s.Chars(i - 1) = "-" Then
                Ret.Append("ติดลบ")
                Continue For
            End If
            n = Val(s.Chars(i - 1))
            ' A final 1 is spoken as "nueng" when it stands alone or follows a zero, as in "101",
            ' and as "et" otherwise.
            If i = pos And n = 1 Then
                If pos = 1 Then Return ("หนึ่ง")
                If pos > 1 And s.Chars(pos - 2) = "0" Then
                    Ret.Append("หนึ่ง")
                Else
                    Ret.Append("เอ็ด")
                End If
            ElseIf i = pos - 1 And n = 2 Then
                Ret.Append("ยี่สิบ")
            ElseIf i = pos - 1 And n = 1 Then
                Ret.Append("สิบ")
            Else
                If n <> 0 Then
                    Ret.Append(numSpeak(n) & suffix(pos - i + 1))
                End If
            End If

        Next
        Return Ret.ToString
    End Function

    ''' <summary>
    ''' Handles the fraction as two satang digits: a single digit is taken as tenths, so "5" becomes
    ''' "50", and digits past the second are cut off rather than rounded.
    ''' </summary>
    Private Function speakStang(ByVal s As String) As String
        Dim pos, n As Integer
        Dim Ret As New StringBuilder
        pos = s.Length
        If (pos = 0) Then Return ""
        If (pos = 1) Then
            s = s & "0"
            pos = 2
        End If
        If pos > 2 Then
            s = s.Substring(0, 2)
            pos = 2
        End If
        For i As Integer = 1 To 2
            n = Val(s.Chars(i - 1))
            If i = pos And n = 1 Then
                ' The first digit decides between the two forms of one: "01" gives "nueng" and
                ' "11" or "21" gives "et".
                If CInt(Mid(s, 1, 1)) = 0 Then
                    Ret.Append("หนึ่ง")
                Else
                    Ret.Append("เอ็ด")
                End If
            ElseIf i = pos - 1 And n = 2 Then
                Ret.Append("ยี่สิบ")
            ElseIf i = pos - 1 And n = 1 Then
                Ret.Append("สิบ")
            Else
                If n <> 0 Then
                    Ret.Append(numSpeak(n) & suffix(2 - i + 1))
                End If
            End If
        Next
        Return Ret.ToString
    End Function

    ''' <summary>
    ''' Splits the number's string form at the first "." into a whole part and a fraction. The whole
    ''' part is then split again so s2 keeps its last six digits and s1 the rest.
    ''' </summary>
    Private Sub splitCurr(ByVal m As Double, ByRef s1 As String, ByRef s2 As String, ByRef s3 As String)
        Dim pos, n As Integer
        Dim ms As String = CStr(m)
        pos = ms.IndexOf(".") + 1
        If pos <> 0 Then
            s1 = ms.Substring(0, pos - 1)
            s3 = ms.Substring(pos)
            If s3 = "00" Then s3 = ""
        Else
            s1 = ms
            s3 = ""
        End If
        pos = s1.Length
        If pos > 6 Then
            ' pos - 6 is the start of the last six digits; with "1234567" this gives s2 = "234567"
            ' and s1 = "1".
            s2 = s1.Substring((pos - 5) - 1)
            s1 = s1.Substring(0, pos - 6)
        Else
            s2 = s1
            s1 = ""
        End If
        ' Parts that are not numeric or evaluate to zero are emptied, so ThaiBahtText leaves out
        ' their words altogether.
        If Not IsNumeric(s1) Then s1 = ""
        If Not IsNumeric(s2) Then s2 = ""
        If Val(s1) = 0 Then s1 = ""
        If Val(s2) = 0 Then s2 = ""
    End Sub
End Class
