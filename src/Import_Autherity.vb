' Windows form that reads authority license rows from the first worksheet of an Excel workbook
' into a list view, then writes them to tblAuthority. Button1 puts the chosen file path into
' txPathSource, btn_list passes that path to ReadXLS, and btn_save walks the list rows. ReadXLS
' looks up each row's license issue code in tblGOVTax to fill the Gov Code column. The form Load
' event must run HeadAllTab first, because ReadXLS and btn_save use the same fixed sub-item
' positions. The class-level fields dt, ds, sSQLrec, dr, AnyData and wItem are scratch state that
' each method overwrites.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Public Class Import_Autherity
#Region "Variable Start"
    ''' <summary>
    ''' Every method opens its own connection through OpenConnection("") and closes it with
    ''' CloseConnection before it returns.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' These fields are shared working storage, not per-call state. For example, SetCursorDDL,
    ''' Set_DataGrid and ReadXLS all reassign dt.
    ''' </summary>
    Dim sSQLrec, cSQLrec As New DataSet
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim ds As New DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    Dim StrSql As String
    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim flag As String
    Dim flagupdate As Boolean = False
    Dim str_country As String
#End Region

    ''' <summary>
    ''' strWhere is appended straight after str_sql, so it must supply its own leading space and
    ''' keyword. The result is the "Show" column of the first returned row, or "" when no rows come
    ''' back.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim value As String = ""
        Dim strSqlQuery As String = str_sql & strWhere
        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(strSqlQuery, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)
        If dt.Rows.Count > 0 Then
            value = dt.Rows(0).Item("Show").ToString
        Else
        End If
        Conn.CloseConnection(SqlConn)
        Return value
    End Function
    ''' <summary>
    ''' Binds the combo box to the whole fetched table. Any error is swallowed after the connection
    ''' is closed, which leaves the combo box as it was.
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
    ''' The loop assigns Text once per row, so the box ends up showing the last row's value. With no
    ''' rows, Text keeps whatever it held before.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim sSQLrec2 As New DataTable
            Dim dr As DataRow
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            sSQLrec2 = sSQLrec.Tables(table_name)
            For Each dr In sSQLrec2.Rows
                cb_name.Text = dr(display_name).ToString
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
    ''' Column 0 has zero width and holds a blank, so the visible data sits at sub-items 1 to 4.
    ''' These are the same positions that ReadXLS fills and btn_save reads.
    ''' </summary>
    Private Sub HeadAllTab()
        lst_Customer.Clear()
        With lst_Customer

            .Columns.Add("", 0, HorizontalAlignment.Center)
            .Columns.Add("Gov Code", 100, HorizontalAlignment.Center)
            .Columns.Add("Company Tax No", 150, HorizontalAlignment.Center)
            .Columns.Add("License Issue", 150, HorizontalAlignment.Center)
            .Columns.Add("License No", 200, HorizontalAlignment.Center)

            .View = View.Details
            .GridLines = True
        End With
    End Sub
    ''' <summary>
    ''' Runs whatever query is currently in the StrSql field, so StrSql must be set before this is
    ''' called.
    ''' </summary>
    Private Sub Set_DataGrid()
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(StrSql, "tblCustomer", SqlConn)
            dt = sSQLrec.Tables("tblCustomer")
            lst_Customer.Items.Clear()
            If dt.Rows.Count > 0 Then
                Dim strqueryproduct As String
                strqueryproduct = "Select * from tblProduct where TaxNo = '" & dt.Rows(0).Item("TaxNo").ToString & _
                    "' and ProductID = '" & dt.Rows(0).Item("ProductID").ToString & "'"

                For Each dr In dt.Rows
                    ' Only the first five of these seventeen values fall under the columns that
                    ' HeadAllTab creates; the rest are stored as extra sub-items.
                    AnyData = New String() {"", dr("TaxNo").ToString, dr("ProductID").ToString, dr("BrandName").ToString, _
                                        dr("TariffCode").ToString, dr("StatisticalCode").ToString, dr("DescTH").ToString, dr("DescEN").ToString, _
                                        dr("RestrictedGoodsCode").ToString, dr("DGDescTH").ToString, dr("DGDescEN").ToString, dr("DGGoodsInform").ToString, _
                                        dr("Characteristic").ToString, dr("OriginCN").ToString, dr("LicenseIssue").ToString, dr("LicenseNo").ToString, dr("MakerName").ToString}

                    wItem = New ListViewItem(AnyData)
                    lst_Customer.Items.Add(wItem)
                Next
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub
    ''' <summary>
    ''' Starts a separate Excel instance and sets the thread culture to en-US while reading, so cell
    ''' Text is formatted the same way on every machine. The saved culture is restored on both the
    ''' success path and the error path.
    ''' </summary>
    Private Sub ReadXLS(ByVal strPath As String)

        Dim strRunFileNo As String = ""
        Dim str_namewebexists As String = ""
        Dim colCompanyTaxNo, colLicenseIssue, colLicenseNo As Integer
        Dim str_licenseissue, str_licenseno As String

        Dim xOpen As New Excel.Application
        Dim str_itemwebname As String = ""
        Dim exUsedRange As Excel.Range
        Dim oSheet As Excel.Worksheet
        Dim oBook As Excel.Workbook
        Dim str_taxno As String
        Dim cInvTypeSend As String = "H"

        Dim objCI As System.Globalization.CultureInfo
        Dim strvalue As String = ""
        objCI = System.Threading.Thread.CurrentThread.CurrentCulture
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")

        Try
            oBook = xOpen.Workbooks.Open(strPath)
            ' Only the first worksheet is read.
            oSheet = oBook.Worksheets(1)
            ' UsedRange can start below row 1 or to the right of column A. These values are the
            ' last used row and column as plain sheet coordinates.
            Dim row As Long = oSheet.UsedRange.Row + oSheet.UsedRange.Rows.Count - 1
            Dim col As Long = oSheet.UsedRange.Column + oSheet.UsedRange.Columns.Count - 1
            Dim strnamefromdisplay As String = ""
            Dim strChkcondition As Boolean = False

            ' With a used range starting at row 3 with 10 rows, the last row is 3 + 10 - 1 = 12.
            ' Row 3 is treated as the header and rows 4 to 12 as data.
            For i As Long = oSheet.UsedRange.Row To row
                ' The first used row is the header. Each field's column is found by its header text, trimmed
                ' and case-insensitive, in three accepted spellings. A missing header leaves its
                ' index at 0, and that field then reads as empty on every row.
                If i = oSheet.UsedRange.Row Then
                    For j As Long = 1 To col
                        exUsedRange = oSheet.Cells(i, j)
                        strnamefromdisplay = exUsedRange.Text
                        Select Case UCase(Trim(strnamefromdisplay))
                            ' If a header spelling appears in more than one column, the column
                            ' found last wins, because the scan runs left to right.
                            Case "COMPANY TAX NO", "COMPANY_TAX_NO", "COMPANYTAXNO"
                                colCompanyTaxNo = j
                            Case "LICENSE ISSUE", "LICENSE_ISSUE", "LICENSEISSUE"
                                colLicenseIssue = j
                            Case "LICENSE NO", "LICENSE_NO", "LICENSENO"
                                colLicenseNo = j
                        End Select
                    Next
                Else

                    If colCompanyTaxNo = 0 Then
                        str_taxno = ""
                    Else
                        exUsedRange = oSheet.Cells(i, colCompanyTaxNo)
                        str_taxno = Trim(exUsedRange.Text)
                    End If

                    If colLicenseIssue = 0 Then
                        str_licenseissue = ""
                    Else
                        exUsedRange = oSheet.Cells(i, colLicenseIssue)
                        str_licenseissue = Trim(exUsedRange.Text)
                    End If

                    If colLicenseNo = 0 Then
                        str_licenseno = ""
                    Else
                        exUsedRange = oSheet.Cells(i, colLicenseNo)
                        str_licenseno = Trim(exUsedRange.Text)
                    End If

                    ' A 12-character issue code gets a leading zero, so "123456789012" becomes
                    ' "0123456789012" before the lookup and display. Codes of any other length are
                    ' used as read.
                    If Len(Trim(str_licenseissue)) = 12 Then
                        str_licenseissue = "0" & str_licenseissue
                    End If

                    ' Resetting the value for each row means a failed tblGOVTax lookup leaves Gov
                    ' Code blank instead of repeating the previous row's name.
                    strvalue = ""
                    Dim strChkTax As String = "select * from tblGOVTax where TaxID = '" & Replace(Trim(str_licenseissue), "'", "''") & "' "
                    ' A connection is opened and closed for every data row, including rows that
                    ' are skipped below.
                    SqlConn = Conn.OpenConnection("")
                    ds = Conn.SelectDataset(strChkTax, "tblGOVTax", SqlConn)
                    dt = ds.Tables("tblGOVTax")
                    If dt.Rows.Count > 0 Then
                        strvalue = dt.Rows(0).Item("SName").ToString
                    End If
                    Conn.CloseConnection(SqlConn)

                    ' Rows with an empty tax number are dropped. Rows with blank license fields
                    ' are still added.
                    If str_taxno = "" Then
                    Else
                        ' The order here is hidden blank, Gov Code, tax number, license issue,
                        ' license number, matching the columns built by HeadAllTab.
                        AnyData = New String() {"", strvalue, str_taxno, str_licenseissue, str_licenseno}
                        wItem = New ListViewItem(AnyData)
                        lst_Customer.Items.Add(wItem)
                    End If

                End If
            Next
            oBook.Close()
            ' The workbook's COM reference is released before this Excel instance quits.
            ReleaseComObject(exUsedRange)
            ' Sheet, then workbook, are released, then Excel quits, and only after that is the
            ' application object itself released.
            ReleaseComObject(oSheet)
            ReleaseComObject(oBook)
            oBook = Nothing
            xOpen.Quit()
            ReleaseComObject(xOpen)
            System.Threading.Thread.CurrentThread.CurrentCulture = objCI

        Catch ex As Exception
            ' The culture is restored first, so the error message and everything after it run
            ' under the user's own culture again.
            System.Threading.Thread.CurrentThread.CurrentCulture = objCI
            Conn.CloseConnection(SqlPaperConn)
            Conn.CloseConnection(SqlConn)
            Try
                ' Close(False) discards any changes to the workbook. It sits in its own Try so
                ' that a failing close still lets the release and Quit steps run.
                If Not oBook Is Nothing Then oBook.Close(False)
            Catch
            End Try
            ReleaseComObject(exUsedRange)
            ReleaseComObject(oSheet)
            ReleaseComObject(oBook)
            xOpen.Quit()
            ReleaseComObject(xOpen)
            MsgBox("Read Excel File Failed : " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Calls Marshal.ReleaseComObject until the runtime reference count reaches zero. Errors are
    ''' ignored, for example a Nothing reference raising ArgumentNullException. Because the
    ''' parameter is ByRef, the caller's variable is set to Nothing in every case.
    ''' </summary>
    Private Sub ReleaseComObject(ByRef Reference As Object)
        Try
            While System.Runtime.InteropServices.Marshal.ReleaseComObject(Reference) > 0
            End While
        Catch
        Finally
            Reference = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The columns must exist before ReadXLS adds any rows.
    ''' </summary>
    Private Sub Master_Customer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Me.HeadAllTab()
    End Sub
    ''' <summary>
    ''' For each list row, rows in tblAuthority with the same LicenseIssue and LicenseNo are deleted
    ''' and the list row is inserted again. When SelectData returns 0, only the insert runs. If two
    ''' list rows share one pair, the first is inserted, then the second deletes it and inserts its
    ''' own values, so the later row wins.
    ''' </summary>
    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click
        Dim strQuery As String = "select * from tblAuthority"
        Dim str1 As String
        Dim intcompany As Integer
        Dim counter As Integer
        Dim str_gov_code, str_tax_code, str_license_no, str_issue_code As String

        Try
            For counter = 0 To lst_Customer.Items.Count() - 1
                str_gov_code = lst_Customer.Items(counter).SubItems(1).Text
                str_tax_code = lst_Customer.Items(counter).SubItems(2).Text
                str_issue_code = lst_Customer.Items(counter).SubItems(3).Text
                str_license_no = lst_Customer.Items(counter).SubItems(4).Text

                strQuery = "select * from tblAuthority where LicenseIssue = '" & _
                   Replace(str_issue_code, "'", "''") & "' and LicenseNo = '" & Replace(str_license_no, "'", "''") & "'"

                ' Each list row gets its own connection and its own separate statements. An
                ' exception stops the loop, but rows already written stay in the table.
                SqlConn = Conn.OpenConnection("")
                intcompany = Conn.SelectData(strQuery, "tblCustomer_cnt", SqlConn)
                If intcompany = 0 Then


                    str1 = "Insert INTO tblAuthority(GOVCode,TaxNo,LicenseIssue,LicenseNo)values('" & _
                        Replace(Trim(str_gov_code), "'", "''") & "','" & _
                        Replace(Trim(str_tax_code), "'", "''") & "','" & _
                        Replace(Trim(str_issue_code), "'", "''") & "','" & _
                        Replace(Trim(str_license_no), "'", "''") & "')"

                    flagupdate = Conn.Update_Insert_Delete_Data(str1, SqlConn)
                Else

                    str1 = "Delete from tblAuthority where LicenseIssue = '" & _
                     Replace(str_issue_code, "'", "''") & "' and LicenseNo = '" & Replace(str_license_no, "'", "''") & "'"
                    flagupdate = Conn.Update_Insert_Delete_Data(str1, SqlConn)

                    str1 = "Insert INTO tblAuthority(GOVCode,TaxNo,LicenseIssue,LicenseNo)values('" & _
                        Replace(Trim(str_gov_code), "'", "''") & "','" & _
                        Replace(Trim(str_tax_code), "'", "''") & "','" & _
                        Replace(Trim(str_issue_code), "'", "''") & "','" & _
                        Replace(Trim(str_license_no), "'", "''") & "')"

                    flagupdate = Conn.Update_Insert_Delete_Data(str1, SqlConn)
                End If

                Conn.CloseConnection(SqlConn)

            Next
            MsgBox("Import Master Autherity Completed")

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MsgBox("Import Master Autherity Failed")
        End Try
        ' The form closes whether the import succeeded or failed.
        Me.Close()
    End Sub

    Private Sub btn_list_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_list.Click
        ' When no path has been chosen, a message is shown and nothing is read.
        If txPathSource.Text = "" Then
            MsgBox("ยังไม่ได้เลือก Excel File สำหรับ Import Data กรุณาเลือกก่อน")
        Else
            Call ReadXLS(txPathSource.Text)
        End If
    End Sub
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        ' Both flags are cleared before closing, which is the same thing btn_close does when
        ' sEntryToCus is True.
        sEntryToCus = False
        sFlagshp = False
        Me.Close()
    End Sub
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        If sEntryToCus = True Then
            sEntryToCus = False
            sFlagshp = False
            Me.Close()
        Else
            ' When sEntryToCus is not True, mainscreen is opened as an MDI child of MainMenu
            ' before this form closes. Any error from showing it is displayed, and the form closes
            ' anyway.
            Dim B2 As New mainscreen
            Try
                B2.MdiParent = MainMenu
                B2.Show()
            Catch ex As System.Exception
                MessageBox.Show(ex.Message)
            End Try
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Key codes at or above Space open the drop-down, for example letters and arrows. Lower codes
    ''' such as Back (8), Tab (9), Enter (13) and Escape (27) close it. ShiftKey is 16, which is
    ''' below Space, so without the first branch pressing Shift would close the list.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        With cbo
            If e.KeyCode = Keys.ShiftKey Then ' Shift, held for a capital, leaves the list as it is
            ElseIf e.KeyCode >= Keys.Space Then
                If Not .DroppedDown Then
                    .DroppedDown = True
                End If
            Else
                .DroppedDown = False
            End If
        End With
    End Function
    ''' <summary>
    ''' Left-pads with zeros to the requested length, so ("42", 5) becomes "000" + "42" = "00042".
    ''' An input already at that length is returned unchanged. A longer input makes the Space count
    ''' negative, and Space raises an error.
    ''' </summary>
    Private Function FullZeroRunning(ByVal str_running As String, ByVal lens As Integer) As String
        Dim strvrunning As String = ""
        Dim intlen As Integer = Len(str_running)
        strvrunning = Space(lens - intlen).Replace(" ", "0") + str_running
        Return strvrunning
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The dialog starts in the process's current directory and accepts any file type.
        ' RestoreDirectory sets the current directory back afterward, and cancelling leaves the
        ' path box unchanged.
        OPFile.InitialDirectory = System.Environment.CurrentDirectory
        OPFile.Title = "Open File"
        OPFile.Filter = "All files (*.*)|*.*"
        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True
        OPFile.FileName = ""

        If OPFile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Me.txPathSource.Text = OPFile.FileName
        End If
    End Sub
End Class
