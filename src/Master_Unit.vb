' Maintains the tblUnit table of unit codes and names through a grid form. Loading fills the
' shared dataset sSQLrec through the shared adapter sSQLda. The user can edit rows directly, or
' import a fixed-width text file, picked or downloaded, which replaces the grid's data with a new
' table and sets flagImport. Save takes one of two paths on that flag: a full replace of tblUnit
' with the imported rows, or a normal adapter update of the edited rows, and on success it reloads
' the grid. A search panel steps through matching rows using a cursor kept between clicks.
Imports System.Net

Public Class Master_Unit

    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Holds the grid's data: the tblUnit table after loading, or only the imported Customer table
    ''' after an import.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    ''' <summary>
    ''' Set_DataGrid fills this adapter and Save reuses it, where a command builder derives insert,
    ''' update and delete commands from its tblUnit select.
    ''' </summary>
    Dim sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    ''' <summary>
    ''' True from a successful file read until a successful save, and it decides which save path
    ''' runs.
    ''' </summary>
    Dim flagImport As Boolean = False
    ''' <summary>
    ''' Row index where the next search click starts; it survives between clicks and is not reset
    ''' when the panel is hidden.
    ''' </summary>
    Dim intcount As New Integer
    ''' <summary>
    ''' Loads all tblUnit rows into sSQLrec, binds the grid, then titles the first two columns. Fill
    ''' loads into the existing table instead of replacing it, which is why Save clears sSQLrec
    ''' before calling this again. Any error only closes the connection, leaving the grid as it was.
    ''' </summary>
    Private Sub Set_DataGrid()
        Try
            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from tblUnit "
            sSQLda = Conn.SelectDataAdapter(strsql, "tblUnit", SqlConn)
            sSQLda.Fill(sSQLrec, "tblUnit")
            With DG_Unit
                .DataSource = Nothing
                .DataSource = sSQLrec.Tables("tblUnit")
                HookNewRow(DG_Unit)
                Conn.CloseConnection(SqlConn)
                .Columns(0).Width = 80
                .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(0).HeaderText = "Unit Code"

                .Columns(1).Width = 200
                .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(1).HeaderText = "Unit Name"
            End With
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub
    ''' <summary>
    ''' Lets the user pick a .txt import file; cancelling leaves the previous name in place.
    ''' </summary>
    Private Sub btn_browe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browe.Click
        OPFile.InitialDirectory = System.Environment.CurrentDirectory
        OPFile.Title = "Open Text File"
        OPFile.Filter = "Text files (*.txt)|*.txt"
        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True
        If OPFile.ShowDialog() = DialogResult.OK Then
            txt_filename.Text = OPFile.FileName
        End If
    End Sub

    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Set_DataGrid()
    End Sub

    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click
        Dim vFilename As String = txt_filename.Text
        Dim vFilenum As Short
        Dim nRow As DataRow
        Dim i As Integer = 0
        Dim vpCode As String
        Dim vpName As String
        Dim rtotal As Integer
        Dim intIndex As Integer
        Dim dtTempDatabase As New DataTable
        ' A chosen file that is not there ends the import before anything is cleared, so the
        ' grid's edits still reach Save.
        If Trim(txt_filename.Text) <> "" And Not System.IO.File.Exists(txt_filename.Text) Then Exit Sub
        ' Drops every table, tblUnit included, so afterwards the dataset holds only what the
        ' import builds.
        sSQLrec.Tables.Clear()
        sSQLrec.Clear()
        dtTempDatabase.Clear()
        dtTempDatabase = New DataTable("Customer")

        Dim dtc2 As New DataColumn("UnitCode")
        dtc2.DataType = Type.GetType("System.String")
        dtTempDatabase.Columns.Add(dtc2)
        Dim dtc3 As New DataColumn("UnitName")
        dtc3.DataType = Type.GetType("System.String")
        dtTempDatabase.Columns.Add(dtc3)
        ' Keeps row 0 and the new-row line. With five data rows the count is 6 and rtotal is 4, so
        ' rows 4 down to 1 are removed, walking backward so the indexes still ahead don't shift.
        rtotal = DG_Unit.Rows.Count() - 2

        For intIndex = rtotal To 1 Step -1
            DG_Unit.Rows.Remove(DG_Unit.Rows(intIndex))
        Next

        ' With no file chosen, the unit list is fetched from sURL into the download folder. If
        ' that fails, Download_File only warns, so the existence check below decides whether
        ' anything is read.
        If Trim(txt_filename.Text) = "" Then
            Dim gtext As String
            Dim filename As String
            gtext = sURL + "RFUNT.txt"
            filename = My.Application.Info.DirectoryPath & "\download\Unit.txt"
            Download_File(gtext, filename)
            txt_filename.Text = filename
        End If
        If System.IO.File.Exists(txt_filename.Text) = True Then
            vFilenum = FreeFile()
            FileOpen(vFilenum, txt_filename.Text, OpenMode.Input, OpenAccess.Read)
            Do While Not EOF(vFilenum)
                nRow = dtTempDatabase.NewRow()
                Dim sData As String = ""
                sData = LineInput(vFilenum)
                ' Fixed-width layout: characters 1 to 3 are the code and 4 to 38 the name, both
                ' trimmed. A line such as "KG Kilogram" gives code "KG" and name "Kilogram";
                ' shorter lines just give shorter or empty values.
                vpCode = Trim(Mid(sData, 1, 3))
                vpName = Trim(Mid(sData, 4, 35))
                nRow.Item("UnitCode") = vpCode
                nRow.Item("UnitName") = vpName
                dtTempDatabase.Rows.Add(nRow)
            Loop
            FileClose(vFilenum)
            sSQLrec.Tables.Add(dtTempDatabase)
            ' The grid now shows only the imported rows, and nothing reaches the database until
            ' Save.
            DG_Unit.DataSource = sSQLrec.Tables("Customer")
            flagImport = True
        End If
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click

        ' Returns to the main screen as a child of MainMenu; this form closes even when showing
        ' that screen fails.
        Dim frm As New mainscreen
        Try
            frm.MdiParent = MainMenu
            frm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Me.Close()
    End Sub


    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        CType(DG_Unit.CurrentRow.DataBoundItem, DataRowView).Delete() ' Mono's Rows.Remove drops only the grid row, not the bound one
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        Dim sSql As String
        sSql = "delete from tblUnit"
        ' The builder has to exist before the update runs so the adapter has generated commands
        ' for the changed rows.
        Dim s As New SqlClient.SqlCommandBuilder(sSQLda)
        ' Nothing when no row was added, edited or deleted, in which case only the reload at the
        ' end runs.
        changes = sSQLrec.GetChanges()

        If Not changes Is Nothing Then
            If flagImport Then
                Try

                    SqlConn = Conn.OpenConnection("")
                    ' Import save empties tblUnit first. Every imported row is in the Added state,
                    ' so the update only inserts.
                    ' The delete and the inserts run in one transaction, so a failed insert leaves the old rows.
                    Conn.Replace_Data(sSql, sSQLda, changes.Tables("Customer"), SqlConn)
                    Conn.CloseConnection(SqlConn)
                    MessageBox.Show("Update Success", "RestrictedGoodsPermit")

                Catch ex As Exception
                    ' Exits before the reload, so the imported rows and flagImport stay and Save
                    ' can be retried.
                    Conn.CloseConnection(SqlConn)
                    MessageBox.Show(ex.Message, "RestrictedGoodsPermit")
                    Exit Sub
                End Try
            Else

                Try
                    sSQLda.Update(sSQLrec.Tables("tblUnit"))
                    MessageBox.Show("Update Success", "RestrictedGoodsPermit")
                Catch ex As SqlClient.SqlException
                    Dim strError As String = ""
                    ' Maps the SQL Server error text to a fixed message by substring: duplicate
                    ' keys, a missing required value, or a too-long field, with a generic message
                    ' for anything else. The edits stay in the grid for correction.
                    If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        strError = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"

                    ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        strError = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                        strError = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        strError = "Other Error is Not Save"
                    End If
                    MessageBox.Show(strError, "RestrictedGoodsPermit")
                    Conn.CloseConnection(SqlConn)
                    Exit Sub
                Catch dbcEx As DBConcurrencyException
                    ' Another user changed or deleted the row meanwhile.
                    MessageBox.Show(dbcEx.Message, "RestrictedGoodsPermit")
                    Exit Sub
                End Try
            End If
        End If

        ' Reached on success or when nothing changed. Empties the dataset so the refill doesn't
        ' stack on the old rows, then ends import mode.
        sSQLrec.Clear()
        Set_DataGrid()
        txt_filename.Text = ""
        flagImport = False
    End Sub

    ''' <summary>
    ''' Saves the HTTP response body at str_url to filename, creating the download folder first and
    ''' overwriting any existing file. The body is copied in chunks of at most 4096 bytes until Read
    ''' returns 0. Any failure shows a warning and returns without telling the caller, and the
    ''' response and its stream are closed either way.
    ''' </summary>
    Private Sub Download_File(ByVal str_url As String, ByVal filename As String)
        Dim wRemote As System.Net.HttpWebRequest
        Dim myWebResponse As System.Net.HttpWebResponse = Nothing
        Dim strResponseStream As System.IO.Stream = Nothing
        Dim UrlAddress As New Uri(str_url)
        Dim cDir As String = My.Application.Info.DirectoryPath & "\download\"
        Try
            If Not IO.Directory.Exists(cDir) Then
                MkDir(cDir)
            End If
            wRemote = WebRequest.Create(UrlAddress)
            myWebResponse = wRemote.GetResponse()
            strResponseStream = myWebResponse.GetResponseStream()
            Dim buff As Byte() = New [Byte](4096) {}
            Dim fstream As New IO.FileStream(filename, IO.FileMode.Create)
            Dim bytesRead As Integer
            Do
                bytesRead = strResponseStream.Read(buff, 0, 4096)
                If bytesRead > 0 Then
                    fstream.Write(buff, 0, bytesRead)
                End If
            Loop While bytesRead > 0
            fstream.Close()
        Catch eDownload As Exception
            MessageBox.Show(eDownload.Message, "Warning!!")
            Exit Sub
        Finally
            If strResponseStream IsNot Nothing Then
                strResponseStream.Close()
            End If
            If myWebResponse IsNot Nothing Then
                myWebResponse.Close()
            End If
        End Try
    End Sub

    Private Sub btSearch_Click(sender As System.Object, e As System.EventArgs) Handles btSearch.Click
        gbSearch.Visible = True
    End Sub

    ''' <summary>
    ''' Finds the next row, from intcount on, whose chosen column contains the search text, ignoring
    ''' case, and makes it current. The For Each only limits how many rows one click checks. Reading
    ''' past the last row throws, which resets intcount to 0, so the search wraps within the same
    ''' click. With matches at rows 2 and 5 and intcount 0, the first click selects row 2 and leaves
    ''' intcount at 3; the next click selects row 5. Empty search text matches every non-null cell,
    ''' since InStr returns 1 for an empty target.
    ''' </summary>
    Private Sub btSearchGB_Click(sender As System.Object, e As System.EventArgs) Handles btSearchGB.Click
        If cbSearch.Text = "Unit Code" Then
            For Each r As DataGridViewRow In DG_Unit.Rows
                Try
                    If Not IsDBNull(DG_Unit.Rows(intcount).Cells(0).Value) Then
                        If InStr(UCase(DG_Unit.Rows(intcount).Cells(0).Value), UCase((txSearch.Text)), CompareMethod.Text) > 0 Then
                            DG_Unit.CurrentCell = DG_Unit.Item(0, intcount)
                            intcount += 1
                            Exit For
                        End If
                    End If
                    intcount += 1
                Catch ex As Exception
                    intcount = 0
                End Try
            Next
        ElseIf cbSearch.Text = "Unit Name" Then
            For Each r As DataGridViewRow In DG_Unit.Rows
                Try
                    If Not IsDBNull(DG_Unit.Rows(intcount).Cells(1).Value) Then
                        If InStr(UCase(DG_Unit.Rows(intcount).Cells(1).Value), UCase((txSearch.Text)), CompareMethod.Text) > 0 Then
                            DG_Unit.CurrentCell = DG_Unit.Item(1, intcount)
                            intcount += 1
                            Exit For
                        End If
                    End If
                    intcount += 1
                Catch ex As Exception
                    intcount = 0
                End Try
            Next
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Hides the panel without resetting intcount, so a later search carries on from the last
        ' match.
        txSearch.Text = ""
        gbSearch.Visible = False
    End Sub
End Class
