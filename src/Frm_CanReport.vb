Imports RestrictedGoodsPermit.modGParam
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Text

Public Class Frm_CanReport
    Public FormSel1 As String
    Public FormSel2 As String
    Public FormSel3 As String

    ''' <summary>
    ''' Conn opens and closes SqlConn around each query. Every data method here follows an open,
    ''' select, close pattern, and closes the connection again in its Catch.
    ''' </summary>
    Private Conn As Cls_connection = New Cls_connection(StrConn)
    Dim Wlog As Cls_WriteFile = New Cls_WriteFile()
    ''' <summary>
    ''' sSQLrec is replaced by every Set_Dropdown call and by SetReport. A combo bound earlier keeps
    ''' its own DataTable reference, not this field.
    ''' </summary>
    Dim sSQLrec As DataSet = New DataSet
    Dim sSQLda As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter()

    Dim changes As DataSet
    Dim ds As DataSet = New DataSet
    ''' <summary>
    ''' dt and dr are class-level and reused by SetReport's loop. Set_Dropdown2 and Set_Dropdown3
    ''' declare local variables of the same names that shadow these.
    ''' </summary>
    Dim dt As DataTable
    Dim dr As DataRow
    Dim ds2 As DataSet = New DataSet
    Dim dt2 As DataTable
    Dim dr2 As DataRow


    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim indexUpdate As String = ""
    ''' <summary>
    ''' SetReport loads the report layout from the application's own folder each time it runs, so
    ''' the .rpt file must sit beside the executable.
    ''' </summary>
    Dim CurrentReports As String = My.Application.Info.DirectoryPath & "\CancelLPIForm.rpt"

    ''' <summary>
    ''' Indexed by a digit's place counted from the right, starting at 1. Index 1 (units) is empty,
    ''' 2 is tens, and so on up to 7 for millions. Index 0 is never reached by Speak or speakStang.
    ''' </summary>
    Dim suffix() As String = {"", "", "สิบ", "ร้อย", "พัน", "หมื่น", "แสน", "ล้าน"}
    ''' <summary>
    ''' Indexed by the digit's value. Entry 0 is empty, so zero digits add nothing to the spoken
    ''' text.
    ''' </summary>
    Dim numSpeak() As String = {"", "หนึ่ง", "สอง", "สาม", "สี่", "ห้า", "หก", "เจ็ด", "แปด", "เก้า"}

#Region "Format data"
    ''' <summary>
    ''' Reformats a numeric string by scase: "1" gives grouping with two decimals, "2" strips
    ''' commas, "3" gives grouping with no decimals, and "4" gives three decimals. In all four cases
    ''' an empty string or a lone "." is returned unchanged. Example: "1234.5" with scase "1" gives
    ''' "1,234.50". Text that CDec cannot parse throws to the caller.
    ''' </summary>
    Private Function FormatNumber(ByVal numstring As String, ByVal scase As String) As String
        Dim ans As String
        Dim tmpDec As Decimal
        If scase = "1" Then  '#,###,##0.00
            If numstring = "" Or numstring = "." Then
                ans = numstring
            Else
                tmpDec = CDec(numstring)
                ans = tmpDec.ToString("##,##0.00")
            End If
        ElseIf scase = "2" Then  '1000000.00
            If numstring = "" Or numstring = "." Then
                ans = numstring
            Else
                ' Only commas are removed; the digits after the decimal point are left as typed.
                ans = Replace(numstring, ",", "")
            End If
        ElseIf scase = "3" Then  '#,###,##0
            If numstring = "" Or numstring = "." Then
                ans = numstring
            Else
                tmpDec = CDec(numstring)
                ans = tmpDec.ToString("##,##0")
            End If
        ElseIf scase = "4" Then  '#,###,##0.000
            If numstring = "" Or numstring = "." Then
                ans = numstring
            Else
                tmpDec = CDec(numstring)
                ans = tmpDec.ToString("##,##0.000")
            End If
        End If
        Return ans
    End Function

#End Region

