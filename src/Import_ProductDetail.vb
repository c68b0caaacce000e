Imports System.IO
Imports System.Data
Imports Microsoft.Office.Interop

''' <summary>
''' Form that loads lot rows from an Excel workbook into lst_Customer for review, then inserts each
''' listed row into tblResGoodsProductDetail under the shared sReferenceNo and sItem values.
''' </summary>
Public Class Import_ProductDetail

    ''' <summary>
    ''' Every query below opens a connection through Conn, assigns it to the shared SqlConn and
    ''' closes it again before returning, including on the error paths.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Reused by each query helper, so each call overwrites the previous result set.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    Dim sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim ds As New DataSet
    ''' <summary>
    ''' Shared by SetCursorDDL, Set_DataGrid and ReadXLS; each of them replaces it with its own
    ''' query result.
    ''' </summary>
    Dim dt As New DataTable
    Dim dr As DataRow
    Private StrSql As String
    ''' <summary>
    ''' Holds the subitem texts for one ListView row; its first element becomes the item text and
    ''' the rest become subitems in column order.
    ''' </summary>
    Private AnyData() As String
    Private wItem As ListViewItem
    Private flag As String
    ''' <summary>
    ''' Receives the result of Conn.Update_Insert_Delete_Data for the most recently inserted row in
    ''' btn_save_Click.
    ''' </summary>
    Private flagupdate As Boolean = False
    Dim str_country As String

#Region "Control DropDownList"

    ''' <summary>
    ''' Appends strWhere to str_sql exactly as given, so strWhere must carry its own leading space
    ''' and keyword. It returns the "Show" column of the first result row, or "" when the query
    ''' returns no rows; with no declared return type it returns Object.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim str_ans As String = ""
        Dim strSql As String

        strSql = str_sql & strWhere

        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(strSql, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)

        If dt.Rows.Count > 0 Then

            str_ans = dt.Rows(0)("Show").ToString

        Else

        End If

        Conn.CloseConnection(SqlConn)
        Return str_ans
    End Function

    ''' <summary>
    ''' Binds the combo box directly to the query's table. Any exception closes the connection and
    ''' is swallowed, which leaves the combo box as it was.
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
    ''' Writes each row's display_name value into the combo text in turn, so the text ends up
    ''' holding the last row's value; an empty result leaves the text unchanged.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim newTable As New DataTable
            Dim row As DataRow

            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)

            newTable = sSQLrec.Tables(table_name)

            For Each row In newTable.Rows
                cb_name.Text = row(display_name).ToString

            Next

            With cb_name
                .ValueMember = display_name
            End With

            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

#End Region

#Region "Head of Tab"

    ''' <summary>
    ''' Column order here must match the AnyData array built in ReadXLS and the SubItems indexes
    ''' read in btn_save_Click: 1 lot, 2 manufacture date, 3 expiry date, 4 measurement, 5
    ''' measurement unit, 6 qty, 7 qty unit, 8 RefNo, 9 Item, 10 seqSort. The zero-width columns
    ''' hide the blank item text and the key values.
    ''' </summary>
    Private Sub HeadAllTab()

        ' Clear removes the columns as well as the items, so calling this again rebuilds the
        ' header without duplicating it.
        lst_Customer.Clear()

        With Me.lst_Customer.Columns
            .Add("", 0, HorizontalAlignment.Center)
            .Add("LOT NO", 150, HorizontalAlignment.Center)
            .Add("MANUFACTURE DATE", 150, HorizontalAlignment.Center)
            .Add("EXPIRE DATE", 150, HorizontalAlignment.Center)
            .Add("MEASUREMENT", 150, HorizontalAlignment.Center)
            .Add("MEASUREMENT UNIT", 150, HorizontalAlignment.Center)
            .Add("QTY", 150, HorizontalAlignment.Center)
            .Add("QTY UNIT", 150, HorizontalAlignment.Center)
            .Add("RefNo", 0, HorizontalAlignment.Center)
            .Add("Item", 0, HorizontalAlignment.Center)
            .Add("seqSort", 0, HorizontalAlignment.Center)
        End With

        With Me.lst_Customer
            .View = View.Details
            .GridLines = True
        End With

    End Sub

