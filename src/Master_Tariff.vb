' Shows the REFTRC tariff table in a grid and keeps it in step with the database in three ways:
' loading, importing a fixed-width text file, and saving grid edits. Set_DataGrid fills the shared
' dataset sSQLrec through the shared adapter sSQLda. Save later reuses that adapter's select
' command to build its write commands, so a load must come before any save. The import writes
' straight to the database, one transaction per line, and then reloads the grid. The search
' buttons step through grid rows using the intcount cursor, which persists between clicks.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports Shell32
Public Class Master_Tariff
    ''' <summary>
    ''' Conn runs the commands, but the connection it uses is always opened from ElnetoConn.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Dim ElnetoConn As New Cls_connection(StrEzyConn)
    Public sSQLrec As New DataSet
    Public cSQLrec As New DataSet
    Public coSQLrec As New DataSet
    Public sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim Pre_Running As Integer
    Dim Pre_carrier As String
    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim flagImport As Boolean = False
    Dim intcount As Integer = 0
    Private Sub Set_DataGrid()
        Try
            ' Every load opens a new connection and closes it after Fill. The adapter keeps
            ' "Select * from REFTRC" as its select command, which Save needs later.
            SqlConn = ElnetoConn.OpenConnection("")
            strsql = " Select * from REFTRC "
            sSQLda = Conn.SelectDataAdapter(strsql, "REFTRC", SqlConn)
            ' Fill adds rows to whatever sSQLrec already holds. Save clears the dataset before it
            ' reloads.
            ' The grid is unbound first: Mono's grid, bound while Fill adds rows, moves into its new-row line.
            DG_Country.DataSource = Nothing
            sSQLda.Fill(sSQLrec, "REFTRC")

            With DG_Country
                .DataSource = sSQLrec.Tables("REFTRC")
                HookNewRow(DG_Country)
            End With
            Conn.CloseConnection(SqlConn)

            ' Columns are set by position, so SELECT * must return at least six columns in this
            ' order. Any exception here, such as one from a missing column, is swallowed by the
            ' Catch below, and the grid stays bound with whatever layout it has.
            With DG_Country
                .Columns(0).Width = 100
                .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(0).HeaderText = "TAR_CL"
                .Columns(1).Width = 250
                .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(1).HeaderText = "THAIDESCR"
                .Columns(2).Width = 250
                .Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(2).HeaderText = "ENGDESCR"
                .Columns(3).Width = 100
                .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(3).HeaderText = "STR_DATE"
                .Columns(4).Width = 100
                .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(4).HeaderText = "FIN_DATE"
                ' Width 0 keeps the sixth column, CRE_AME, out of view.
                .Columns(5).Width = 0
                .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(5).HeaderText = "CRE_AME"
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)

        End Try

    End Sub

    Private Sub btn_browe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browe.Click


        OPFile.InitialDirectory = System.Environment.CurrentDirectory
        OPFile.Title = "Open Text File"

        OPFile.Filter = "Text files (*.txt)|*.txt"

        OPFile.FilterIndex = 1

        OPFile.RestoreDirectory = True

        ' This only fills the path box. Nothing is read until Import, which uses whatever path is
        ' in the box at that time.
        If OPFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_filename.Text = OPFile.FileName

        End If
       
    End Sub

    Private Sub Master_Tariff_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Set_DataGrid()
      
    End Sub
    ''' <summary>
    ''' Shell32 opens the zip as a folder namespace and copies its items into the destination,
    ''' creating the destination first if needed. Kill then deletes the zip, so each download starts
    ''' without a leftover archive.
    ''' </summary>
    Sub UnZip(ByVal path As String, ByVal distinationPath As String)
        Dim shell As New Shell32.Shell
        Dim distinationFolder As Shell32.Folder
        Dim sourceFile As Shell32.Folder
        If Not Directory.Exists(distinationPath) Then
            Directory.CreateDirectory(distinationPath)
        End If
        distinationFolder = shell.NameSpace(distinationPath)
        sourceFile = shell.NameSpace(path)
        distinationFolder.CopyHere(sourceFile.Items(), 4)

        Kill(path)
    End Sub
    ''' <summary>
    ''' Reads the file one line at a time and replaces each tariff code's row in REFTRC with the
    ''' line's values. When the path box is empty, the file is downloaded and unzipped first.
    ''' </summary>
    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click
        Dim strfile_path As String = txt_filename.Text
        Dim infile As Int16
        Dim strLineBuffer As String
        Dim effdatefromarr, effdatetoarr As String
        Dim Cnt As Integer
        Dim A As Integer
        Dim TarCode, ThaiDesc, EngDesc, StrDate, FinDate, CreAME As DataColumn
        Dim GetTarCode, GetthaiDesc, GetEngDesc, GetStrDate, GetFinDate As String
        Dim i As Integer = 0
        dt = New DataTable("Customer")

        TarCode = New DataColumn("TAR_CL")
        TarCode.DataType = Type.GetType("System.String")
        dt.Columns.Add(TarCode)

        ThaiDesc = New DataColumn("THAIDESCR")
        ThaiDesc.DataType = Type.GetType("System.String")
        dt.Columns.Add(ThaiDesc)

        EngDesc = New DataColumn("ENGDESCR")
        EngDesc.DataType = Type.GetType("System.String")
        dt.Columns.Add(EngDesc)

        StrDate = New DataColumn("STR_DATE")
        StrDate.DataType = Type.GetType("System.String")
        dt.Columns.Add(StrDate)

        FinDate = New DataColumn("FIN_DATE")
        FinDate.DataType = Type.GetType("System.String")
        dt.Columns.Add(FinDate)

        CreAME = New DataColumn("CRE_AME")
        CreAME.DataType = Type.GetType("System.String")
        dt.Columns.Add(CreAME)

        Dim strFile, strPassword As String

        PopupWait.Show()
        ' With no path, REFTRC.ZIP is fetched from sURL into the download folder and unzipped
        ' there. The old REFTRC.TXT is deleted first, so a failed download or unzip leaves no
        ' stale file to import. The File.Exists check below then just closes the wait popup.
        If Trim(txt_filename.Text) = "" Then
            Dim url As String = sURL & "REFTRC.ZIP"
            Dim Filename As String = My.Application.Info.DirectoryPath & "\download\REFTRC.ZIP"
            Dim file As String = My.Application.Info.DirectoryPath & "\download\REFTRC.TXT"
            If IO.File.Exists(file) Then Kill(file)
            Call Download_File(url, Filename)

            If IO.File.Exists(Filename) Then Call UnZip(Filename, My.Application.Info.DirectoryPath & "\download\")
            txt_filename.Text = file

        End If
        Try
            If IO.File.Exists(txt_filename.Text) Then
                infile = FreeFile() ' Get unused file number
                FileOpen(infile, txt_filename.Text, OpenMode.Input, OpenAccess.Read)
                While Not EOF(infile)
                    dr = dt.NewRow
                    ' The line is fixed-width. Characters 1–12 hold the code, 13–3012 the Thai
                    ' text, 3013–6012 the English text, 6013–6020 the start date as yyyyMMdd and
                    ' 6021–6028 the finish date. Mid returns "" for any range past the end of a
                    ' short line, so those fields come out empty.
                    strLineBuffer = LineInput(infile)
                    GetTarCode = Trim(Mid(strLineBuffer, 1, 12))
                    GetthaiDesc = Trim(Mid(strLineBuffer, 13, 3000))
                    GetEngDesc = Trim(Mid(strLineBuffer, 3013, 3000))
                    GetStrDate = (Trim(Mid(strLineBuffer, 6013, 8)))
                    GetFinDate = (Trim(Mid(strLineBuffer, 6021, 8)))
                    Dim datefrom, dateTo, dateFin As String

                    If Trim(effdatefromarr) = "" Then
                        datefrom = "1900-01-01 00:00:00"
                    ElseIf effdatefromarr = "99999999" Then
                        datefrom = Mid(GetStrDate, 1, 4) & "-" & Mid(GetStrDate, 5, 2) & "-" & Mid(GetStrDate, 7, 2) + " 00:00:00"
                    ElseIf effdatefromarr = "00000000" Then
                        datefrom = Mid(GetStrDate, 1, 4) & "-" & Mid(GetStrDate, 5, 2) & "-" & Mid(GetStrDate, 7, 2) + " 00:00:00"
                    Else
                        datefrom = Mid(effdatefromarr, 1, 4) & "-" & Mid(effdatefromarr, 5, 2) & "-" & Mid(effdatefromarr, 7, 2) + " 00:00:00"
                    End If

                    ' Example: "20240115" becomes "2024-01-15 00:00:00". A blank start date
                    ' becomes 1900-01-01, and "00000000" is stored as an empty string.
                    If Trim(GetStrDate) = "" Then
                        dateTo = "1900-01-01 00:00:00"
                    ElseIf GetStrDate = "00000000" Then
                        dateTo = ""
                    Else
                        dateTo = Mid(GetStrDate, 1, 4) & "-" & Mid(GetStrDate, 5, 2) & "-" & Mid(GetStrDate, 7, 2) + " 00:00:00"
                    End If
                    ' The finish date always takes a leading "2" in place of its first digit.
                    ' "99999999" becomes "2999-12-31 00:00:00", and "20251231" becomes "2025-12-31
                    ' 00:00:00". "00000000" is stored as an empty string.
                    If Trim(GetFinDate) = "" Then
                        dateFin = "1900-01-01 00:00:00"
                    ElseIf GetFinDate = "99999999" Then
                        dateFin = "2" & (Mid(GetFinDate, 2, 3)) & "-" & "12" & "-" & "31" & " 00:00:00"
                    ElseIf GetFinDate = "00000000" Then
                        dateFin = ""
                    Else
                        dateFin = "2" & (Mid(GetFinDate, 2, 3)) & "-" & (Mid(GetFinDate, 5, 2)) & "-" & (Mid(GetFinDate, 7, 2)) + " 00:00:00"

                    End If


                    ' Each line opens and closes its own connection. The code is looked up first,
                    ' and a result of precnt > 0 is taken to mean the row already exists.
                    SqlConn = ElnetoConn.OpenConnection("")
                    ' Every value put into the SQL text has its single quotes doubled, so a code
                    ' such as O'K stays one string literal.
                    Dim strsql As String = "select * From REFTRC Where TAR_CL = '" & GetTarCode.Replace("'", "''") & "' "
                    Dim mainsql As String = ""
                    Dim precnt As Integer = 0
                    precnt = Conn.SelectData(strsql, "cnt", SqlConn)
                    ' The delete and the insert run in one transaction, so a failed insert keeps the
                    ' old row.
                    Dim trans As SqlTransaction = SqlConn.BeginTransaction()
                    ' Both branches build the same INSERT. An existing code is deleted first, so
                    ' the import replaces the row instead of hitting a duplicate key. CRE_AME is
                    ' not written.
                    If precnt > 0 Then
                        Dim delstr As String = "delete from REFTRC Where TAR_CL = '" & GetTarCode.Replace("'", "''") & "'"
                        Conn.Update_Insert_Delete_Data(delstr, SqlConn, trans)

                        mainsql = "Insert Into REFTRC(TAR_CL,THAIDESCR,ENGDESCR,STR_DATE,FIN_DATE)"
                        mainsql &= "values('" & GetTarCode.Replace("'", "''") & "','" & GetthaiDesc.Replace("'", "''") & "','" & GetEngDesc.Replace("'", "''") & "','" & dateTo.Replace("'", "''") & "','" & dateFin.Replace("'", "''") & "')"


                      
                    Else
                        mainsql = "Insert Into REFTRC(TAR_CL,THAIDESCR,ENGDESCR,STR_DATE,FIN_DATE)"
                        mainsql &= "values('" & GetTarCode.Replace("'", "''") & "','" & GetthaiDesc.Replace("'", "''") & "','" & GetEngDesc.Replace("'", "''") & "','" & dateTo.Replace("'", "''") & "','" & dateFin.Replace("'", "''") & "')"
                 
                    End If
                    Conn.Update_Insert_Delete_Data(mainsql, SqlConn, trans)
                    trans.Commit()
                    Conn.CloseConnection(SqlConn)
                End While
                FileClose(infile)

                PopupWait.Close()
                MsgBox("Import Data Sucessful")

                ' Fill appends to the rows already loaded, so the dataset is cleared before the
                ' reload to avoid showing every row twice.
                sSQLrec.Clear()
                Call Set_DataGrid()
            Else
                PopupWait.Close()
            End If
        Catch ex As Exception
            ' Any failure during the import stops at that line. Rows written before it stay in the
            ' database; closing the connection rolls back the failed line's delete.
            FileClose(infile)
            Conn.CloseConnection(SqlConn)
            PopupWait.Close()
            MsgBox("Import Data Not Completed!!!")
            sSQLrec.Clear()
            Call Set_DataGrid()
        End Try
    End Sub
    ''' <summary>
    ''' Streams the response into the file in 4096-byte chunks until Read returns 0. FileMode.Create
    ''' overwrites any earlier file. Errors are only shown in a message box and never rethrown, so
    ''' the caller checks whether the file exists.
    ''' </summary>
    Private Sub Download_File(ByVal str_url As String, ByVal filename As String)
        Dim uri As New Uri(str_url)


        Dim path As String = My.Application.Info.DirectoryPath & "\download\"
        Dim response As HttpWebResponse
        Dim sr As Stream
        Try

            If Not Directory.Exists(path) Then
                MkDir(path)
            End If

            Dim request As System.Net.HttpWebRequest = HttpWebRequest.Create(uri)
            response = request.GetResponse
            sr = response.GetResponseStream()
            Dim readBytes As Integer
            Dim buffer() As Byte = New Byte(4096) {}
            Dim fstr As New FileStream(filename, System.IO.FileMode.Create)
            Do
                readBytes = sr.Read(buffer, 0, 4096)
                If readBytes > 0 Then fstr.Write(buffer, 0, readBytes)
            Loop While (readBytes > 0)
            fstr.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning!!")
        Finally
            If sr IsNot Nothing Then
                sr.Close()
            End If

            If response IsNot Nothing Then
                response.Close()
            End If
        End Try

    End Sub
    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        ' This only marks the row Deleted in sSQLrec. The database changes when Save sends the
        ' changes through the adapter.
        CType(DG_Country.CurrentRow.DataBoundItem, DataRowView).Delete() ' Mono's Rows.Remove drops only the grid row, not the bound one
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        ' The builder takes its INSERT, UPDATE and DELETE commands from sSQLda's select command.
        ' It therefore needs Set_DataGrid to have run on this adapter first.
        Dim sSQLcb As New SqlCommandBuilder(sSQLda)


        ' GetChanges returns Nothing when nothing is pending. In that case no update runs, and the
        ' grid is just reloaded below.
        changes = sSQLrec.GetChanges()
        If Not (changes Is Nothing) Then
            ' flagImport picks which table is written. When it is set, only the "Customer" table
            ' within the changes is sent; otherwise the live REFTRC table is.
            If flagImport = True Then
                Try
                    sSQLda.Update(changes.Tables("Customer"))
                    MessageBox.Show("Update Success", "RestrictedGoodsPermit")
                Catch ex As SqlException
                    Dim strRet As String = ""
                    ' The message is chosen by text in the server error: duplicate key, NULL in a
                    ' required column, or truncated data. Any other SqlException gets a general
                    ' message.
                    If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        strRet = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        strRet = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                        strRet = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        strRet = "Other Error is Not Save"
                    End If
                    MessageBox.Show(strRet, "RestrictedGoodsPermit")
                    ' Unlike the other branch, this one does not exit, so it falls through to the
                    ' reload and the pending edits are dropped.
                    Conn.CloseConnection(SqlConn)
                End Try
            Else
                Try
                    sSQLda.Update(sSQLrec.Tables("REFTRC"))
                    MessageBox.Show("Update Success", "RestrictedGoodsPermit")
                Catch ex As SqlException
                    Dim strRet As String = ""
                    If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        strRet = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        strRet = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                        strRet = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        strRet = "Other Error is Not Save"
                    End If
                    MessageBox.Show(strRet, "RestrictedGoodsPermit")
                    Conn.CloseConnection(SqlConn)
                    ' Exiting here skips the reload, so the user's unsaved edits stay in the grid
                    ' to be corrected and saved again.
                    Exit Sub
                Catch dbcEx As DBConcurrencyException
                    ' Another user changed or deleted the row meanwhile.
                    MessageBox.Show(dbcEx.Message, "RestrictedGoodsPermit")
                    Exit Sub
                End Try
            End If

        End If


        ' The reload only runs after a successful save, or when there were no changes or the
        ' flagImport branch failed. It also clears the path box and flagImport.
        sSQLrec.Clear()
        Call Set_DataGrid()
        txt_filename.Text = ""
        flagImport = False

    End Sub

    
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        ' Before this form closes, the main screen is shown as an MDI child of MainMenu. A failure
        ' there is reported but does not stop the close.
        Dim openFR As New mainscreen
        Try
            openFR.MdiParent = MainMenu
            openFR.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Me.Close()

    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        gbSearch.Visible = True
    End Sub

    ''' <summary>
    ''' intcount is a cursor shared between clicks. A match moves the current cell and sets the
    ''' cursor one row past it, so the next click finds the next match. The loop runs once for each
    ''' grid row but indexes by intcount. When the index passes the last row, the exception resets
    ''' intcount to 0, so the search wraps around. For example, with 5 rows and intcount at 3, rows
    ''' 3 and 4 are checked, then the wrap, then rows 0 to 2.
    ''' </summary>
    Private Sub btSearchGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchGB.Click
        If cbSearch.Text = "Tariff Code" Then
            '-----------Tariff code------------------
            For Each row As DataGridViewRow In DG_Country.Rows
                Try

                    ' The match is case-insensitive, uses substring containment, and skips null
                    ' cells.
                    If Not (IsDBNull(DG_Country.Rows(intcount).Cells(0).Value)) Then
                        If InStr(UCase(DG_Country.Rows(intcount).Cells(0).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Country.CurrentCell = DG_Country.Item(0, intcount)
                            intcount += 1
                            Exit Sub
                        End If
                    End If
                    intcount += 1
                Catch ex As Exception
                    intcount = 0
                End Try
            Next
            '----thai-----
        ElseIf cbSearch.Text = "THAIDESCR" Then
            For Each row As DataGridViewRow In DG_Country.Rows
                Try

                    ' The same cursor logic is applied to the Thai description column. intcount is
                    ' not reset when the column choice or search text changes, so the search
                    ' continues from the last position.
                    If Not (IsDBNull(DG_Country.Rows(intcount).Cells(1).Value)) Then
                        If InStr(UCase(DG_Country.Rows(intcount).Cells(1).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Country.CurrentCell = DG_Country.Item(1, intcount)
                            intcount += 1
                            Exit Sub
                        End If
                    End If
                    intcount += 1
                Catch ex As Exception
                    intcount = 0
                End Try
            Next
            '----english-----
        ElseIf cbSearch.Text = "ENGDESCR" Then
            For Each row As DataGridViewRow In DG_Country.Rows
                Try

                    ' The same cursor logic is applied to the English description column, index 2.
                    If Not (IsDBNull(DG_Country.Rows(intcount).Cells(2).Value)) Then
                        If InStr(UCase(DG_Country.Rows(intcount).Cells(2).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Country.CurrentCell = DG_Country.Item(2, intcount)
                            intcount += 1
                            Exit Sub
                        End If
                    End If
                    intcount += 1
                Catch ex As Exception
                    intcount = 0
                End Try
            Next

        End If

    End Sub

    ''' <summary>
    ''' Hides the search panel and clears the search text. intcount is left as it is, so a later
    ''' search resumes from the old position.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        txSearch.Text = ""
        gbSearch.Visible = False
    End Sub
End Class
