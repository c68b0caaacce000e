' Loads product master records from the first worksheet of an Excel workbook into a list view,
' then writes each listed row to tblProduct. Form load builds the list columns; Button1 picks a
' path, btn_list hands it to ReadXLS, which maps row-1 header names to column indexes and adds one
' list item per data row that has a product ID. btn_save reads the sub-items back by fixed
' position, so the column order in HeadAllTab, in ReadXLS's value array and in the save loop must
' stay aligned. For each listed row the save counts rows with the same ProductID and TaxNo,
' deletes them if any exist, then inserts the row, opening and closing the shared connection once
' per row.
Imports System.Data.SqlClient

Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices

Public Class Import_Product
    ''' <summary>
    ''' Helper built from StrConn; every database method here opens SqlConn through it and hands the
    ''' same connection back to CloseConnection.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Overwritten by each query helper (SetCursorDDL, Set_Dropdown, Set_Dropdown2, Set_DataGrid),
    ''' so its contents hold only until the next query runs.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    Dim sSQLda As New SqlDataAdapter

    Dim changes As DataSet
    Dim ds As New DataSet
    ''' <summary>
    ''' Class-level table reassigned by SetCursorDDL and Set_DataGrid; Set_Dropdown2 declares its
    ''' own local dt and leaves this one alone.
    ''' </summary>
    Dim dt As New DataTable
    Dim dr As DataRow

    Dim StrSql As String
    ''' <summary>
    ''' Buffer for one list item's texts; a new array is built for every row, so items never share
    ''' an array.
    ''' </summary>
    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim flag As String
    ''' <summary>
    ''' Set from each ExecuteProductCommand result during save; that function returns True or
    ''' throws, so after a save command completes this is True.
    ''' </summary>
    Dim flagupdate As Boolean = False

    Dim str_country As String

    ''' <summary>
    ''' Appends strWhere to str_sql as plain text, runs the query and returns the "Show" column of
    ''' the first row, or "" when no row comes back. The query must return a column named Show.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim DDLValue As String = ""
        Dim q = str_sql + strWhere
        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(q, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)
        If dt.Rows.Count > 0 Then
            DDLValue = dt.Rows.Item(0).Item("Show").ToString

        Else

        End If
        Conn.CloseConnection(SqlConn)
        Return DDLValue
    End Function

    ''' <summary>
    ''' Binds the combo box to the whole result table, showing display_name and using value_name as
    ''' the value. Any error is swallowed after closing the connection, which leaves the combo
    ''' unbound.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As System.Windows.Forms.ComboBox, ByVal display_name As String, ByVal value_name As String)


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
    ''' Sets the combo's Text once per result row, so the combo ends up showing the last row's
    ''' value; an empty result leaves Text as it was. ValueMember is then set to the same column
    ''' name.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As System.Windows.Forms.ComboBox, ByVal display_name As String)

        Try
            Dim dr As DataRow
            Dim dt As New DataTable
            'Get Data Call Function
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            'Load Data to table
            dt = sSQLrec.Tables(table_name)
            'showdata
            For Each dr In dt.Rows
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
    ''' Clear removes both columns and items, so this resets the list completely. The 20 columns are
    ''' indexed 0 to 19; btn_save reads sub-items 1 to 19 by these positions.
    ''' </summary>
    Private Sub HeadAllTab()
        lst_Customer.Clear()
        With lst_Customer
            'Define Column Header
            .Columns.Add("", 0, HorizontalAlignment.Center)
            .Columns.Add("TaxNo", 150, HorizontalAlignment.Center)
            .Columns.Add("ProductID", 150, HorizontalAlignment.Center)
            .Columns.Add("BrandName", 100, HorizontalAlignment.Center)
            .Columns.Add("TariffCode", 150, HorizontalAlignment.Center)
            .Columns.Add("StatisticalCode", 100, HorizontalAlignment.Center)
            .Columns.Add("DescTH", 200, HorizontalAlignment.Center)
            .Columns.Add("DescEN", 200, HorizontalAlignment.Center)
            ' Columns of width 0 are hidden but still hold their values, and btn_save writes them
            ' to the table.
            .Columns.Add("RestrictedGoodsCode", 0, HorizontalAlignment.Center)
            .Columns.Add("DGDescTH", 0, HorizontalAlignment.Center)
            .Columns.Add("DGDescEN", 0, HorizontalAlignment.Center)
            .Columns.Add("DGGoodsInform", 0, HorizontalAlignment.Center)
            .Columns.Add("Characteristic", 0, HorizontalAlignment.Center)
            .Columns.Add("OriginCN", 0, HorizontalAlignment.Center)
            .Columns.Add("LicenseIssue", 0, HorizontalAlignment.Center)
            .Columns.Add("LicenseNo", 0, HorizontalAlignment.Center)
            .Columns.Add("MakerName", 0, HorizontalAlignment.Center)

            ' Positions 17 to 19 hold the sequence, permit number and receive number; ReadXLS
            ' fills them and btn_save reads them as SubItems 17, 18 and 19.
            .Columns.Add("Seq", 80, HorizontalAlignment.Center)
            .Columns.Add("เลขใบสำคัญ", 120, HorizontalAlignment.Center)
            .Columns.Add("เลขรับ", 120, HorizontalAlignment.Center)

            .View = View.Details
            .GridLines = True
        End With
    End Sub

    ''' <summary>
    ''' Runs the class field StrSql, which must be set before the call, and fills the list with one
    ''' item per result row. Each item gets 17 texts, from the blank column through MakerName. The
    ''' list is cleared even when the query returns nothing; on error the connection is closed and
    ''' the list keeps whatever was added.
    ''' </summary>
    Private Sub Set_DataGrid()
        Dim StrSqlChk As String
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(StrSql, "tblCustomer", SqlConn)
            dt = sSQLrec.Tables("tblCustomer")
            lst_Customer.Items.Clear()
            If dt.Rows.Count > 0 Then
                StrSqlChk = "Select * from tblProduct where TaxNo = '" & dt.Rows(0).Item("TaxNo").ToString & "' and ProductID = '" & dt.Rows(0).Item("ProductID").ToString & "'"
                For Each dr In dt.Rows
                    AnyData = New String() {"", dr("TaxNo").ToString, dr("ProductID").ToString, dr("BrandName").ToString, _
                                            dr("TariffCode").ToString, _
                                            dr("StatisticalCode").ToString, dr("DescTH").ToString, dr("DescEN").ToString, _
                                            dr("RestrictedGoodsCode").ToString, dr("DGDescTH").ToString, dr("DGDescEN").ToString, _
                                            dr("DGGoodsInform").ToString, _
                                            dr("Characteristic").ToString, dr("OriginCN").ToString, dr("LicenseIssue").ToString, _
                                            dr("LicenseNo").ToString, dr("MakerName").ToString}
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
    ''' Opens the workbook at strPath, reads headers from row 1 of the first sheet and appends one
    ''' list item per later row. Items are added to whatever the list already holds.
    ''' </summary>
    Private Sub ReadXLS(ByVal strPath As String)

        ' ข้อ 11 – 7 
        Dim colIndex_TaxNo As Integer
        ' Every column index starts at 0 and stays 0 when its header is not found in row 1;
        ' worksheet columns start at 1, so 0 means missing and that field is read as "" for every
        ' row.
        Dim colIndex_ProductId As Integer
        Dim colIndex_BrandName As Integer
        Dim colIndex_TariffCode As Integer
        Dim colIndex_StatisticalCode As Integer
        Dim colIndex_DescTH As Integer
        Dim colIndex_DescEN As Integer
        Dim colIndex_RestrictedGoodsCode As Integer
        Dim colIndex_DGDescTH As Integer
        Dim colIndex_DGDescEN As Integer
        Dim colIndex_DGGoodsInform As Integer
        Dim colIndex_Characteristic As Integer
        Dim colIndex_OriginCN As Integer
        Dim colIndex_LicenseIssue As Integer
        Dim colIndex_LicenseNo As Integer
        Dim colIndex_MakerName As Integer

        Dim colIndex_Seq As Integer
        Dim colIndex_PermitNo As Integer
        Dim colIndex_RecvNo As Integer

        Dim str_Seq As String


        Dim headColumn As String

        Dim Pos As Integer
        Dim i As Integer

        Dim strTaxNo As String
        Dim strProductID As String
        Dim strBrandName As String
        Dim strTariffCode As String
        Dim strStatisticalCode As String
        Dim strDescTH As String
        Dim strDescEN As String
        Dim strRestrictedGoodsCode As String
        Dim strDGDescTH As String
        Dim strDGDescEN As String
        Dim strDGGoodsInform As String
        Dim strCharacteristic As String
        Dim strLicenseIssue As String
        Dim strLicenseNo As String
        Dim strMakerName As String

        Dim strSeq As String
        Dim strPermitNo As String
        Dim strRecvNo As String

        Dim temp_strTariffCode As String = ""
        Dim oExcel As Excel.Application
        Dim oBooks As Excel.Workbook
        Dim oSheet As Excel.Worksheet
        Dim oRange1 As Excel.Range
        Dim oRange2 As Excel.Range
        Dim oRange3 As Excel.Range
        Dim oRange4 As Excel.Range
        Dim oRange5 As Excel.Range
        Dim oRange6 As Excel.Range
        Dim oRange7 As Excel.Range
        Dim oRange8 As Excel.Range

        Dim oRange9 As Excel.Range
        Dim oRange10 As Excel.Range
        Dim oRange11 As Excel.Range
        Dim oRange12 As Excel.Range
        Dim oRange13 As Excel.Range
        Dim oRange14 As Excel.Range
        Dim oRange15 As Excel.Range
        Dim oRange16 As Excel.Range
        Dim oRange17 As Excel.Range

        Dim oRange18 As Excel.Range
        Dim oRange19 As Excel.Range
        Dim oRange20 As Excel.Range
        Dim temp_str_country As String
        Dim str_ddl As String = ""

        ' The Excel instance is created before the Try, so a failure here is not caught and goes
        ' straight to the caller.
        oExcel = New Excel.Application
        strCharacteristic = ""
        headColumn = "H"
        str_Seq = ""
        ' The thread's culture is saved and set to en-US for the whole read; both the success path
        ' and the Catch put the saved culture back.
        Dim myCI As System.Globalization.CultureInfo = _
            System.Threading.Thread.CurrentThread.CurrentCulture
        System.Threading.Thread.CurrentThread.CurrentCulture = _
            New System.Globalization.CultureInfo("en-US")

        Try

            '/// Open Excel File.///
            oBooks = oExcel.Workbooks.Open(strPath)
            ' Takes the first worksheet by position, whatever its name.
            oSheet = oBooks.Worksheets(1)

            ' UsedRange counts are used as the last row and column numbers, and the loops run from
            ' 1 up to these counts.
            Dim lastRow As Long = (oSheet.UsedRange.Rows.Count)
            Dim lastColumn As Long = (oSheet.UsedRange.Columns.Count)
            Dim str_Product As String = ""
            Dim foundHead As Boolean = False


            Dim rowIndex As Long
            Dim colIndex As Long
            For rowIndex = 1 To lastRow ' Start Row

                ' Row 1 is read only as headers; every later row is read as a product.
                If rowIndex = 1 Then

                    For colIndex = 1 To lastColumn

                        oRange1 = oSheet.Cells(rowIndex, colIndex)
                        ' Text returns what the cell displays, not its stored value.
                        str_Seq = oRange1.Text
                        ' Headers are trimmed and upper-cased before matching, so " productId "
                        ' becomes "PRODUCTID" and matches. Headers not listed are ignored; if a
                        ' header appears twice, the column further right wins.
                        Select Case UCase(Trim(str_Seq))
                            Case "TAXNO" 'M1 TaxNo 
                                colIndex_TaxNo = colIndex
                            Case "PRODUCT_ID", "PRODUCTID" 'M2 ProductID
                                colIndex_ProductId = colIndex
                            Case "BRANDNAME" 'M3 BrandName
                                colIndex_BrandName = colIndex
                            Case "TARIFFCODE" 'M4 TariffCode
                                colIndex_TariffCode = colIndex
                            Case "STATISTICALCODE" 'M5 StatisticalCode
                                colIndex_StatisticalCode = colIndex
                            Case "DESCTH" 'M6 DescTH
                                colIndex_DescTH = colIndex
                            Case "DESCEN" 'M7 DescEN
                                colIndex_DescEN = colIndex
                            Case "RESTRICTEDGOODSCODE" 'M8 RestrictedGoodsCode
                                colIndex_RestrictedGoodsCode = colIndex
                            Case "DGDESCTH" 'M9 DGDescTH
                                colIndex_DGDescTH = colIndex
                            Case "DGDESCEN" 'M10 DGDescEN
                                colIndex_DGDescEN = colIndex
                            Case "DGGOODSINFORM" 'M11 DGGoodsInform
                                colIndex_DGGoodsInform = colIndex
                            Case "CHARACTERISTIC" 'M12 Characteristic
                                colIndex_Characteristic = colIndex
                            Case "ORIGINCN" 'M13 OriginCN
                                colIndex_OriginCN = colIndex
                            Case "LICENSEISSUE" 'M14 LicenseIssue
                                colIndex_LicenseIssue = colIndex
                            Case "LICENSENO" 'M15 LicenseNo
                                colIndex_LicenseNo = colIndex
                            Case "MAKERNAME" 'M16 MakerName
                                colIndex_MakerName = colIndex
                            ' Each of these three columns also accepts a second header text as an
                            ' alternative to the English one.
                            Case "SEQ", "ลำดับ" 'Seq
                                colIndex_Seq = colIndex
                            Case "PERMITNO", "เลขใบสำคัญ" 'PermitNo
                                colIndex_PermitNo = colIndex
                            Case "RECVNO", "เลขรับ" 'RecvNo
                                colIndex_RecvNo = colIndex
                        End Select

                    Next


                Else ' Read Product Row.

                    ' Each field follows the same pattern: "" when its header was missing,
                    ' otherwise the displayed text of that row's cell.
                    If colIndex_TaxNo = 0 Then
                        strTaxNo = ""
                    Else
                        oRange8 = oSheet.Cells(rowIndex, colIndex_TaxNo)
                        strTaxNo = oRange8.Text()
                    End If

                    If colIndex_ProductId = 0 Then
                        strProductID = ""
                    Else
                        oRange9 = oSheet.Cells(rowIndex, colIndex_ProductId)
                        strProductID = oRange9.Text()
                    End If
                    ' Rows with an empty product ID are skipped, which also drops fully blank
                    ' rows; a row holding only a tax number is not listed.
                    If strProductID = "" Then
                        Continue For
                    End If

                    If colIndex_BrandName = 0 Then
                        strBrandName = ""
                    Else
                        oRange1 = oSheet.Cells(rowIndex, colIndex_BrandName)
                        strBrandName = oRange1.Text()
                    End If

                    If colIndex_TariffCode = 0 Then
                        strTariffCode = ""
                    Else
                        oRange15 = oSheet.Cells(rowIndex, colIndex_TariffCode)
                        ' Pads the displayed tariff code with leading zeros to 12 characters, e.g.
                        ' "1234" becomes "000000001234", so a code stored as a number that lost
                        ' its zeros comes back to full length. A code longer than 12 characters
                        ' makes FullZeroRunning throw, which ends the read through the Catch.
                        strTariffCode = FullZeroRunning(oRange15.Text(), 12)
                    End If

                    If colIndex_StatisticalCode = 0 Then
                        strStatisticalCode = ""
                    Else
                        oRange14 = oSheet.Cells(rowIndex, colIndex_StatisticalCode)
                        strStatisticalCode = oRange14.Text()
                    End If

                    If colIndex_DescTH = 0 Then
                        strDescTH = ""

                    Else
                        oRange5 = oSheet.Cells(rowIndex, colIndex_DescTH)
                        strDescTH = oRange5.Text()
                    End If

                    If colIndex_DescEN = 0 Then
                        strDescEN = ""

                    Else
                        oRange4 = oSheet.Cells(rowIndex, colIndex_DescEN)
                        strDescEN = oRange4.Text()


                    End If

                    If colIndex_RestrictedGoodsCode = 0 Then
                        strRestrictedGoodsCode = ""

                    Else
                        oRange10 = oSheet.Cells(rowIndex, colIndex_RestrictedGoodsCode)
                        strRestrictedGoodsCode = oRange10.Text()

                    End If


                    If colIndex_DGDescTH = 0 Then
                        strDGDescTH = ""


                    Else
                        oRange7 = oSheet.Cells(rowIndex, colIndex_DGDescTH)
                        strDGDescTH = oRange7.Text()


                    End If

                    If colIndex_DGDescEN = 0 Then
                        strDGDescEN = ""

                    Else
                        oRange6 = oSheet.Cells(rowIndex, colIndex_DGDescEN)
                        strDGDescEN = oRange6.Text()

                    End If


                    If colIndex_DGGoodsInform = 0 Then
                        strDGGoodsInform = ""

                    Else
                        oRange12 = oSheet.Cells(rowIndex, colIndex_DGGoodsInform)
                        strDGGoodsInform = oRange12.Text()

                    End If


                    If colIndex_Characteristic = 0 Then
                        strCharacteristic = ""

                    Else
                        oRange2 = oSheet.Cells(rowIndex, colIndex_Characteristic)
                        strCharacteristic = oRange2.Text()

                    End If

                    ' The origin value goes into temp_str_country and is listed in the OriginCN
                    ' column at position 13.
                    If colIndex_OriginCN = 0 Then
                        temp_str_country = ""

                    Else
                        oRange1 = oSheet.Cells(rowIndex, colIndex_OriginCN)
                        temp_str_country = oRange1.Text()
                    End If

                    If colIndex_LicenseIssue = 0 Then
                        strLicenseIssue = ""
                    Else
                        oRange1 = oSheet.Cells(rowIndex, colIndex_LicenseIssue)
                        strLicenseIssue = oRange1.Text()
                    End If

                    If colIndex_LicenseNo = 0 Then
                        strLicenseNo = ""
                    Else
                        oRange1 = oSheet.Cells(rowIndex, colIndex_LicenseNo)
                        strLicenseNo = oRange1.Text()
                    End If
                    If colIndex_MakerName = 0 Then
                        strMakerName = ""
                    Else
                        oRange1 = oSheet.Cells(rowIndex, colIndex_MakerName)
                        strMakerName = oRange1.Text()
                    End If

                    If colIndex_Seq = 0 Then
                        strSeq = ""
                    Else
                        oRange18 = oSheet.Cells(rowIndex, colIndex_Seq)
                        strSeq = oRange18.Text()
                    End If

                    If colIndex_PermitNo = 0 Then
                        strPermitNo = ""
                    Else
                        oRange19 = oSheet.Cells(rowIndex, colIndex_PermitNo)
                        strPermitNo = oRange19.Text()
                    End If

                    If colIndex_RecvNo = 0 Then
                        strRecvNo = ""
                    Else
                        oRange20 = oSheet.Cells(rowIndex, colIndex_RecvNo)
                        strRecvNo = oRange20.Text()
                    End If

                    ' These 20 values follow HeadAllTab's column order exactly; btn_save relies on
                    ' it by position.
                    AnyData = New String() {"", strTaxNo, strProductID, strBrandName, strTariffCode, strStatisticalCode, strDescTH, _
                    strDescEN, strRestrictedGoodsCode, strDGDescTH, strDGDescEN, strDGGoodsInform, strCharacteristic, temp_str_country, strLicenseIssue, strLicenseNo, strMakerName, strSeq, strPermitNo, strRecvNo}
                    wItem = New ListViewItem(AnyData)
                    lst_Customer.Items.Add(wItem)


                End If


            Next


            '/// Close Excel File. ///
            oBooks.Close()
            ' Releasing the workbook's COM reference before Quit lets the Excel process end
            ' instead of staying open in the background.
            ReleaseComObject(oBooks)
            oBooks = Nothing
            oExcel.Quit()
            ReleaseComObject(oExcel)
            ' Restores the culture saved at the start, as the Catch does on failure.
            System.Threading.Thread.CurrentThread.CurrentCulture = myCI


        Catch ex As Exception

            ' A failure in any row stops the read with a message. Items already added stay in the
            ' list and can still be saved.
            Conn.CloseConnection(SqlPaperConn)
            Conn.CloseConnection(SqlConn)
            ' oBooks is Nothing when Open itself failed, so Close is called only when a workbook
            ' was opened.
            If oBooks IsNot Nothing Then oBooks.Close()
            ' When oBooks is Nothing, the helper's empty Catch absorbs the error raised by
            ' Marshal.ReleaseComObject, and the variable stays Nothing.
            ReleaseComObject(oBooks)
            oExcel.Quit()
            ReleaseComObject(oExcel)
            System.Threading.Thread.CurrentThread.CurrentCulture = myCI
            ' Only ex.Message is shown, with no row number, so the user cannot tell which row
            ' stopped the read.
            MsgBox("Read Excel File Failed : " & ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Runs one non-query on the shared SqlConn, which the caller must already have opened.
    ''' names(k) is bound to values(k) by position, so both arrays must be the same length and in
    ''' the same order. Values go in as strings through AddWithValue. Any SQL error is thrown to the
    ''' caller; otherwise the result is True.
    ''' </summary>
    Private Function ExecuteProductCommand(ByVal sql As String, ByVal names() As String, ByVal values() As String) As Boolean
        Using cmd As New SqlCommand(sql, SqlConn)
            For k As Integer = 0 To names.Length - 1
                cmd.Parameters.AddWithValue(names(k), values(k))
            Next
            cmd.ExecuteNonQuery()
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Calls Marshal.ReleaseComObject until the reference count reaches 0, so the runtime wrapper
    ''' no longer holds the Excel object. Errors, such as a Nothing reference, are ignored. Because
    ''' Reference is ByRef, Finally sets the caller's variable to Nothing.
    ''' </summary>
    Private Sub ReleaseComObject(ByRef Reference As Object)
        Try
            While Marshal.ReleaseComObject(Reference) > 0
            End While
        Catch
        Finally
            Reference = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Columns must exist before ReadXLS adds items, so they are built once at load and not rebuilt
    ''' between reads.
    ''' </summary>
    Private Sub Master_Customer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call HeadAllTab()

    End Sub

    ''' <summary>
    ''' Saves every listed row, then closes the form whether the save succeeded or failed.
    ''' </summary>
    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click

        Dim StrSqlChk As String = "select * from tblProduct"

        Try
            For i As Integer = 0 To lst_Customer.Items.Count - 1

                Dim strTaxNo As String
                Dim strProductID As String
                Dim strBrandName As String
                Dim strTariffCode As String
                Dim strStatisticalCode As String
                Dim strDescTH As String
                Dim strDescEN As String
                Dim strRestrictedGoodsCode As String
                Dim strDGDescTH As String
                Dim strDGDescEN As String
                Dim strDGGoodsInform As String
                Dim strCharacteristic As String
                Dim strOriginCN As String
                Dim strLicenseIssue As String
                Dim strLicenseNo As String
                Dim strMakerName As String

                Dim str_Seq As String
                Dim str_PermitNo As String
                Dim str_RecvNo As String
                Dim intRowCnt As Int32

                ' Sub-items are read by fixed index; an item with fewer than 20 texts throws here
                ' and ends the save through the Catch.
                strTaxNo = lst_Customer.Items.Item(i).SubItems(1).Text
                strProductID = lst_Customer.Items.Item(i).SubItems(2).Text

                strBrandName = lst_Customer.Items.Item(i).SubItems(3).Text
                strTariffCode = lst_Customer.Items.Item(i).SubItems(4).Text
                strStatisticalCode = lst_Customer.Items.Item(i).SubItems(5).Text
                strDescTH = lst_Customer.Items.Item(i).SubItems(6).Text
                strDescEN = lst_Customer.Items.Item(i).SubItems(7).Text
                strRestrictedGoodsCode = lst_Customer.Items.Item(i).SubItems(8).Text
                strDGDescTH = lst_Customer.Items.Item(i).SubItems(9).Text
                strDGDescEN = lst_Customer.Items.Item(i).SubItems(10).Text
                strDGGoodsInform = lst_Customer.Items.Item(i).SubItems(11).Text
                strCharacteristic = lst_Customer.Items.Item(i).SubItems(12).Text
                strOriginCN = lst_Customer.Items.Item(i).SubItems(13).Text
                strLicenseIssue = lst_Customer.Items.Item(i).SubItems(14).Text
                strLicenseNo = lst_Customer.Items.Item(i).SubItems(15).Text
                strMakerName = lst_Customer.Items.Item(i).SubItems(16).Text
                str_Seq = lst_Customer.Items.Item(i).SubItems(17).Text
                str_PermitNo = lst_Customer.Items.Item(i).SubItems(18).Text
                str_RecvNo = lst_Customer.Items.Item(i).SubItems(19).Text

                ' The key check uses parameters, so quotes inside a product ID or tax number reach
                ' the query unchanged.
                StrSqlChk = "select count(*) from tblProduct where ProductID = @ProductID and TaxNo = @TaxNo"

                ' The connection is opened once per row and closed at the end of that row, so
                ' every command for a row shares it.
                SqlConn = Conn.OpenConnection("")
                Using cmdChk As New SqlCommand(StrSqlChk, SqlConn)
                    cmdChk.Parameters.AddWithValue("@ProductID", strProductID)
                    cmdChk.Parameters.AddWithValue("@TaxNo", strTaxNo)
                    intRowCnt = Convert.ToInt32(cmdChk.ExecuteScalar())
                End Using

                Dim keyNames() As String = {"@ProductID", "@TaxNo"}
                Dim keyValues() As String = {strProductID, strTaxNo}
                ' insNames and insValues pair up by position; adding a column means adding it at
                ' the same spot in both arrays and in the INSERT column and values lists.
                Dim insNames() As String = {"@TaxNo", "@ProductID", "@RestrictedGoodsCode", "@TariffCode", "@StatisticalCode", "@DescTH", "@DescEN", "@DGDescTH", "@DGDescEN", "@BrandName", "@DGGoodsInform", "@Characteristic", "@OriginCN", "@LicenseIssue", "@LicenseNo", "@MakerName", "@seqProduct", "@PermitNo", "@RecvNo"}
                Dim insValues() As String = {strTaxNo, strProductID, strRestrictedGoodsCode, strTariffCode, strStatisticalCode, strDescTH, strDescEN, strDGDescTH, strDGDescEN, strBrandName, strDGGoodsInform, strCharacteristic, strOriginCN, strLicenseIssue, strLicenseNo, strMakerName, str_Seq, str_PermitNo, str_RecvNo}

                ' No row with this ProductID and TaxNo exists, so the row is inserted directly.
                If intRowCnt = 0 Then
                    Dim strInsProduct As String = "Insert INTO tblProduct(TaxNo, ProductID, RestrictedGoodsCode, TariffCode, StatisticalCode, DescTH, DescEN, DGDescTH, DGDescEN, BrandName, DGGoodsInform,Characteristic,OriginCN,LicenseIssue,LicenseNo,MakerName,seqProduct,PermitNo,RecvNo)" & _
                    "values(@TaxNo,@ProductID,@RestrictedGoodsCode,@TariffCode,@StatisticalCode,@DescTH,@DescEN,@DGDescTH,@DGDescEN,@BrandName,@DGGoodsInform,@Characteristic,@OriginCN,@LicenseIssue,@LicenseNo,@MakerName,@seqProduct,@PermitNo,@RecvNo)"
                    flagupdate = ExecuteProductCommand(strInsProduct, insNames, insValues)
                Else
                    ' When rows exist, every row with this key is deleted before the insert, so
                    ' several old duplicates end up as one new row with the imported values.
                    Dim StrDelProduct As String = "Delete From tblProduct where ProductID = @ProductID and TaxNo = @TaxNo"
                    flagupdate = ExecuteProductCommand(StrDelProduct, keyNames, keyValues)
                    Dim strInsProduct As String = "Insert INTO tblProduct(TaxNo, ProductID, RestrictedGoodsCode, TariffCode, StatisticalCode, DescTH, DescEN, DGDescTH, DGDescEN, BrandName, DGGoodsInform,Characteristic,OriginCN,LicenseIssue,LicenseNo,MakerName,seqProduct,PermitNo,RecvNo)" & _
                    "values(@TaxNo,@ProductID,@RestrictedGoodsCode,@TariffCode,@StatisticalCode,@DescTH,@DescEN,@DGDescTH,@DGDescEN,@BrandName,@DGGoodsInform,@Characteristic,@OriginCN,@LicenseIssue,@LicenseNo,@MakerName,@seqProduct,@PermitNo,@RecvNo)"
                    flagupdate = ExecuteProductCommand(strInsProduct, insNames, insValues)
                End If

                Conn.CloseConnection(SqlConn)
            Next


            ' Shown only when every row ran without an exception.
            MsgBox("Import Master Product Completed")


        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MsgBox("Import Master Product Failed")
        End Try
        ' The form closes after either message, so a failed save has to be repeated from a new
        ' form and a new read.
        Me.Close()

    End Sub


    ''' <summary>
    ''' Rows from each read are added to those already listed, since nothing clears the list between
    ''' reads; reading the same file twice lists its rows twice.
    ''' </summary>
    Private Sub btn_list_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_list.Click
        'รับค่าFileExcel มาอ่านที่นี่
        If txPathSource.Text = "" Then
            MsgBox("ยังไมาได้เลือก Excel File สำหรับ Import Data กรุณาเลือกก่อน")
        Else
            Call ReadXLS(txPathSource.Text)
        End If

    End Sub

    ''' <summary>
    ''' Clears the shared flags sEntryToCus and sFlagshp before closing, without saving.
    ''' </summary>
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        sEntryToCus = False
        sFlagshp = False
        Me.Close()

    End Sub

    ''' <summary>
    ''' When sEntryToCus is set, the flags are cleared and the form closes. Otherwise a new
    ''' mainscreen is opened as an MDI child of MainMenu first, and this form closes even if that
    ''' fails.
    ''' </summary>
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click


        If sEntryToCus = True Then
            sEntryToCus = False
            sFlagshp = False
            Me.Close()

        Else
            Dim frm1 As New mainscreen
            Try
                frm1.MdiParent = My.Forms.MainMenu
                frm1.Show()

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Opens the combo's drop-down for printable keys and closes it for keys whose codes are below
    ''' Space, such as Backspace, Tab, Enter and Escape, so typing shows the list and control keys
    ''' dismiss it.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As System.Windows.Forms.ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        With cbo
            If e.KeyCode = Keys.ShiftKey Then ' Shift, held for a capital, leaves the list as it is
            ElseIf e.KeyCode < Keys.Space Then
                .DroppedDown = False
            Else
                If Not .DroppedDown Then
                    .DroppedDown = True
                End If
            End If
        End With
    End Function

    ''' <summary>
    ''' Left-pads str_running with zeros to lens characters, e.g. ("57", 5) gives "00057". An input
    ''' already lens long comes back unchanged; a longer one makes Space get a negative count and
    ''' throw.
    ''' </summary>
    Private Function FullZeroRunning(ByVal str_running As String, ByVal lens As Integer) As String
        Dim lens_running As Integer
        Dim nozero As String = ""

        lens_running = Len(str_running)
        ' Space builds a run of blanks, and Replace turns them into zeros.
        nozero = Space(lens - lens_running).Replace(" ", "0") + str_running
        Return nozero
    End Function

    ''' <summary>
    ''' Only records the chosen path in txPathSource; nothing is read until btn_list is clicked.
    ''' RestoreDirectory puts the process's current directory back after the dialog closes.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        OPFile.InitialDirectory = Environment.CurrentDirectory
        OPFile.Title = "Open File"
        OPFile.Filter = "All files (*.*)|*.*"
        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True
        OPFile.FileName = ""
        If (OPFile.ShowDialog() = DialogResult.OK) Then
            txPathSource.Text = OPFile.FileName
        End If


    End Sub
End Class