#End Region

#Region "Set_DataGrid"

    ''' <summary>
    ''' Runs the query held in StrSql and adds one list row per result record, with the product
    ''' fields as subitems. Any error closes the connection and is swallowed.
    ''' </summary>
    Private Sub Set_DataGrid()
        Try
            Dim sAmdType As String
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(StrSql, "tblCustomer", SqlConn)
            dt = sSQLrec.Tables("tblCustomer")


            lst_Customer.Items.Clear()
            If dt.Rows.Count > 0 Then
                sAmdType = "Select * from tblProduct where TaxNo = '" & dt.Rows(0)("TaxNo").ToString & "' and ProductID = '" & dt.Rows(0)("ProductID").ToString & "'"
                For Each dr In dt.Rows
                    AnyData = New String() {"", dr("TaxNo").ToString, dr("ProductID").ToString, dr("BrandName").ToString, dr("TariffCode").ToString _
                                            , dr("StatisticalCode").ToString, dr("DescTH").ToString, dr("DescEN").ToString _
                                            , dr("RestrictedGoodsCode").ToString, dr("DGDescTH").ToString, dr("DGDescEN").ToString _
                                            , dr("DGGoodsInform").ToString, dr("Characteristic").ToString, dr("OriginCN").ToString _
                                            , dr("LicenseIssue").ToString, dr("LicenseNo").ToString, dr("MakerName").ToString}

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
    ''' Opens the workbook through Excel automation and treats row 1 of the first sheet as a header
    ''' that locates the columns by name. Every later row becomes one list item, numbered on from
    ''' the highest seqSort already stored. The thread culture is switched for the duration and
    ''' restored on both the success and the failure path.
    ''' </summary>
    Private Sub ReadXLS(ByVal strPath As String)
        Dim oXL As New Excel.ApplicationClass
        Dim oWB As Excel.Workbook
        Dim oSheet As Excel.Worksheet
        Dim oRng As Excel.Range
        Dim oRng1 As Excel.Range
        ' Saved so it can be restored after the import, whether or not an exception occurs.
        Dim cultureBefore As Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim sStartDate As String
        Dim sExpiryDate As String
        Dim sMain As String
        Dim sDes As String
        Dim sLotNo As String
        Dim sBrand As String
        Dim sCode As String
        Dim sQty As String
        Dim sQtyUnit As String
        Dim sMeasurement As String
        Dim sMeasurementUnit As String

        Dim col As Excel.Range

        Dim iRow As Long
        Dim iCol As Long

        Dim xLO_NO As Integer
        Dim xMANUFACTURE_DATE As Integer
        Dim xEXPIRY_DATE As Integer
        Dim xMEASUREMENT As Integer
        Dim xMEASUREMENT_UNIT As Integer
        Dim XQTY As Integer
        Dim XQTY_UNIT As Integer

        Dim xLO_NO_V As String
        Dim xMANUFACTURE_DATE_V As String
        Dim xEXPIRY_DATE_V As String
        Dim xMEASUREMENT_V As String
        Dim xMEASUREMENT_UNIT_V As String
        Dim XQTY_V As String
        Dim XQTY_UNIT_V As String

        Dim sst As String = ""
        Dim cr As String = "H"
        Dim stf As String = ""
        Dim sCountry As String
        Dim sCountryCode As String
        Dim sGradeMarking As String
        Dim sLEIssuesName As String
        Dim sLEIssuesAddress As String
        Dim sLEInspectName As String
        Dim sLEInspectAddress As String
        Dim sLimitWeight As String
        Dim sKumc As String
        Dim sDateAddress As String
        Dim Rstf As String
        Dim Ast_Dt As String
        Dim retSN As String
        Dim Ay_BrandText As String
        Dim s2LanguageName As String

        ' In the "dd/MM/yyyy" format used below, "/" is replaced by the culture's date separator
        ' and the year comes from the culture's calendar, so en-US fixes both to a slash and
        ' Gregorian years.
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")

        Try
            lst_Customer.Items.Clear()
            'Open your excel workbook and reference the sheet you 
            'want to use
            oWB = oXL.Workbooks.Open(strPath)
            ' Excel collections are 1-based, so this is the first sheet in workbook order.
            oSheet = oWB.Worksheets(1)
            ' get row and column count on the sheet
            iRow = oSheet.UsedRange.Rows.Count
            ' The loops below walk cells from (1,1) up to these counts.
            iCol = oSheet.UsedRange.Columns.Count
            Dim sql As String = ""
            Dim flg As Boolean = False
            ' Finds the highest seqSort already saved for this reference and item so that imported
            ' rows continue the numbering; for example, with an existing maximum of 4 the first
            ' data row gets 5.
            Dim isql As String = "select max(seqSort) as maxit from tblResGoodsProductDetail where refno = '" & sReferenceNo & "' and ItemNo = " & sItem
            Dim maxit As Integer = 0
            SqlConn = Conn.OpenConnection("")
            ds = Conn.SelectDataset(isql, "tblProduct", SqlConn)
            dt = ds.Tables("tblProduct")
            If dt.Rows.Count > 0 Then
                For Each dr In dt.Rows
                    Try
                        ' When no rows match, MAX returns NULL, ToString gives "" and the
                        ' conversion to Integer throws, so the catch starts numbering from 0.
                        maxit = dr("maxit").ToString

                    Catch ex As Exception
                        maxit = 0
                    End Try

                Next
            End If
            Conn.CloseConnection(SqlConn)
            ' Row 1 is the header, so fewer than two used rows means there is no data; the user
            ' gets a message and nothing is imported.
            If iRow < 2 Then
                MsgBox("Excel File ไม่มีข้อมูลกรุณาตรวจสอบ Excel File")
            Else
                Dim ack As Boolean = False
                Dim Cn As Long
                For Cn = 1 To iRow
                    ' Each header cell is trimmed and upper-cased before matching, so "Lot No" and
                    ' "lot_no" both map to the lot column. Unrecognised headers are ignored, a
                    ' repeated header keeps the last column that matched, and an index left at 0
                    ' means the column was not found.
                    If Cn = 1 Then
                        Dim Cm As Long
                        For Cm = 1 To iCol
                            col = oSheet.Cells(Cn, Cm)
                            Dim cadd As String = col.Text
                            Select Case UCase(Trim(cadd))
                                Case "LOTNO", "LOT_NO", "LOT NO"
                                    xLO_NO = Cm
                                Case "MANUFACTUREDATE", "MANUFACTURE DATE", "MANUFACTURE_DATE"
                                    xMANUFACTURE_DATE = Cm
                                Case "EXPIRYDATE", "EXPIRY_DATE", "EXPIRY DATE", "EXPIREDATE", "EXPIRE_DATE", "EXPIRE DATE"
                                    xEXPIRY_DATE = Cm
                                Case "MEASUREMENT"
                                    xMEASUREMENT = Cm
                                Case "MEASUREMENTUNIT", "MEASUREMENT_UNIT", "MEASUREMENT UNIT"
                                    xMEASUREMENT_UNIT = Cm
                                Case "QTY"
                                    XQTY = Cm
                                Case "QTYUNIT", "QTY_UNIT", "QTY UNIT"
                                    XQTY_UNIT = Cm
                            End Select

                        Next

                    Else
                        stf = ""
                        sDes = ""
                        Ast_Dt = ""
                        sMain = ""
                        ' Incremented for every data row, including blank ones, so seqSort follows
                        ' the sheet's row order.
                        maxit = maxit + 1
                        ' A missing column gives empty text rather than an error.
                        If xLO_NO = 0 Then
                            sLotNo = ""
                        Else
                            col = oSheet.Cells(Cn, xLO_NO)
                            ' Text returns the cell as displayed, so the sheet's number and date
                            ' formatting decides the string that is read.
                            sLotNo = col.Text

                        End If
                        If xMANUFACTURE_DATE = 0 Then
                            Ast_Dt = ""
                        Else
                            col = oSheet.Cells(Cn, xMANUFACTURE_DATE)
                            Ast_Dt = col.Text

                        End If

                        If xEXPIRY_DATE = 0 Then
                            sMain = ""
                        Else
                            col = oSheet.Cells(Cn, xEXPIRY_DATE)
                            sMain = col.Text
                        End If
                        If xMEASUREMENT = 0 Then
                            sMeasurement = ""
                        Else
                            col = oSheet.Cells(Cn, xMEASUREMENT)
                            sMeasurement = col.Text
                        End If

                        If xMEASUREMENT_UNIT = 0 Then
                            sMeasurementUnit = ""
                        Else
                            col = oSheet.Cells(Cn, xMEASUREMENT_UNIT)
                            sMeasurementUnit = col.Text
                        End If

                        If XQTY = 0 Then
                            sQty = ""
                        Else
                            col = oSheet.Cells(Cn, XQTY)
                            sQty = col.Text
                        End If

                        If XQTY_UNIT = 0 Then
                            sQtyUnit = ""
                        Else
                            col = oSheet.Cells(Cn, XQTY_UNIT)
                            sQtyUnit = col.Text
                        End If

                        Dim sItemno As String = maxit.ToString

                        Dim sDate_Ay() As String
                        Dim sDate_Y As String = ""
                        Dim sDate_M As String = ""
                        Dim sDate_D As String = ""
                        ' Splits the manufacture date on "/" and pads the first two parts to two
                        ' digits, keeping the third as it is. For example, "3/7/2024" becomes
                        ' "03/07/2024". btn_save_Click later reads this string as dd/MM/yyyy. Text
                        ' with fewer than three parts, including an empty cell, falls back to
                        ' today's date.
                        sDate_Ay = Split(Ast_Dt, "/")
                        If sDate_Ay.Length >= 3 Then
                            sDate_Y = sDate_Ay(0)
                            If Len(Trim(sDate_Y)) < 2 Then
                                sDate_Y = "0" + sDate_Y
                            End If

                            sDate_M = sDate_Ay(1)
                            If Len(Trim(sDate_M)) < 2 Then
                                sDate_M = "0" + sDate_M
                            End If

                            sDate_D = sDate_Ay(2)

                            sStartDate = sDate_Y + "/" + sDate_M + "/" + sDate_D
                        Else
                            sStartDate = Today.ToString("dd/MM/yyyy")
                        End If


                        ' Same normalisation for the expiry date, with the same fallback to today.
                        sDate_Ay = Split(sMain, "/")
                        If sDate_Ay.Length >= 3 Then
                            sDate_Y = sDate_Ay(0)
                            If Len(Trim(sDate_Y)) < 2 Then
                                sDate_Y = "0" + sDate_Y
                            End If

                            sDate_M = sDate_Ay(1)
                            If Len(Trim(sDate_M)) < 2 Then
                                sDate_M = "0" + sDate_M
                            End If

                            sDate_D = sDate_Ay(2)

                            sExpiryDate = sDate_Y + "/" + sDate_M + "/" + sDate_D
                        Else
                            sExpiryDate = Today.ToString("dd/MM/yyyy")
                        End If

                        ' Element order matches the columns built in HeadAllTab; sItemno lands in
                        ' the hidden seqSort column that btn_save_Click inserts.
                        AnyData = New String() {"", sLotNo, sStartDate, sExpiryDate, sMeasurement _
                            , sMeasurementUnit, sQty, sQtyUnit, sReferenceNo, sItem, sItemno}

                        wItem = New ListViewItem(AnyData)
                        lst_Customer.Items.Add(wItem)

                        Conn.CloseConnection(SqlConn)
                    End If

                Next

            End If

            'Close the workbook and make sure the file is unlocked
            'Otherwise any attempt to delete or move it will raise an error
            oWB.Close()
            ' Releasing the workbook and application references lets the Excel process exit after
            ' Quit.
            ReleaseComObject(oWB)
            oWB = Nothing
            oXL.Quit()
            ReleaseComObject(oXL)

            ' Restores the caller's culture once the import has finished.
            System.Threading.Thread.CurrentThread.CurrentCulture = cultureBefore

        Catch ex As Exception
            ' Failure path: reports the error, closes both connections, closes the workbook only
            ' if it was opened, quits Excel and restores the culture, so the worksheet rows read
            ' so far remain in the list.
            MsgBox(ex.Message)
            Conn.CloseConnection(SqlPaperConn)
            Conn.CloseConnection(SqlConn)
            If oWB IsNot Nothing Then
                oWB.Close()
            End If
            ' If Open failed, oWB is Nothing; the resulting exception is swallowed inside
            ' ReleaseComObject.
            ReleaseComObject(oWB)
            oWB = Nothing
            oXL.Quit()
            ReleaseComObject(oXL)

            System.Threading.Thread.CurrentThread.CurrentCulture = cultureBefore

        End Try
    End Sub

    ''' <summary>
    ''' Calls Marshal.ReleaseComObject until the reference count reaches 0, then clears the caller's
    ''' variable through ByRef. Any exception, such as one caused by a Nothing reference, is
    ''' ignored.
    ''' </summary>
    Private Sub ReleaseComObject(ByRef Reference As Object)
        Try
            Do While System.Runtime.InteropServices.Marshal.ReleaseComObject(Reference) > 0
            Loop
        Catch
        Finally
            Reference = Nothing
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Only the column layout is prepared on load; rows appear after btn_list_Click reads a file.
    ''' </summary>
    Private Sub Master_Customer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lst_Customer.Items.Clear()
        Call HeadAllTab()

    End Sub

    ''' <summary>
    ''' Inserts one row per list item, each in its own open-insert-close cycle. Rows inserted before
    ''' a failure stay in the table, the loop stops at the first bad row, and the form closes in
    ''' both cases.
    ''' </summary>
    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click
        Dim strSql As String = "select * from tblProduct"
        Dim str_Itemno As String = ""
        Dim StrIns As String
        Dim sLotNo As String
        Dim sstart As String
        Dim sAstart As String
        Dim sExpiry As String
        Dim sMeasurement As String
        Dim sMeasurementUnit As String
        Dim sQty As String
        Dim sQtyUnit As String
        Dim i As Integer = 0

        Try
            For i = 0 To lst_Customer.Items.Count - 1

                sLotNo = lst_Customer.Items(i).SubItems(1).Text
                ' Mid reorders a dd/MM/yyyy string into yyyyMMdd: "03/07/2024" gives "2024" & "07"
                ' & "03" = "20240703". The same slicing applies to the expiry date on the next
                ' line.
                sstart = Mid(lst_Customer.Items(i).SubItems(2).Text, 7, 4) & Mid(lst_Customer.Items(i).SubItems(2).Text, 4, 2) & Mid(lst_Customer.Items(i).SubItems(2).Text, 1, 2)
                sAstart = Mid(lst_Customer.Items(i).SubItems(3).Text, 7, 4) & Mid(lst_Customer.Items(i).SubItems(3).Text, 4, 2) & Mid(lst_Customer.Items(i).SubItems(3).Text, 1, 2)
                sMeasurement = lst_Customer.Items(i).SubItems(4).Text
                sMeasurementUnit = lst_Customer.Items(i).SubItems(5).Text
                sQty = lst_Customer.Items(i).SubItems(6).Text
                sQtyUnit = lst_Customer.Items(i).SubItems(7).Text
                ' seqSort comes from the hidden column and goes into the statement unquoted as a
                ' number.
                str_Itemno = lst_Customer.Items(i).SubItems(10).Text

                SqlConn = Conn.OpenConnection("")
                ' Empty measurement and quantity are stored as 0 rather than rejected.
                If sMeasurement = "" Then
                    sMeasurement = "0"
                End If

                If sQty = "" Then
                    sQty = "0"
                End If

                ' Thousands separators are stripped before the check and again in the statement,
                ' so "1,250" is stored as 1250. Non-numeric text throws, and the catch below
                ' reports the row.
                If Not IsNumeric(Replace(sMeasurement, ",", "")) OrElse Not IsNumeric(Replace(sQty, ",", "")) Then
                    Throw New FormatException()
                End If

                StrIns = "Insert INTO tblResGoodsProductDetail(RefNo,ItemNo,LotNo,ManufactureDate,ExpiryDate,Measurement,MeasurementUnit,Qty,QtyUnit,seqSort)values"
                ' Single quotes in the text values are doubled so they stay inside the SQL
                ' literals; sItem goes in unquoted as the numeric ItemNo.
                StrIns = StrIns & "('" & sReferenceNo & "'," & sItem & ",'" & Replace(sLotNo, "'", "''") & "','" & Replace(sstart, "'", "''") & "','" & Replace(sAstart, "'", "''") & "',"
                StrIns = StrIns & Replace(sMeasurement, ",", "") & ",'" & Replace(sMeasurementUnit, "'", "''") & "'," & Replace(sQty, ",", "") & ",'" & Replace(sQtyUnit, "'", "''") & "'," & str_Itemno & ")"

                flagupdate = Conn.Update_Insert_Delete_Data(StrIns, SqlConn)
                Conn.CloseConnection(SqlConn)
            Next
            MsgBox("Import Product Detail Completed")
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            ' i is the zero-based list index of the row that failed, and every row before it has
            ' already been inserted.
            MsgBox("Import Product Detail Failed ตั้งแต่ บรรทัดที่ " & i.ToString)
        End Try
        ' Runs after both the success and the failure message, so a failed save closes the form.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Requires a chosen path before reading; the message tells the user to choose an Excel file
    ''' first.
    ''' </summary>
    Private Sub btn_list_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_list.Click
        If txPathSource.Text = "" Then
            MsgBox("ยังไม่ได้เลือก Excel File สำหรับ Import Data กรุณาเลือกก่อน")
        Else
            Call ReadXLS(txPathSource.Text)
        End If
    End Sub

    ''' <summary>
    ''' Clears the shared sEntryToCus and sFlagshp flags before closing.
    ''' </summary>
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        sEntryToCus = False
        sFlagshp = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' When opened from the customer entry flow (sEntryToCus set), clears the flags and closes.
    ''' Otherwise it opens mainscreen as an MDI child of MainMenu first; an error from showing that
    ''' form is displayed, and the form closes either way.
    ''' </summary>
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        If sEntryToCus = True Then
            sEntryToCus = False
            sFlagshp = False
            Me.Close()
        Else
            Dim MultiForm As New mainscreen
            Try
                MultiForm.MdiParent = My.Forms.MainMenu
                MultiForm.Show()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            Me.Close()
        End If
    End Sub


