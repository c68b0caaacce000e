' Keeps the currency rate rows of tblCurrency in a grid, loading them through the adapter sSQLda
' into the shared DataSet sSQLrec and writing grid edits back with the same adapter on Save.
' Import builds a new "Customer" table from the current grid rows plus the lines of a fixed-width
' text file, downloading that file first when no file name is given. It binds the grid to that
' table and sets flagImport, which switches Save from a row-by-row update to a replace of the
' whole table. Search moves through the grid with a row cursor kept between clicks.
Imports System.Net
Imports System.IO
Imports System.Security.Cryptography
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Public Class Master_Currency
    ''' <summary>
    ''' Conn opens and closes connections, builds the adapter and runs the delete-and-insert save of
    ''' an import.
    ''' </summary>
    Private Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Holds the "tblCurrency" table loaded by Set_DataGrid or, after an import, the "Customer"
    ''' table; flagImport tells Save which one to write.
    ''' </summary>
    Private sSQLrec As New DataSet
    Private cSQLrec As New DataSet
    ''' <summary>
    ''' Replaced on every Set_DataGrid call, so Save's command builder always wraps the adapter of
    ''' the last load.
    ''' </summary>
    Dim sSQLda As New System.Data.SqlClient.SqlDataAdapter
    Dim changes As DataSet
    ''' <summary>
    ''' A new table is built on each import and stays the grid's source until a save reloads the
    ''' grid.
    ''' </summary>
    Dim dt As New DataTable
    Dim dr As DataRow
    ''' <summary>
    ''' True from a finished import until a replace-save succeeds; it picks Save's path.
    ''' </summary>
    Dim flagImport As Boolean = False
    ''' <summary>
    ''' Index of the next grid row the search tests, kept across clicks.
    ''' </summary>
    Dim intcount As Integer = 0

    ''' <summary>
    ''' Fills "tblCurrency" newest StartDate first and binds it to the grid. The column settings go
    ''' by position, so they rely on the select returning these five columns in this order. Any
    ''' failure is swallowed after closing the connection.
    ''' </summary>
    Private Sub Set_DataGrid()
        Try
            SqlConn = Conn.OpenConnection
            strsql = " Select * from tblCurrency order by StartDate Desc"

            sSQLda = Conn.SelectDataAdapter(strsql, "tblCurrency", SqlConn)
            sSQLda.Fill(sSQLrec, "tblCurrency")

            With Me.DG_Currency
                .DataSource = Nothing
                .DataSource = sSQLrec.Tables("tblCurrency")
                HookNewRow(DG_Currency)
            End With
            Conn.CloseConnection(SqlConn)

            With Me.DG_Currency
                .Columns(0).Width = 150
                .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(0).HeaderText = "Currency Code"

                .Columns(1).Width = 120
                .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(1).HeaderText = "Base Currency"

                .Columns(2).Width = 120
                .Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(2).HeaderText = "Bath Currency"

                .Columns(3).Width = 120
                .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(3).HeaderText = "Start Date"

                .Columns(4).Width = 120
                .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(4).HeaderText = "End Date"
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try

    End Sub


    ''' <summary>
    ''' Only fills txt_filename; Import reads the path from there.
    ''' </summary>
    Private Sub btn_browe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browe.Click
        OPFile.InitialDirectory = Environment.CurrentDirectory
        OPFile.Title = "Open Text File"
        OPFile.Filter = "Text files (*.txt)|*.txt"
        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True
        If OPFile.ShowDialog() = DialogResult.OK Then
            Me.txt_filename.Text = OPFile.FileName
        End If
    End Sub

    Private Sub Master_country_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Set_DataGrid()

    End Sub

    ''' <summary>
    ''' The grid's rows are copied into the new table before the file lines, so an import adds to
    ''' what is shown rather than replacing it.
    ''' </summary>
    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click

        Dim sfileName As String = txt_filename.Text
        Dim sLine As String
        Dim ifileNo As Int16
        Dim BaseCurrency As Decimal
        Dim BathCurrency As Decimal
        Dim curCode As String, strEndDate As String, strStartDate As String

        Dim rowDelete As Int32 = 0

        ' A chosen file that is not there ends the import before anything is cleared, so the
        ' grid's edits still reach Save.
        If Trim(txt_filename.Text) <> "" And Not System.IO.File.Exists(txt_filename.Text) Then Exit Sub
        ' The grid still holds its old table object as DataSource, so its cells stay readable in
        ' the copy loop below even after the DataSet lets go of it.
        sSQLrec.Tables.Clear()
        sSQLrec.Clear()
        ' The table of an import not yet saved is the grid's; its rows are copied below.
        If DG_Currency.DataSource IsNot dt Then dt.Clear()
        ' Column names match the grid's so the copy loop can read cells by name; dates are kept as
        ' text.
        dt = New DataTable("Customer")
        Dim column1 As DataColumn = New DataColumn("CurrencyCountryCode")
        column1.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(column1)

        Dim column2 As DataColumn = New DataColumn("StartDate")
        column2.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(column2)

        Dim column3 As DataColumn = New DataColumn("EndDate")
        column3.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(column3)

        Dim column4 As DataColumn = New DataColumn("BaseCurrency")
        column4.DataType = System.Type.GetType("System.Decimal")
        dt.Columns.Add(column4)

        Dim column5 As DataColumn = New DataColumn("BathCurrency")
        column5.DataType = System.Type.GetType("System.Decimal")
        dt.Columns.Add(column5)

        ' Starting at Count - 2 skips the grid's new-row placeholder, and going backwards reverses
        ' the order: with three rows plus the placeholder, Count is 4 and i runs 2, 1, 0.
        For i As Integer = (DG_Currency.Rows.Count - 2) To 0 Step -1
            dr = dt.NewRow()
            dr("CurrencyCountryCode") = DG_Currency.Item("CurrencyCountryCode", i).Value
            dr("StartDate") = DG_Currency.Item("StartDate", i).Value
            dr("EndDate") = DG_Currency.Item("EndDate", i).Value
            dr("BaseCurrency") = CDec(DG_Currency.Item("BaseCurrency", i).Value)
            dr("BathCurrency") = CDec(DG_Currency.Item("BathCurrency", i).Value)

            dt.Rows.Add(dr)
        Next


        ' With no file named, the file is fetched to the download folder. A failed download only
        ' shows a message, and the File.Exists check below then decides whether a file left at
        ' that path is read.
        If Trim(txt_filename.Text) = "" Then
            Dim sourceURI As String = sURL & "RFECU.TXT"
            Dim destinationPath As String = My.Application.Info.DirectoryPath & "\download\" & "Currency.txt"

            Download_File(sourceURI, destinationPath)
            txt_filename.Text = destinationPath
        End If


        If System.IO.File.Exists(txt_filename.Text) = True Then
            ' FreeFile gives an unused file number for the legacy FileOpen and LineInput calls.
            ifileNo = FreeFile()
            FileOpen(ifileNo, txt_filename.Text, OpenMode.Input, OpenAccess.Read)
            Try
                While Not EOF(ifileNo)
                    dr = dt.NewRow()
                    sLine = LineInput(ifileNo)
                    ' Fixed-width line: Mid is 1-based, so characters 1-3 are the code, 4-11 the
                    ' start date, 12-19 the end date and 20-30 the rate.
                    curCode = Trim(Mid(sLine, 1, 3))
                    strStartDate = Trim(Mid(sLine, 4, 8))
                    strEndDate = Trim(Mid(sLine, 12, 8))
                    ' JPY rows get a base of 100; every other code gets 1.
                    If Trim(curCode) = "JPY" Then
                        BaseCurrency = 100
                    Else
                        BaseCurrency = 1
                    End If
                    ' Dates are read as DDMMYYYY and rebuilt as year-month-day with 543 taken from
                    ' the year: "15012567" gives 2567 - 543 = 2024 and so "2024-01-15".
                    Dim strD As String = CInt(Mid(strStartDate, 5, 4)) - 543 & "-" & Mid(strStartDate, 3, 2) & "-" & Mid(strStartDate, 1, 2)
                    Dim strDe As String = CInt(Mid(strEndDate, 5, 4)) - 543 & "-" & Mid(strEndDate, 3, 2) & "-" & Mid(strEndDate, 1, 2)
                    ' A non-numeric rate field throws here, and the Catch below ends the import.
                    BathCurrency = CDec(Trim(Mid(sLine, 20, 11)))

                    dr.Item("CurrencyCountryCode") = curCode
                    dr.Item("StartDate") = strD
                    dr.Item("EndDate") = strDe
                    ' The column is Decimal, so the formatted text, such as "100.00", is turned
                    ' back into a number when assigned.
                    dr.Item("BaseCurrency") = BaseCurrency.ToString("#,##0.00")
                    dr.Item("BathCurrency") = BathCurrency

                    dt.Rows.Add(dr)
                End While
            Catch ex As Exception
                ' A date or rate that is no number ends the import. The file is closed and the
                ' grid's table goes back into the DataSet, so the grid and Save are as before.
                FileClose(ifileNo)
                sSQLrec.Tables.Add(CType(DG_Currency.DataSource, DataTable))
                MessageBox.Show(ex.Message, "RestrictedGoodsPermit")
                Exit Sub
            End Try
            FileClose(ifileNo)

            sSQLrec.Tables.Add(dt)

            ' From here on the grid edits the imported table, and flagImport sends the next Save
            ' down the replace path.
            DG_Currency.DataSource = sSQLrec.Tables.Item("Customer")

            flagImport = True
        End If
    End Sub

    ''' <summary>
    ''' Opens a new mainscreen inside MainMenu before this form closes; a failure there is shown and
    ''' the form still closes.
    ''' </summary>
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Dim fm As New mainscreen
        Try
            fm.MdiParent = MainMenu
            fm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click


        CType(DG_Currency.CurrentRow.DataBoundItem, DataRowView).Delete() ' Mono's Rows.Remove drops only the grid row, not the bound one


    End Sub

    ''' <summary>
    ''' GetChanges returns Nothing when no row was added, changed or deleted, and then Save only
    ''' reloads the grid. After an import, every row in "Customer" was added, so its changes hold
    ''' the whole table, copied grid rows included.
    ''' </summary>
    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click

        Dim strDelete As String = "delete from tblCurrency"
        ' The builder derives insert, update and delete commands from sSQLda's select so that
        ' Update below can write each changed row.
        Dim SqlCb As New System.Data.SqlClient.SqlCommandBuilder(sSQLda)

        changes = sSQLrec.GetChanges()
        If changes Is Nothing Then
        Else
            If flagImport = True Then
                Try
                    SqlConn = Conn.OpenConnection
                    ' The delete and the inserts run in one transaction, so a failed insert leaves the old rows.
                    Conn.Replace_Data(strDelete, sSQLda, changes.Tables("Customer"), SqlConn)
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
                    ' Sends every added, modified and deleted row of tblCurrency through the
                    ' builder's commands.
                    sSQLda.Update(sSQLrec.Tables("tblCurrency"))
                    MessageBox.Show("Update Success", "RestrictedGoodsPermit")

                Catch ex As SqlClient.SqlException
                    Dim strsql As String = ""
                    ' Fragments of the SQL Server message text pick the message shown to the user;
                    ' any other SqlException gets a generic text.
                    If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        strsql = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    Else
                        If InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                            strsql = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                        Else
                            If InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                                strsql = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                            Else
                                strsql = "Other Error is Not Save"
                            End If
                        End If
                    End If
                    MessageBox.Show(strsql, "RestrictedGoodsPermit")
                    Conn.CloseConnection(SqlConn)
                    Exit Sub
                Catch dbcEx As DBConcurrencyException
                    ' Another user changed or deleted the row meanwhile.
                    MessageBox.Show(dbcEx.Message, "RestrictedGoodsPermit")
                    Exit Sub
                End Try

            End If

        End If
        ' The grid is reloaded from the database after a save; a failed save has returned above,
        ' keeping the unsaved edits.
        sSQLrec.Clear()
        ' Clear empties the rows but keeps the tables; after an import, "tblCurrency" was removed,
        ' and Fill creates it again.
        Set_DataGrid()
        ' A blank file name makes the next import download the file again.
        txt_filename.Text = ""
    End Sub
    ''' <summary>
    ''' Streams the HTTP response into the file in chunks of up to 4096 bytes. Any error is only
    ''' shown in a message box, and the caller goes on. The folder it creates is always the download
    ''' folder, which is where the only caller writes.
    ''' </summary>
    Private Sub Download_File(str_url As String, filename As String)
        Dim request As System.Net.HttpWebRequest
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim reader As System.IO.Stream = Nothing
        Dim uri As Uri = New Uri(str_url)
        Dim localPath As String = My.Application.Info.DirectoryPath & "\download\"

        Try
            Const size As Integer = 4096
            Dim buf() As Byte
            'Create Directory If Not Exist
            If Not System.IO.Directory.Exists(localPath) Then
                MkDir(localPath)
            End If

            request = CType(System.Net.WebRequest.Create(uri), System.Net.HttpWebRequest)
            response = CType(request.GetResponse(), System.Net.HttpWebResponse)

            reader = response.GetResponseStream()

            Dim fs As System.IO.FileStream = New System.IO.FileStream(filename, System.IO.FileMode.Create)
            Dim byteread As Integer = 0

            ' ReDim with size gives 4097 elements (0 to 4096), while each Read asks for at most
            ' 4096 bytes.
            ReDim buf(size)

            Do
                ' Read returns 0 only at the end of the stream, which ends the loop.
                byteread = reader.Read(buf, 0, size)
                If byteread > 0 Then fs.Write(buf, 0, byteread)
            Loop While byteread > 0

            fs.Close()

        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Warning!!")
        Finally
            If reader IsNot Nothing Then reader.Close()
            If response IsNot Nothing Then response.Close()

        End Try
    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        gbSearch.Visible = True
    End Sub

    ''' <summary>
    ''' For Each only sets how many tests run; each test reads row intcount. A match becomes the
    ''' current cell, and intcount moves one past it, so the next click goes on from there. An index
    ''' past the last row throws, the Catch sets intcount to 0, and the remaining passes go on from
    ''' the top, so the search wraps around. For example, a match at row 2 leaves intcount at 3.
    ''' </summary>
    Private Sub btSearchGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchGB.Click
        If cbSearch.Text = "Currency Code" Then
            For Each row As DataGridViewRow In DG_Currency.Rows
                Try
                    If Not IsDBNull(DG_Currency.Rows(intcount).Cells(0).Value) Then
                        If InStr(UCase(DG_Currency.Rows(intcount).Cells(0).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Currency.CurrentCell = DG_Currency.Item(0, intcount)
                            intcount = intcount + 1
                            Exit For
                        End If
                    End If
                    intcount = intcount + 1
                Catch ex As Exception
                    intcount = 0
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' intcount is left as it is, so a later search goes on from where the last one stopped.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        txSearch.Text = ""
        gbSearch.Visible = False
    End Sub
End Class
