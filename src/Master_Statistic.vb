' Shows the REFTRS table in a grid where rows can be edited, deleted and saved back, and imports
' fixed-width text records into the same table. Import reads the file chosen with the browse
' button. When the filename box is empty, it instead downloads REFTRS.ZIP from modGParam.sURL,
' extracts it into the application's download folder and reads REFTRS.TXT. Each text line is cut
' into fields and its dates are reformatted. Any database row with the same TAR_CL and TAR_ST is
' deleted and the line is inserted in its place. Set_DataGrid fills the shared sSQLrec and sSQLda;
' the import and save handlers clear sSQLrec and call it again so the grid matches the database.
' Search keeps its position between clicks in intcount.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Net
Imports System.Net.Dns
Imports System.Data.Sql
Public Class Master_Statistic
    ''' <summary>
    ''' In the shown code, Conn runs all the SQL helper calls (adapters, selects, updates and
    ''' closing), while ElnetoConn is used only to open the connection they run on.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Dim ElnetoConn As New Cls_connection(StrEzyConn)
    ''' <summary>
    ''' sSQLrec holds the REFTRS table that is bound to the grid; edits in the grid change its rows,
    ''' and btn_Csave saves them.
    ''' </summary>
    Dim sSQLrec, cSQLrec, coSQLrec As New DataSet
    ''' <summary>
    ''' Set_DataGrid replaces this adapter on every load. btn_Csave builds its command builder on
    ''' it, so the generated save commands follow the most recent select.
    ''' </summary>
    Dim sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim Pre_Running As Integer
    Dim Pre_carrier As String
    Dim AnyData() As String
    Dim wItem As ListViewItem
    ''' <summary>
    ''' Chooses which table btn_Csave sends to Update: the "Customer" table of the pending changes
    ''' when True, the REFTRS table of sSQLrec when False. It is set back to False after the save
    ''' path finishes.
    ''' </summary>
    Dim flagImport As Boolean = False

    ''' <summary>
    ''' Opens a connection, fills REFTRS through a new adapter, binds the table to DG_Country and
    ''' sets the width and header text of ten columns by position, so the select must return at
    ''' least ten columns in that order. Any exception is swallowed after closing the connection; if
    ''' the fill fails, the grid stays unbound because DataSource was cleared first.
    ''' </summary>
    Private Sub Set_DataGrid()
        Try
            SqlConn = ElnetoConn.OpenConnection("")
            strsql = " Select * from REFTRS "
            ' The adapter is kept in sSQLda so that btn_Csave can later build insert, update and
            ' delete commands from this select.
            sSQLda = Conn.SelectDataAdapter(strsql, "REFTRS", SqlConn)
            ' Fill adds into the existing REFTRS table in sSQLrec rather than replacing it.
            ' btn_Csave clears the DataSet before calling this again.
            ' The grid is unbound first: Mono's grid, bound while Fill adds rows, moves into its new-row line.
            DG_Country.DataSource = Nothing
            sSQLda.Fill(sSQLrec, "REFTRS")
            With DG_Country
                .DataSource = sSQLrec.Tables("REFTRS")
                HookNewRow(DG_Country)
            End With

            Conn.CloseConnection(SqlConn)
            With DG_Country
                .Columns(0).Width = 100
                .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(0).HeaderText = "TAR_CL"

                .Columns(1).Width = 100
                .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(1).HeaderText = "TAR_ST"

                .Columns(2).Width = 250
                .Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(2).HeaderText = "THAIDESCR"

                .Columns(3).Width = 250
                .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(3).HeaderText = "ENGDESCR"

                .Columns(4).Width = 100
                .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(4).HeaderText = "G_UNIT"

                .Columns(5).Width = 100
                .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(5).HeaderText = "ANN_NO"

                .Columns(6).Width = 100
                .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(6).HeaderText = "ANN_DATE"

                .Columns(7).Width = 100
                .Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(7).HeaderText = "STR_DATE"

                .Columns(8).Width = 100
                .Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(8).HeaderText = "FIN_DATE"

                .Columns(9).Width = 0
                .Columns(9).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(9).HeaderText = "CRE_AME"

            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick a .txt file, starting in the current directory, and puts its path into
    ''' txt_filename, which btn_Import reads. RestoreDirectory puts the working directory back after
    ''' the dialog closes.
    ''' </summary>
    Private Sub btn_browe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browe.Click
        OPFile.InitialDirectory = Environment.CurrentDirectory
        OPFile.Title = "Open Text File"
        OPFile.Filter = "Text files (*.txt)|*.txt"
        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True

        If OPFile.ShowDialog() = DialogResult.OK Then
            txt_filename.Text = OPFile.FileName
        End If
    End Sub

    ''' <summary>
    ''' The grid is filled as soon as the form opens.
    ''' </summary>
    Private Sub Master_Tariff_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Set_DataGrid()
    End Sub
    ''' <summary>
    ''' Uses the Windows Shell COM objects to open the zip at path as a folder and copy its items
    ''' into distinationPath, creating that folder first. The zip is deleted afterwards.
    ''' </summary>
    Public Sub UnZip(ByVal path As String, ByVal distinationPath As String)
        Dim dir As New Shell32.Shell

        If Not Directory.Exists(distinationPath) Then

            Directory.CreateDirectory(distinationPath)
        End If

        Dim desFolder As Shell32.Folder = dir.NameSpace(distinationPath)

        Dim srcFile As Shell32.Folder = dir.NameSpace(path)

        ' Flag value 4 asks the shell not to show a progress dialog while copying.
        desFolder.CopyHere(srcFile.Items, 4)
        Kill(path)
    End Sub
    ''' <summary>
    ''' Fetches or opens the source file, then reads it line by line, writing each record to REFTRS
    ''' over a new connection. A success message appears only when the whole file was processed; on
    ''' any failure the rest of the file is skipped and the grid is reloaded.
    ''' </summary>
    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click
        Dim filename As String = txt_filename.Text
        Dim objWriter As System.IO.StreamWriter
        Dim processcode As Int16
        Dim s_data, Company_Register, Company_Name, Company_Address, Company_tel, Company_fax, TXT_ID, Bank_Account, Branch_code As String
        Dim ID_POS, Quantity As String
        Dim AnyData() As String
        Dim vtasign As String
        Dim vdasign As String
        Dim vtken As String
        Dim vdexpire As String
        Dim vcntasign As Integer
        Dim vusage_type As String
        Dim dashexist As String
        Dim ID_Corp As String
        Dim vpwdpost As String
        Dim vcustcode, vvatex, vtariff, vcatid, vunit, vunitcode, vunitprice As String
        Dim vbudgetcode, vbudgettype As String
        Dim vcontactor As String
        Dim resulttariff, resultcatid, resultbudgetcode As String
        Dim vcustaccid, vcorpno, vcustname, vcustregister, vauthregister As String
        Dim vauthposition, vbranch, vaddress, vmooban, vmoo, vthanon As String
        Dim vtrok, vthambol, vamphur, vprovince, vpostid, vofficetel, vfax As String
        Dim vemail, vcardtype, vcardno, vcardexpire As String
        Dim resulttruck As String
        Dim result As String
        Dim br As String
        Dim Tar_cl, Tar_st, THAIDESCR, ENGDESCR, G_UNIT, ANN_NO As String
        Dim ANN_DATE As String
        Dim sANN_DATE As String
        Dim fANN_DATE As String
        Dim STR_DATE As String
        Dim FIN_DATE As String
        Dim unitcode As String
        Dim unitname As String
        Dim annno As String

        Dim vNameentry As String
        Dim vtransitid As String
        Dim vrunno, vgendate, vgentime, vrecid, vrunnofrom, vrunnoto, vtotalno As String
        Dim irow, idx As Integer
        Dim Query, field, val As String
        Dim Pre_Running As Integer = 0

        dt = New DataTable("Customer")
        Dim dtColumn As DataColumn

        dtColumn = New DataColumn("TAR_CL")
        dtColumn.DataType = Type.GetType("System.String")
        dt.Columns.Add(dtColumn)

        dtColumn = New DataColumn("TAR_ST")
        dtColumn.DataType = Type.GetType("System.String")
        dt.Columns.Add(dtColumn)

        dtColumn = New DataColumn("THAIDESCR")
        dtColumn.DataType = Type.GetType("System.String")
        dt.Columns.Add(dtColumn)

        dtColumn = New DataColumn("ENGDESCR")
        dtColumn.DataType = Type.GetType("System.String")
        dt.Columns.Add(dtColumn)

        dtColumn = New DataColumn("G_UNIT")
        dtColumn.DataType = Type.GetType("System.String")
        dt.Columns.Add(dtColumn)

        dtColumn = New DataColumn("ANN_NO")
        dtColumn.DataType = Type.GetType("System.String")
        dt.Columns.Add(dtColumn)

        dtColumn = New DataColumn("ANN_DATE")
        dtColumn.DataType = Type.GetType("System.String")
        dt.Columns.Add(dtColumn)

        dtColumn = New DataColumn("STR_DATE")
        dtColumn.DataType = Type.GetType("System.String")
        dt.Columns.Add(dtColumn)

        dtColumn = New DataColumn("FIN_DATE")
        dtColumn.DataType = Type.GetType("System.String")
        dt.Columns.Add(dtColumn)

        dtColumn = New DataColumn("CRE_AME")
        dtColumn.DataType = Type.GetType("System.String")
        dt.Columns.Add(dtColumn)

        ' The wait popup is closed on every exit path below: after success, when no file exists,
        ' and in the catch block.
        PopupWait.Show()

        ' An empty filename box means the data is downloaded rather than taken from a local file.
        If Trim(txt_filename.Text) = "" Then
            Dim surl, seecpath, spath, datafile As String
            surl = modGParam.sURL & "REFTRS.ZIP"
            seecpath = My.Application.Info.DirectoryPath & "\download\REFTRS.ZIP"
            datafile = My.Application.Info.DirectoryPath & "\download\REFTRS.TXT"
            ' The old REFTRS.TXT is deleted first, so that if the download or extraction fails,
            ' the existence check below is false and nothing is imported from stale data.
            If System.IO.File.Exists(datafile) Then
                Kill(datafile)
            End If
            Download_File(surl, seecpath)
            ' Extraction runs only when the download produced the zip; Download_File reports its
            ' own errors and returns without throwing.
            If System.IO.File.Exists(seecpath) Then UnZip(seecpath, My.Application.Info.DirectoryPath & "\download\")
            txt_filename.Text = datafile

        End If


        Try
            If System.IO.File.Exists(txt_filename.Text) Then
                ' FreeFile returns an unused file number for the Visual Basic file I/O calls that
                ' follow.
                processcode = FreeFile()

                FileOpen(processcode, txt_filename.Text, OpenMode.Input, OpenAccess.Read)
                Do While Not EOF(processcode)
                    dr = dt.NewRow

                    s_data = LineInput(processcode)
                    ' The fixed-width layout uses 1-based Mid positions: TAR_CL 1–12, TAR_ST
                    ' 13–15, THAIDESCR 16–271, ENGDESCR 272–527, G_UNIT 528–530, ANN_NO 531–540,
                    ' then three 8-character dates at 541, 549 and 557, so a full record is 564
                    ' characters. On a shorter line, Mid returns a short or empty string, so
                    ' missing trailing fields become empty after Trim.
                    Tar_cl = Trim(Mid(s_data, 1, 12))
                    Tar_st = Trim(Mid(s_data, 13, 3))
                    THAIDESCR = Trim(Mid(s_data, 16, 256))
                    ENGDESCR = Trim(Mid(s_data, 272, 256))
                    G_UNIT = Trim(Mid(s_data, 528, 3))
                    ANN_NO = Trim(Mid(s_data, 531, 10))
                    ANN_DATE = Trim(Mid(s_data, 541, 8))
                    STR_DATE = Trim(Mid(s_data, 549, 8))
                    FIN_DATE = Trim(Mid(s_data, 557, 8))

                    ' Turns ANN_DATE into sANN_DATE. A blank value becomes "1900-01-01 00:00:00".
                    ' The values 99999999 and 00000000 fall back to the raw STR_DATE, so this
                    ' block must run before STR_DATE is rewritten below. Any other value is read
                    ' as yyyymmdd, so "12345678" becomes "1234-56-78 00:00:00".
                    If Trim(ANN_DATE) = "" Then
                        sANN_DATE = "1900-01-01 00:00:00"
                    Else
                        If ANN_DATE = "99999999" Then
                            sANN_DATE = Mid(STR_DATE, 1, 4) & "-" & Mid(STR_DATE, 5, 2) & "-" & Mid(STR_DATE, 7, 2) & " 00:00:00"
                        Else
                            If ANN_DATE = "00000000" Then
                                sANN_DATE = Mid(STR_DATE, 1, 4) & "-" & Mid(STR_DATE, 5, 2) & "-" & Mid(STR_DATE, 7, 2) & " 00:00:00"
                            Else
                                sANN_DATE = Mid(ANN_DATE, 1, 4) & "-" & Mid(ANN_DATE, 5, 2) & "-" & Mid(ANN_DATE, 7, 2) & " 00:00:00"
                            End If
                        End If
                    End If

                    ' A blank STR_DATE gets the 1900 default, 00000000 becomes an empty string,
                    ' and any other value is reformatted the same way as ANN_DATE.
                    If Trim(STR_DATE) = "" Then
                        STR_DATE = "1900-01-01 00:00:00"
                    Else
                        If STR_DATE = "00000000" Then
                            STR_DATE = ""
                        Else
                            STR_DATE = Mid(STR_DATE, 1, 4) & "-" & Mid(STR_DATE, 5, 2) & "-" & Mid(STR_DATE, 7, 2) & " 00:00:00"
                        End If
                    End If


                    ' A blank FIN_DATE becomes "1900-01-01" with no time part. Otherwise the first
                    ' digit is always replaced by "2": 99999999 gives "2999-12-31 00:00:00", and
                    ' "12345678" gives "2234-56-78 00:00:00". 00000000 becomes an empty string.
                    If Trim(FIN_DATE) = "" Then
                        FIN_DATE = "1900-01-01"
                    Else
                        If FIN_DATE = "99999999" Then
                            FIN_DATE = "2" & Mid(FIN_DATE, 2, 3) & "-12-31 00:00:00"
                        Else
                            If FIN_DATE = "00000000" Then
                                FIN_DATE = ""
                            Else
                                FIN_DATE = "2" & Mid(FIN_DATE, 2, 3) & "-" & Mid(FIN_DATE, 5, 2) & "-" & Mid(FIN_DATE, 7, 2) & " 00:00:00"
                            End If
                        End If
                    End If

                    ' Each line opens its own connection and closes it once its statements have
                    ' run.
                    SqlConn = ElnetoConn.OpenConnection("")
                    ' Every value placed in SQL text has its single quotes doubled so that it
                    ' stays inside its string literal.
                    Dim strsql As String = "select * From REFTRS Where TAR_CL = '" & Tar_cl.Replace("'", "''") & "' and TAR_ST = '" & Tar_st.Replace("'", "''") & "'"
                    Dim sqlinsert, sqldelete As String
                    sqlinsert = ""
                    Dim intRec As Integer = 0
                    intRec = Conn.SelectData(strsql, "cnt", SqlConn)
                    ' Both branches build the same insert. When the key already exists, its rows
                    ' are deleted first, so the insert replaces them instead of adding a
                    ' duplicate. CRE_AME is not supplied.
                    If intRec > 0 Then
                        sqldelete = "delete from REFTRS Where TAR_CL = '" & Tar_cl.Replace("'", "''") & "' and TAR_ST = '" & Tar_st.Replace("'", "''") & "'"
                        Conn.Update_Insert_Delete_Data(sqldelete, SqlConn)

                        sqlinsert = "Insert Into REFTRS(TAR_CL,TAR_ST,THAIDESCR,ENGDESCR,G_UNIT,ANN_NO,ANN_DATE,STR_DATE,FIN_DATE)"
                        sqlinsert = sqlinsert & "values('" & Tar_cl.Replace("'", "''") & "','" & Tar_st.Replace("'", "''") & "','" & THAIDESCR.Replace("'", "''") & "','" & ENGDESCR.Replace("'", "''") & "','" & G_UNIT.Replace("'", "''") & "','" & ANN_NO.Replace("'", "''") & "','" & sANN_DATE.Replace("'", "''") & "','" & STR_DATE.Replace("'", "''") & "','" & FIN_DATE.Replace("'", "''") & "')"
                    Else
                        sqlinsert = "Insert Into REFTRS(TAR_CL,TAR_ST,THAIDESCR,ENGDESCR,G_UNIT,ANN_NO,ANN_DATE,STR_DATE,FIN_DATE)"
                        sqlinsert = sqlinsert & "values('" & Tar_cl.Replace("'", "''") & "','" & Tar_st.Replace("'", "''") & "','" & THAIDESCR.Replace("'", "''") & "','" & ENGDESCR.Replace("'", "''") & "','" & G_UNIT.Replace("'", "''") & "','" & ANN_NO.Replace("'", "''") & "','" & sANN_DATE.Replace("'", "''") & "','" & STR_DATE.Replace("'", "''") & "','" & FIN_DATE.Replace("'", "''") & "')"
                    End If
                    Conn.Update_Insert_Delete_Data(sqlinsert, SqlConn)
                    Conn.CloseConnection(SqlConn)



                Loop
                FileClose(processcode)
                PopupWait.Close()


                MsgBox("Import Data Sucessful")
                ' The DataSet is emptied and reloaded so that the grid shows the imported rows.
                sSQLrec.Clear()
                Set_DataGrid()
            Else
                ' When no file exists, for example after a failed download, the popup closes
                ' without any message.
                PopupWait.Close()
            End If
        Catch ex As Exception
            ' Lines written before the failing one stay in the database, because each statement
            ' ran on its own.
            FileClose(processcode)
            PopupWait.Close()
            MsgBox("Import Data Not Completed!!!")
            sSQLrec.Clear()
            Set_DataGrid()
        End Try

    End Sub
    ''' <summary>
    ''' Streams the HTTP response for str_url into filename in 4096-byte chunks, creating the
    ''' download folder if needed. Errors are shown in a message box and swallowed, so the caller
    ''' has to check whether the file exists.
    ''' </summary>
    Private Sub Download_File(ByVal str_url As String, ByVal filename As String)
        Dim objHttpWebReq As HttpWebRequest
        Dim objHttpWebRes As HttpWebResponse
        Dim objStream As Stream
        Dim reqUrl As New Uri(str_url)

        Dim dirs As String = My.Application.Info.DirectoryPath & "\download\"
        Try

            Dim iRead As Integer
            ' A Visual Basic array declared as vBuf(4096) has 4097 elements; each read uses only
            ' the first 4096.
            Dim vBuf(4096) As Byte
            Dim oFS As FileStream


            If Not Directory.Exists(dirs) Then
                MkDir(dirs)
            End If


            objHttpWebReq = HttpWebRequest.Create(reqUrl)

            objHttpWebRes = objHttpWebReq.GetResponse

            objStream = objHttpWebRes.GetResponseStream
            oFS = New FileStream(filename, FileMode.Create)
            Do
                ' Read returns 0 only at the end of the stream, which ends the loop; a short read
                ' still writes exactly iRead bytes.
                iRead = objStream.Read(vBuf, 0, 4096)
                If iRead > 0 Then

                    oFS.Write(vBuf, 0, iRead)
                End If
            Loop While iRead > 0

            oFS.Close()
        Catch ex As Exception

            MessageBox.Show(ex.Message, "Warning!!")

        Finally
            ' The response stream and the response are closed even when the request or the copy
            ' failed.
            If objStream IsNot Nothing Then
                objStream.Close()
            End If

            If objHttpWebRes IsNot Nothing Then
                objHttpWebRes.Close()
            End If

        End Try

    End Sub
    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        ' Deleting through the DataRowView marks the row as Deleted in sSQLrec, so the next save
        ' sends a DELETE for it; nothing leaves the database until btn_Csave runs.
        CType(Me.DG_Country.CurrentRow.DataBoundItem, DataRowView).Delete() ' Mono's Rows.Remove drops only the grid row, not the bound one
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        ' The command builder attached to sSQLda generates insert, update and delete commands from
        ' the adapter's select when Update runs.
        Dim objsave As New SqlClient.SqlCommandBuilder(sSQLda)

        ' GetChanges returns Nothing when no row was added, changed or deleted; in that case the
        ' method just reloads the grid.
        changes = sSQLrec.GetChanges()
        If changes IsNot Nothing Then
            If flagImport = True Then
                Try
                    sSQLda.Update(changes.Tables("Customer"))
                    MessageBox.Show("Update Success", "RestrictedGoodsPermit")
                Catch ex As SqlClient.SqlException
                    Dim MSG As String = ""
                    ' The exception text is upper-cased and searched for DUPLICATE, CANNOT INSERT
                    ' THE VALUE NULL and TRUNCATED, and a Thai message is chosen for each;
                    ' anything else gets the English fallback. This branch has no Exit Sub, so
                    ' control continues to the reload below.
                    If (InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text)) > 0 Then
                        MSG = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf (InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text)) > 0 Then
                        MSG = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf (InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text)) > 0 Then
                        MSG = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        MSG = "Other Error is Not Save"
                    End If
                    MessageBox.Show(MSG, "RestrictedGoodsPermit")
                    Conn.CloseConnection(SqlConn)
                End Try

            Else
                Try
                    ' Update walks the whole table but issues commands only for rows whose state
                    ' is Added, Modified or Deleted.
                    sSQLda.Update(sSQLrec.Tables("REFTRS"))
                    MessageBox.Show("Update Success", "RestrictedGoodsPermit")
                Catch ex As SqlClient.SqlException
                    Dim MSG As String = ""
                    If (InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text)) > 0 Then
                        MSG = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf (InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text)) > 0 Then
                        MSG = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf (InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text)) > 0 Then
                        MSG = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        MSG = "Other Error is Not Save"
                    End If
                    MessageBox.Show(MSG, "RestrictedGoodsPermit")
                    Conn.CloseConnection(SqlConn)
                    Exit Sub
                Catch dbcEx As DBConcurrencyException
                    ' Another user changed or deleted the row meanwhile.
                    MessageBox.Show(dbcEx.Message, "RestrictedGoodsPermit")
                    Exit Sub
                End Try
            End If
        End If
        ' A failed Update has returned above, keeping the unsaved edits. The grid is reloaded
        ' from the database.
        sSQLrec.Clear()
        Set_DataGrid()
        ' Clearing the filename means the next Import downloads the zip again unless a file is
        ' browsed.
        txt_filename.Text = ""
        flagImport = False
    End Sub

    ''' <summary>
    ''' Opens a new mainscreen as an MDI child of MainMenu, then closes this form. If showing it
    ''' fails, the error is displayed but this form still closes.
    ''' </summary>
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Dim mainForm As New mainscreen
        Try
            mainForm.MdiParent = My.Forms.MainMenu
            mainForm.Show()
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
        Me.Close()
    End Sub
    ''' <summary>
    ''' Row index where the next search resumes; it keeps its value between clicks and is reset to 0
    ''' only when indexing runs past the last row.
    ''' </summary>
    Dim intcount As Integer = 0
    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        gbSearch.Visible = True
    End Sub

    ''' <summary>
    ''' cbSearch picks column 0, 2 or 3, and each row from intcount on is tested with a
    ''' case-insensitive substring match. A hit selects that cell and moves intcount past it, so the
    ''' next click finds the following match. When intcount passes the last row, Rows(intcount)
    ''' throws and the catch resets it to 0, so the search wraps to the top. An empty search text
    ''' matches the first non-null cell, because InStr returns 1 for an empty search string.
    ''' </summary>
    Private Sub btSearchGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchGB.Click
        If cbSearch.Text = "Tariff Code" Then
            For Each row As DataGridViewRow In DG_Country.Rows
                Try
                    If IsDBNull(DG_Country.Rows(intcount).Cells(0).Value) = False Then
                        If InStr(UCase(DG_Country.Rows(intcount).Cells(0).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            Me.DG_Country.CurrentCell = DG_Country(0, intcount)

                            intcount = intcount + 1
                            Exit For
                        End If

                    End If
                    intcount = intcount + 1
                Catch ex As Exception
                    intcount = 0
                End Try
            Next row
        ElseIf cbSearch.Text = "THAIDESCR" Then
            For Each row As DataGridViewRow In DG_Country.Rows
                Try
                    If IsDBNull(DG_Country.Rows(intcount).Cells(2).Value) = False Then
                        If InStr(UCase(DG_Country.Rows(intcount).Cells(2).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            Me.DG_Country.CurrentCell = DG_Country(2, intcount)

                            intcount = intcount + 1
                            Exit For
                        End If

                    End If
                    intcount = intcount + 1
                Catch ex As Exception
                    intcount = 0
                End Try
            Next row
        ElseIf cbSearch.Text = "ENGDESCR" Then
            For Each row As DataGridViewRow In DG_Country.Rows
                Try
                    If IsDBNull(DG_Country.Rows(intcount).Cells(3).Value) = False Then
                        If InStr(UCase(DG_Country.Rows(intcount).Cells(3).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            Me.DG_Country.CurrentCell = DG_Country(3, intcount)

                            intcount = intcount + 1
                            Exit For
                        End If

                    End If
                    intcount = intcount + 1
                Catch ex As Exception
                    intcount = 0
                End Try
            Next row
        End If

    End Sub

    ''' <summary>
    ''' Hides the search box and clears its text; intcount is left as it is, so the next search
    ''' continues from the last position.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        txSearch.Text = ""
        gbSearch.Visible = False
    End Sub

End Class
