' Maintains the tblCurrencyIM rate table through a grid. The grid loads rows newest start date
' first and lets the user edit or delete them, or replace them with a set built from a fixed-width
' text file that the user picks or that is downloaded from sURL. An import copies the grid's
' current rows and the file's rows into one new table named Customer, swaps it into the shared
' DataSet and sets flagImport. Save then either replaces the whole table with that set or pushes
' the grid's edits through the adapter filled on load, and afterwards reloads the grid.
' Set_DataGrid must run before Save, because Save builds its commands from the adapter that
' Set_DataGrid fills.
Imports system.data.sqlclient
Imports System.IO
Imports System.Net
Public Class Master_Currency_IM
    Dim Conn As New Cls_connection(StrConn)     ' connection database class  str talbe 
    ''' <summary>
    ''' Holds the grid's table: tblCurrency after a load, or only Customer after an import, so
    ''' GetChanges in Save sees just one of them.
    ''' </summary>
    Dim sSQLrec As New DataSet          'ประกาศตัวแปร DataSet
    Dim cSQLrec As New DataSet
    ''' <summary>
    ''' The adapter filled in Set_DataGrid; Save builds its insert, update and delete commands from
    ''' its select and uses it for both save paths.
    ''' </summary>
    Dim sSQLda As New SqlDataAdapter(), changes As DataSet
    ''' <summary>
    ''' The import table; after an import it is also the grid's data source until the next save or
    ''' import.
    ''' </summary>
    Dim dt As New DataTable
    Dim dr As DataRow
    ''' <summary>
    ''' Set by a finished import and cleared only by a successful replace, so a failed save takes
    ''' the replace path again on retry.
    ''' </summary>
    Dim flagImport As Boolean = False
    ''' <summary>
    ''' Search cursor kept between clicks, so each search click continues from the row after the
    ''' last match.
    ''' </summary>
    Dim intcount As Integer = 0
    Private Sub Set_DataGrid()
        Try
            SqlConn = Conn.OpenConnection("")
            ' Headers are set by column position below, so this select's column order decides
            ' which label each column gets.
            strsql = " Select * from tblCurrencyIM order by StartDate Desc"
            sSQLda = Conn.SelectDataAdapter(strsql, "tblCurrency", SqlConn)
            sSQLda.Fill(sSQLrec, "tblCurrency")
            With DG_Currency
                .DataSource = Nothing
                ' Clearing the source first makes the grid rebuild its columns for the newly
                ' filled table.
                .DataSource = sSQLrec.Tables("tblCurrency")
                HookNewRow(DG_Currency)
            End With

            ' Errors while loading are swallowed; the grid then keeps whatever it showed before.
            Conn.CloseConnection(SqlConn)
            With DG_Currency
                .Columns(0).Width = 150            'กำหนดความกว้าง
                .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(0).HeaderText = "Currency Code"
                .Columns(1).Width = 120            'กำหนดความกว้าง
                .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(1).HeaderText = "Base Currency"

                .Columns(2).Width = 120            'กำหนดความกว้าง
                .Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(2).HeaderText = "Bath Currency"

                .Columns(3).Width = 120            'กำหนดความกว้าง
                .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(3).HeaderText = "Start Date"

                .Columns(4).Width = 120            'กำหนดความกว้าง
                .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(4).HeaderText = "End Date"
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try

    End Sub

    Private Sub btn_browe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browe.Click
        ' Start browsing in the current working directory.
        OPFile.InitialDirectory = Environment.CurrentDirectory

        ' Specify the dialog title. 
        OPFile.Title = "Open Text File"

        ' Specify the filter, which determines what type of files are 
        ' displayed in the Files list.
        OPFile.Filter = "Text files (*.txt)|*.txt"

        ' You can specify a default filter index, which determines which 
        ' filter is displayed when the dialog box is displayed.
        ' Default value is 1.
        OPFile.FilterIndex = 1

        ' If the RestoreDirectory property of the OpenFileDialog is 
        ' set to true, the current directory is not changed when the user 
        ' opens a file.
        OPFile.RestoreDirectory = True

        ' Display the dialog by calling the ShowDialog method. The ShowDialog 
        ' method returns a DialogResult value.
        If OPFile.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' Only the path is stored; the file is read when Import is clicked.
            txt_filename.Text = OPFile.FileName

        End If

    End Sub

    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grid and the adapter that Save needs are both set up when the form opens.
        Set_DataGrid()
    End Sub

    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click
        Dim filename As String = txt_filename.Text
        Dim iReader As Short
        Dim iCount_Err As Integer = 0

        Dim BaseCurrentVale, BathCurrentVale As Decimal

        ' A chosen file that is not there ends the import before anything is cleared, so the
        ' grid's edits still reach Save.
        If Trim(txt_filename.Text) <> "" And Not System.IO.File.Exists(txt_filename.Text) Then Exit Sub
        ' Dropping the loaded tblCurrency table means a later GetChanges returns only the import's
        ' rows.
        sSQLrec.Tables.Clear()
        sSQLrec.Clear()
        ' The table of an import not yet saved is the grid's; its rows are copied below.
        If DG_Currency.DataSource IsNot dt Then dt.Clear()
        ' Dates are kept as text in the yyyy-mm-dd form built below, and rates as decimals.
        dt = New DataTable("Customer")
        Dim column1 As New DataColumn("CurrencyCountryCode")
        column1.DataType = Type.GetType("System.String")
        dt.Columns.Add(column1)

        Dim column2 As New DataColumn("StartDate")
        column2.DataType = Type.GetType("System.String")
        dt.Columns.Add(column2)

        Dim Column3 As New DataColumn("EndDate")
        Column3.DataType = Type.GetType("System.String")
        dt.Columns.Add(Column3)

        Dim column4 As New DataColumn("BaseCurrency")
        column4.DataType = Type.GetType("System.Decimal")
        dt.Columns.Add(column4)

        Dim column5 As New DataColumn("BathCurrency")
        column5.DataType = Type.GetType("System.Decimal")
        dt.Columns.Add(column5)

        ' Count - 2 skips the grid's trailing new-entry row. Rows are copied from the last grid
        ' row up to the first. Every copied row is in Added state, so a replace save inserts it
        ' again next to the file's rows.
        For k = DG_Currency.Rows.Count - 2 To 0 Step -1
            dr = dt.NewRow()
            ' Cells are read by column name, which tblCurrencyIM and an import's table share.
            dr("CurrencyCountryCode") = DG_Currency.Item("CurrencyCountryCode", k).Value
            dr("StartDate") = DG_Currency.Item("StartDate", k).Value
            dr("EndDate") = DG_Currency.Item("EndDate", k).Value
            dr("BaseCurrency") = CDec(DG_Currency.Item("BaseCurrency", k).Value)
            dr("BathCurrency") = CDec(DG_Currency.Item("BathCurrency", k).Value)
            dt.Rows.Add(dr)
        Next

        Dim strurl As String
        Dim strpath As String
        ' An empty file name means the rate file is downloaded into the download folder, and that
        ' copy is imported.
        If Trim(txt_filename.Text) = "" Then
            strurl = sURL & "RFICU.TXT"
            strpath = My.Application.Info.DirectoryPath & "\download\" & "Currency_IM.txt"
            Download_File(strurl, strpath)
            txt_filename.Text = strpath
        End If
        If System.IO.File.Exists(txt_filename.Text) = True Then
            'Code to read the text file
            iReader = FreeFile()
            ' Each line of the file is one rate record in fixed columns.
            FileOpen(iReader, txt_filename.Text, OpenMode.Input, OpenAccess.Read)

            ' Continue reading while not at end of file
            Dim CurrencyCountryCodeTxt, StartDateTxt, EndDateTxt, modStartDateTxt, modEndDateTxt, txtLine As String

            Try
                While Not EOF(iReader)
                    dr = dt.NewRow()
                    txtLine = LineInput(iReader)

                    ' Columns 1-3 hold the code, 4-11 the start date, 12-19 the end date and 20-30
                    ' the rate.
                    CurrencyCountryCodeTxt = Trim(Mid(txtLine, 1, 3))
                    StartDateTxt = Trim(Mid(txtLine, 4, 8))
                    EndDateTxt = Trim(Mid(txtLine, 12, 8))
                    ' A code of JPY gets a base of 100; every other code gets 1.
                    If Trim(CurrencyCountryCodeTxt) = "JPY" Then
                        BaseCurrentVale = 100
                    Else
                        BaseCurrentVale = 1
                    End If

                    ' Dates come as ddmmyyyy and are rebuilt as yyyy-mm-dd with 543 taken from the
                    ' year, e.g. "01012567" gives 2567 - 543 = 2024, so the result is
                    ' "2024-01-01".
                    modStartDateTxt = CStr(CInt(Mid(StartDateTxt, 5, 4)) - 543) & "-" & Mid(StartDateTxt, 3, 2) & "-" & Mid(StartDateTxt, 1, 2)
                    modEndDateTxt = CStr(CInt(Mid(EndDateTxt, 5, 4)) - 543) & "-" & Mid(EndDateTxt, 3, 2) & "-" & Mid(EndDateTxt, 1, 2)
                    ' CDec throws on a blank or non-numeric rate; the catch below handles that.
                    BathCurrentVale = CDec(Trim(Mid(txtLine, 20, 11)))

                    dr("CurrencyCountryCode") = CurrencyCountryCodeTxt
                    dr("StartDate") = modStartDateTxt
                    dr("EndDate") = modEndDateTxt
                    ' The base is written as text such as "100.00" and converted back to Decimal
                    ' by the column type.
                    dr("BaseCurrency") = BaseCurrentVale.ToString("#,##0.00")
                    dr("BathCurrency") = BathCurrentVale
                    dt.Rows.Add(dr)
                End While
            Catch ex As Exception
                ' A date or rate that is no number ends the import. The file is closed and the
                ' grid's table goes back into the DataSet, so the grid and Save are as before.
                FileClose(iReader)
                sSQLrec.Tables.Add(CType(DG_Currency.DataSource, DataTable))
                MessageBox.Show(ex.Message, "RestrictedGoodsPermit")
                Exit Sub
            End Try
            'Close the file
            FileClose(iReader)
            sSQLrec.Tables.Add(dt)
            ' Binding the grid to the import table makes its rows visible before they are saved.
            DG_Currency.DataSource = sSQLrec.Tables("Customer")
            ' Tells Save to replace the table instead of updating it row by row.
            flagImport = True
        End If

    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Dim sub_frm As New mainscreen
        Try
            ' The main screen opens as a child of MainMenu; this form closes even if that fails.
            sub_frm.MdiParent = MainMenu
            sub_frm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        ' Deleting the bound row marks it Deleted, so Save sends a DELETE for it through the
        ' adapter.
        CType(DG_Currency.CurrentRow.DataBoundItem, DataRowView).Delete() ' Mono's Rows.Remove drops only the grid row, not the bound one
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        Dim strSQLabc As String = "delete from tblCurrencyIM"
        ' The builder must exist before Update or Replace_Data, so the adapter has commands
        ' derived from its select on tblCurrencyIM.
        Dim scb As New SqlCommandBuilder(sSQLda)
        changes = sSQLrec.GetChanges()
        ' When nothing changed, the save paths are skipped and the grid is just reloaded.
        If Not changes Is Nothing Then

            If flagImport = True Then
                Try
                    SqlConn = Conn.OpenConnection("")
                    ' The delete and the inserts run in one transaction, so a failed insert leaves the old rows.
                    ' The import table's column names must match tblCurrencyIM, because the built
                    ' insert command binds values by column name.
                    Conn.Replace_Data(strSQLabc, sSQLda, changes.Tables("Customer"), SqlConn)
                    Conn.CloseConnection(SqlConn)
                    flagImport = False
                    MessageBox.Show("Update Success", "RestrictedGoodsPermit")
                Catch ex As Exception
                    Conn.CloseConnection(SqlConn)
                    MessageBox.Show(ex.Message, "RestrictedGoodsPermit")
                    Exit Sub
                End Try
            Else
                Try
                    ' Sends each added, changed or deleted row of the loaded table as its own
                    ' command.
                    sSQLda.Update(sSQLrec.Tables("tblCurrency"))
                    MessageBox.Show("Update Success", "RestrictedGoodsPermit")
                Catch ex As SqlException
                    Dim strerror As String = ""
                    ' The SQL error text is matched to pick a Thai message for duplicate keys,
                    ' missing required values and values too long for a column.
                    If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        strerror = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        strerror = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                        strerror = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        strerror = "Other Error is Not Save"
                    End If
                    MessageBox.Show(strerror, "RestrictedGoodsPermit")
                    Conn.CloseConnection(SqlConn)
                    Exit Sub
                Catch dbcEx As DBConcurrencyException
                    ' Another user changed or deleted the row meanwhile.
                    MessageBox.Show(dbcEx.Message, "RestrictedGoodsPermit")
                    Exit Sub
                End Try
            End If

        End If

        ' A reload after either save gives the grid and adapter fresh database rows; clearing the
        ' file name makes the next import download again unless the user browses.
        sSQLrec.Clear()
        Set_DataGrid()
        txt_filename.Text = ""
    End Sub

    Private Sub Download_File(ByVal str_url As String, ByVal filename As String)
        Dim strpath As String
        Dim streamResponse As Stream = Nothing
        Dim httpReq As HttpWebRequest
        Dim httpResp As HttpWebResponse = Nothing
        Dim u As Uri = New Uri(str_url)
        ' The download folder is created on first use; the caller writes into the same folder.
        strpath = My.Application.Info.DirectoryPath & "\download\"
        Try
            If System.IO.Directory.Exists(strpath) = False Then
                MkDir(strpath)
            End If
            httpReq = HttpWebRequest.Create(u)

            httpResp = CType(httpReq.GetResponse(), HttpWebResponse)

            streamResponse = httpResp.GetResponseStream()

            Dim bufferRead(4096) As Byte
            ' FileMode.Create overwrites any earlier download at the same path.
            Dim outFile As New IO.FileStream(filename, IO.FileMode.Create)
            Dim iBytesWritten As Integer
            ' The response is copied in chunks of up to 4096 bytes until Read returns 0 at end of
            ' stream.
            Do
                iBytesWritten = streamResponse.Read(bufferRead, 0, 4096)
                If (iBytesWritten) > 0 Then
                    outFile.Write(bufferRead, 0, iBytesWritten)
                End If
            Loop While iBytesWritten > 0
            outFile.Close()
        Catch exc As Exception
            ' Errors are shown but not rethrown, so the import goes on and only reads the file if
            ' it exists.
            MessageBox.Show(exc.Message, "Warning!!")
        Finally
            If streamResponse IsNot Nothing Then streamResponse.Close()
            If httpResp IsNot Nothing Then httpResp.Close()
        End Try
    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        gbSearch.Visible = True
    End Sub

    Private Sub btSearchGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchGB.Click
        If cbSearch.Text = "Currency Code" Then
            ' The loop only bounds the number of steps; rows are read by intcount, which starts
            ' where the last search stopped.
            For Each row As DataGridViewRow In Me.DG_Currency.Rows
                Try
                    If Not IsDBNull(DG_Currency.Rows(intcount).Cells(0).Value) Then

                        ' Case-insensitive substring match on the first column. With matches at
                        ' rows 2 and 5, one click selects row 2 and leaves intcount at 3, and the
                        ' next click checks rows 3, 4 and 5 and selects row 5.
                        If InStr(UCase(DG_Currency.Rows(intcount).Cells(0).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Currency.CurrentCell = DG_Currency.Item(0, intcount)
                            intcount += 1
                            Exit For
                        End If
                    End If
                    intcount += 1
                Catch Exception As System.Exception
                    ' Reading past the last row throws; resetting to 0 makes the search wrap to
                    ' the top.
                    intcount = 0
                End Try
            Next
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        txSearch.Text = ""
        ' Hiding the search panel does not reset intcount, so the next search resumes from where
        ' the last one stopped.
        gbSearch.Visible = False
    End Sub
End Class