#Region "Set_Component"
    ''' <summary>
    ''' Opens the combo's list as soon as a key with code 32 or above is pressed. Lower codes, such
    ''' as Enter, Tab, Escape or Backspace, close it. The 250-pixel height is applied only when the
    ''' list is opened here.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        With cbo
            If e.KeyCode = Keys.ShiftKey Then ' Shift, held for a capital, leaves the list as it is
            ElseIf e.KeyCode >= 32 Then
                If .DroppedDown = False Then
                    .DropDownHeight = 250
                    .DroppedDown = True
                End If
            Else
                .DroppedDown = False
            End If
        End With
    End Function

    ''' <summary>
    ''' Runs str_sql and binds the result table to cb_name, showing display_name and returning
    ''' value_name as SelectedValue. On failure the connection is closed, the error text is shown,
    ''' and the combo keeps its previous binding.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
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
        Catch Ex As Exception
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(Ex.Message, "ผลการตรวจสอบ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Writes each row's display_name into the combo's Text, so with several rows only the last one
    ''' remains. An empty result leaves the Text as it was, and errors are swallowed after the
    ''' connection is closed.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim dr As DataRow
            Dim dt As New DataTable

            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)

            dt = sSQLrec.Tables(table_name)
            With cb_name
                For Each dr In dt.Rows
                    cb_name.Text = dr(display_name).ToString
                Next
                .ValueMember = display_name
            End With
            Conn.CloseConnection(SqlConn)
        Catch Ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Fills the combo like Set_Dropdown2, with the last row winning, and also copies that row's
    ''' value_name into txt_name. Errors are ignored after the connection is closed.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Try
            Dim dr As DataRow
            Dim dt As New DataTable

            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)

            dt = sSQLrec.Tables(table_name)
            For Each dr In dt.Rows
                cb_name.Text = dr(display_name).ToString
                txt_name.Text = dr(value_name).ToString
            Next
            Conn.CloseConnection(SqlConn)
        Catch Ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
#End Region

#Region "Event form"
    ''' <summary>
    ''' The viewer's own toolbar is hidden completely. The page, print, refresh and zoom controls on
    ''' this form drive the viewer instead and keep lblPage in step.
    ''' </summary>
    Private Sub Frm_Report_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
            ' Setting index 2 raises cboZoom_SelectedIndexChanged, which applies the 100% zoom.
            .SelectedIndex = 2
        End With

        txtPage.Text = "1"
        lblPage.Text = "หน้าที่ : 1"
    End Sub

    Private Sub cmdMoveFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveFirst.Click
        With crvDisplay
            .ShowFirstPage()
            ' The page number is read back from the viewer after the move rather than computed.
            ' This keeps the label correct when a move goes nowhere at either end.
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
                ' txtPage.Text is converted implicitly to an Integer. Non-numeric text throws and
                ' lands in the Catch, which asks for a number and selects the text for retyping.
                crvDisplay.ShowNthPage(txtPage.Text)
                lblPage.Text = "หน้าที่ : " & crvDisplay.GetCurrentPageNumber.ToString
            Else
                MessageBox.Show("กรุณาป้อนหมายเลขหน้าก่อน !!!", "ผลการตรวจสอบ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtPage.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show("กรุณาป้อนหมายเลข เป็นตัวเลข !!!", "ผลการตรวจสอบ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtPage.Focus()
            txtPage.SelectAll()
        End Try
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
            ' The index order must match the items added in Load: indexes 0 to 4 map to 50, 75,
            ' 100, 200 and 300 percent.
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
#End Region

    ''' <summary>
    ''' sReferenceNo is a complete WHERE clause, possibly with an ORDER BY, appended to the SELECT;
    ''' it is not a single reference number. The method builds one ResGoodsCancel_Row per matching
    ''' row, then loads the report file and hands it the list. If the query fails, the message is
    ''' shown and the viewer keeps the previous report.
    ''' </summary>
    Private Sub SetReport(ByVal sReferenceNo As String)
        Dim oRptData As List(Of ResGoodsCancel_Row) = New List(Of ResGoodsCancel_Row)
        Dim oRdsData As DataSet = New DataSet
        Dim tbl As DataTable = New DataTable
        Dim rpt As ReportDocument
        Dim refNo As String = ""

        Try
            SqlConn = Conn.OpenConnection("")

            Dim Sql1 As String = "Select * From tblResGoodsControl " & sReferenceNo
            sSQLrec = Conn.SelectDataset(Sql1, "tblResGoodsControl", SqlConn)
            dt = sSQLrec.Tables("tblResGoodsControl")

            For Each dr In dt.Rows
                Dim oRptRow As ResGoodsCancel_Row = New ResGoodsCancel_Row
                Dim sDateCan As String = ""

                oRptRow.reference_no = dr("RefNo").ToString
                oRptRow.Permit_no = dr("RestrictedgoodspermitNo").ToString
                ' The cancel date is always today's date, not a column value. The Catch leaves it
                ' empty if formatting throws.
                Try
                    oRptRow.CanDate = Today.ToString("dd/MM/yyyy")

                Catch ex As Exception
                    oRptRow.CanDate = ""
                End Try

                oRptRow.CompanyTax = dr("CompanyTaxNo").ToString
                oRptRow.CompanyName = dr("CompanyName").ToString
                ' Every row gets the same reason, taken from txReason at the moment of preview.
                oRptRow.Reason = txReason.Text

                oRptData.Add(oRptRow)
            Next
            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message, "ผลการตรวจสอบ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End Try

        Dim oldRpt As ReportDocument = TryCast(crvDisplay.ReportSource, ReportDocument)
        rpt = New ReportDocument
        rpt.Load(CurrentReports)
        ' The list is set on the document and again on the named table. That name must match the
        ' table name the .rpt file uses.
        rpt.SetDataSource(oRptData)
        rpt.Database.Tables("RestrictedGoodsPermit_ResGoodsCancel_Row").SetDataSource(oRptData)
        crvDisplay.ReportSource = rpt
        crvDisplay.Show()
        ' The previous document is closed and disposed only after the viewer points to the new
        ' one. This way the viewer never holds a disposed report, and each preview releases the
        ' last preview's resources.
        If oldRpt IsNot Nothing Then
            oldRpt.Close()
            oldRpt.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Builds "dd &lt;Thai month name&gt; yyyy" by choosing the month name from Month(mn). The year
    ''' comes from ToString("yyyy"), so it follows the current culture's calendar. Example: day 5 of
    ''' month 3 gives "05 ", then the name for month 3, then the year.
    ''' </summary>
    Private Function Convertdate(ByVal mn As DateTime) As String
        Dim sMonth As String = ""
        Dim iMonth As Integer = 0
        iMonth = Month(mn)
        Select Case iMonth
            Case 1
                sMonth = mn.ToString("dd ") & "มกราคม " & mn.ToString("yyyy")
            Case 2
                sMonth = mn.ToString("dd ") & "กุมภาพันธ์ " & mn.ToString("yyyy")
            Case 3
                sMonth = mn.ToString("dd ") & "มีนาคม " & mn.ToString("yyyy")
            Case 4
                sMonth = mn.ToString("dd ") & "เมษายน " & mn.ToString("yyyy")
            Case 5
                sMonth = mn.ToString("dd ") & "พฤษภาคม " & mn.ToString("yyyy")
            Case 6
                sMonth = mn.ToString("dd ") & "มิถุนายน " & mn.ToString("yyyy")
            Case 7
                sMonth = mn.ToString("dd ") & "กรกฎาคม " & mn.ToString("yyyy")
            Case 8
                sMonth = mn.ToString("dd ") & "สิงหาคม " & mn.ToString("yyyy")
            Case 9
                sMonth = mn.ToString("dd ") & "กันยายน " & mn.ToString("yyyy")
            Case 10
                sMonth = mn.ToString("dd ") & "ตุลาคม " & mn.ToString("yyyy")
            Case 11
                sMonth = mn.ToString("dd ") & "พฤศจิกายน " & mn.ToString("yyyy")
            Case 12
                sMonth = mn.ToString("dd ") & "ธันวาคม " & mn.ToString("yyyy")
        End Select
        Return sMonth
    End Function

    ''' <summary>
    ''' Spells an amount in Thai currency words. splitCurr yields a millions part, the last six
    ''' digits of baht, and the fraction. Each part is spoken by Speak or speakStang and followed by
    ''' its unit word, and an amount with no fraction ends with "ถ้วน". Example: 1234567.25 splits
    ''' into "1", "234567" and "25", so the text starts with Speak("1") = "หนึ่ง" followed by
    ''' "ล้าน".
    ''' </summary>
    Public Function ThaiBahtText(ByVal m As Double) As String
        Dim _bahtTxt, Baht, Stang As String
        _bahtTxt = ""
        Baht = ""
        Stang = ""
        Dim sBuilder As New StringBuilder()
        ' Zero returns early because splitCurr blanks zero parts, which would otherwise leave only
        ' "ถ้วน".
        If m = 0 Then
            Return "ศูนย์บาท"
        End If
        splitCurr(m, _bahtTxt, Baht, Stang)
        If (_bahtTxt.Length > 0) Then
            sBuilder.Append(Speak(_bahtTxt) + "ล้าน")
        End If
        If (Baht.Length > 0) Then
            sBuilder.Append(Speak(Baht) + "บาท")
        End If
        If (Stang.Length > 0) Then
            sBuilder.Append(speakStang(Stang) + "สตางค์")
        Else
            sBuilder.Append("ถ้วน")
        End If
        Return sBuilder.ToString()
    End Function

    ''' <summary>
    ''' Reads s left to right, and digit i uses place index len - i + 1 into suffix, so s can be at
    ''' most seven characters. A final 1 reads "เอ็ด", except in a one-digit number or after a tens
    ''' digit of 0, where it reads "หนึ่ง". A tens digit of 2 reads "ยี่สิบ" and a tens digit of 1
    ''' reads just "สิบ". Example "101": the hundreds digit gives "หนึ่งร้อย", the 0 adds nothing,
    ''' and the final 1 gives "หนึ่ง". A leading "-" adds "ติดลบ".
    ''' </summary>
    Private Function Speak(ByVal s As String) As String
        Dim sBuilder As New StringBuilder()
        Dim digit As Integer
        Dim i, len As Integer
        len = s.Length
        If len = 0 Then
            Return ""
        End If
        For i = 1 To len
            If s(i - 1) = "-" Then
                sBuilder.Append("ติดลบ")
            Else
                digit = Val(s(i - 1))
                If i = len And digit = 1 Then 'เอ็ด', 'หนึ่ง'
                    If len = 1 Then : Return "หนึ่ง"
                    End If
                    If len > 1 And s(len - 2) = "0" Then
                        sBuilder.Append("หนึ่ง")
                    Else
                        sBuilder.Append("เอ็ด")
                    End If
                ElseIf i = (len - 1) And digit = 2 Then 'ยี่', 'สอง
                    sBuilder.Append("ยี่สิบ")
                ElseIf i = (len - 1) And digit = 1 Then 'สิบ'
                    sBuilder.Append("สิบ")
                Else
                    If digit <> 0 Then
                        sBuilder.Append(numSpeak(digit) + suffix(len - i + 1))
                    End If
                End If
            End If
        Next
        Return sBuilder.ToString()
    End Function

    ''' <summary>
    ''' Speaks satang as two digits. A single digit is padded on the right, so "5" becomes "50", and
    ''' longer strings keep only their first two digits. Example "25": the tens digit 2 gives
    ''' "ยี่สิบ" and the units digit 5 gives "ห้า". A units digit of 1 reads "หนึ่ง" after a tens
    ''' digit of 0, and "เอ็ด" otherwise.
    ''' </summary>
    Private Function speakStang(ByVal s As String) As String
        Dim sBuilder As New StringBuilder()
        Dim digit, len, i As Integer
        len = s.Length
        If len = 0 Then
            Return ""
        End If
        If len = 1 Then
            s = s + "0"
            len = 2
        End If
        If len > 2 Then
            s = s.Substring(0, 2)
            len = 2
        End If
        For i = 1 To 2
            digit = Val(s(i - 1))
            If i = len And digit = 1 Then 'เอ็ด'
                If CInt(Mid(s, 1, 1)) = 0 Then
                    sBuilder.Append("หนึ่ง")
                Else
                    sBuilder.Append("เอ็ด")
                End If
            ElseIf i = (len - 1) And digit = 2 Then 'ยี่', 'สอง
                sBuilder.Append("ยี่สิบ")
            ElseIf i = (len - 1) And digit = 1 Then 'สิบ'
                sBuilder.Append("สิบ")
            Else
                If digit <> 0 Then
                    sBuilder.Append(numSpeak(digit) + suffix(2 - i + 1))
                End If
            End If
        Next
        Return sBuilder.ToString()
    End Function

    ''' <summary>
    ''' Splits CStr(m) at the first "." into a whole part and a fraction. A whole part longer than
    ''' six characters is cut so that s2 holds its last six characters and s1 the rest (the
    ''' millions); otherwise all of it goes to s2. Any part that is non-numeric or zero becomes "",
    ''' which ThaiBahtText treats as leaving that unit out. Example: "1234567.25" gives s1 "1", s2
    ''' "234567" and s3 "25".
    ''' </summary>
    Private Sub splitCurr(ByVal m As Double, ByRef s1 As String, ByRef s2 As String, ByRef s3 As String)
        Dim s = CStr(m)
        Dim pos = s.IndexOf(".") + 1
        Dim len As Integer
        If Not (pos = 0) Then
            s1 = s.Substring(0, pos - 1)
            s3 = s.Substring(pos)
            ' A fraction of exactly "00" counts as none, so the text ends with "ถ้วน".
            If s3 = "00" Then
                s3 = ""
            End If
        Else
            s1 = s
            s3 = ""
        End If
        len = s1.Length()
        If len > 6 Then
            s2 = s1.Substring(len - 5 - 1)
            s1 = s1.Substring(0, len - 6)
        Else
            s2 = s1
            s1 = ""
        End If
        If Not (IsNumeric(s1)) Then
            s1 = ""
        End If
        If Not (IsNumeric(s2)) Then
            s2 = ""
        End If
        If Val(s1) = 0 Then
            s1 = ""
        End If
        If Val(s2) = 0 Then
            s2 = ""
        End If
    End Sub

    ''' <summary>
    ''' Checks the reason and the reference range, writes the range filter into sStrwhereSd, then
    ''' opens PopupRef modally. The report is built only if sStrwhereRv is non-empty once PopupRef
    ''' closes, and PopupWait stays visible while SetReport runs.
    ''' </summary>
    Private Sub btPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPre.Click
        If txReason.Text = "" Then
            Call MsgBox("ยังไม่ได้ป้อน สาเหตุการยกเลิก กรุณาป้อนก่อน  Preview รายงาน")
        Else
            If cbRefFrom.Text = "" Then
                Call MsgBox("ยังไม่ได้เลือก Reference ที่ต้องยกเลิก กรุณาเลือกก่อน  Preview รายงาน")
            Else
                Dim sWhere As String = ""

                Dim sorder As String = " Order by Refno desc"
                ' With chkUpcase checked the range runs downward: From must not be below To, and
                ' the BETWEEN puts To first so the lower bound comes first. RefNo values are
                ' compared as text, not as numbers.
                If chkUpcase.Checked Then
                    If cbRefTo.Text = "" Then
                        Call MsgBox("กรุณาป้อน ถึง RefNo. ก่อนทำการค้นหา")
                        Exit Sub
                    End If

                    If cbRefFrom.Text < cbRefTo.Text Then
                        Call MsgBox("เลือกค้นหาแบบ มากไปน้อย ค่าตั้งแต่ Refno จะต้องมากกว่า ถึง RefNo.")
                        Exit Sub
                    End If
                    ' Single quotes are doubled before the values are placed inside the quoted SQL
                    ' literals.
                    sStrwhereSd = " Where Refno Between '" & Replace(Trim(cbRefTo.Text), "'", "''") & "' and '" & Replace(Trim(cbRefFrom.Text), "'", "''") & "' Order by Refno desc"
                Else
                    If cbRefTo.Text = "" Then
                        ' With no To value, only the exact From reference is selected.
                        sStrwhereSd = " Where Refno = '" & Replace(Trim(cbRefFrom.Text), "'", "''") & "'"
                    Else
                        If cbRefFrom.Text > cbRefTo.Text Then
                            Call MsgBox("ไม่ได้เลือกค้นหาแบบ มากไปน้อย ค่า ตั้งแต่ Refno จะต้องน้อยกว่า ถึง RefNo.")
                            Exit Sub
                        End If
                        sStrwhereSd = " Where Refno Between '" & Replace(Trim(cbRefFrom.Text), "'", "''") & "' and '" & Replace(Trim(cbRefTo.Text), "'", "''") & "'"
                    End If
                End If

                PopupRef.ShowDialog()
                PopupWait.Show()
                If sStrwhereRv <> "" Then
                    SetReport(sStrwhereRv)
                End If
                PopupWait.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The list is re-queried each time it opens, so newly added references appear. The alias
    ''' "show" makes the displayed text and the value the same RefNo.
    ''' </summary>
    Private Sub cbRefFrom_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRefFrom.DropDown
        Dim sSql As String = " Select RefNo,RefNo as show from tblResGoodsControl order by RefNo desc"
        Set_Dropdown(sSql, "tblFac", cbRefFrom, "show", "RefNo")
    End Sub

    Private Sub cbRefFrom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbRefFrom.KeyDown
        ' DDLshowlist opens the list as the user types.
        DDLshowlist(cbRefFrom, e)
    End Sub

    Private Sub cbRefTo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRefTo.DropDown
        Dim sSql As String = " Select RefNo,RefNo as show from tblResGoodsControl order by RefNo desc"
        Set_Dropdown(sSql, "tblFac", cbRefTo, "show", "RefNo")
    End Sub

    Private Sub cbRefTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbRefTo.KeyDown
        DDLshowlist(cbRefTo, e)
    End Sub



End Class