#Region "Control DropDownList"

    ''' <summary>
    ''' Keys.ShiftKey (16) is tested first because it is below Keys.Space (32). Control keys such as
    ''' Back, Tab, Enter and Escape close the list, and any other key opens it if it is closed.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        With cbo
            If e.KeyCode = Keys.ShiftKey Then ' Shift, held for a capital, leaves the list as it is
            ElseIf e.KeyCode < Keys.Space Then
                .DroppedDown = False
            ElseIf .DroppedDown = False Then
                .DroppedDown = True
            End If
        End With
    End Function

#End Region

    ''' <summary>
    ''' Left-pads str_running with zeros to lens characters, for example ("42", 5) gives "00042".
    ''' Input longer than lens makes Space receive a negative count, which throws an
    ''' ArgumentException.
    ''' </summary>
    Private Function FullZeroRunning(ByVal str_running As String, ByVal lens As Integer) As String

        Dim str_Run As String = ""
        Dim lens_run As Integer

        lens_run = Len(str_running)
        str_Run = Space(lens - lens_run).Replace(" ", "0") & str_running

        FullZeroRunning = str_Run

    End Function

    ''' <summary>
    ''' Any file type can be chosen; the selected path only fills txPathSource, and reading happens
    ''' when btn_list is clicked. RestoreDirectory puts the process's current directory back after
    ''' the dialog closes.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'Find the Path of your .xls file
        OPFile.InitialDirectory = System.Environment.CurrentDirectory
        OPFile.Title = "Open File"
        OPFile.Filter = "All files (*.*)|*.*"
        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True
        OPFile.FileName = ""
        If OPFile.ShowDialog = Windows.Forms.DialogResult.OK Then

            txPathSource.Text = OPFile.FileName

        End If

    End Sub

End Class
