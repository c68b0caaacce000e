' Keeps the port list in tblCtrlAgentPort, where each port belongs to a government code from
' tblGOVTax, and edits it through one grid. On load the grid's columns are built first and then
' filled from the database, and the DataSet and adapter behind it are kept in fields for Save.
' Import reads a fixed-width text file, either chosen locally or downloaded, into a separate "RTC"
' table and sets a flag. Save uses that flag to choose between replacing the whole table and
' writing back row edits. The government combo lists codes, fills the name box beside it, and can
' filter the grid; a search panel steps through the rows.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Array
Imports System.Net
Imports System.IO
Imports System.IO.StreamReader
Imports System.IO.StreamWriter

Public Class Master_Port
    ''' <summary>
    ''' Every query below opens its own connection through this wrapper and closes it again in both
    ''' the success and the error path.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Holds the grid's data: the "tblGOVTax" table (filled from tblCtrlAgentPort) while editing,
    ''' or the "RTC" table after an import; Save takes its changes from here.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    ''' <summary>
    ''' Result of the most recent lookup query; each loader overwrites it.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Adapter from the latest Set_DataGrid; Save builds its insert, update and delete commands
    ''' from this adapter's select.
    ''' </summary>
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    ''' <summary>
    ''' Shared by the import and the combo lookups; the import replaces it with a fresh table before
    ''' adding rows.
    ''' </summary>
    Dim dt As New DataTable
    Dim dr As DataRow
    ''' <summary>
    ''' Set by a successful import; Save reads it to decide whether to replace all rows or apply row
    ''' edits.
    ''' </summary>
    Dim flagImport As Boolean = False
    ''' <summary>
    ''' Row index where the next search resumes, kept between clicks so repeated searches step
    ''' forward.
    ''' </summary>
    Dim intcount As Integer = 0
    Dim bindingSource1 As New BindingSource


#Region "dropdown List Show code and dec"
    ''' <summary>
    ''' Drives the list from the keyboard: typing a printable key opens the list, and a control key
    ''' closes it.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As System.Windows.Forms.ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        With cbo
            If e.KeyCode = Keys.ShiftKey Then ' Shift, held for a capital, leaves the list as it is
            ElseIf e.KeyCode < 32 Then
                .DroppedDown = False
            ElseIf Not .DroppedDown Then
                .DroppedDown = True
            End If
        End With
    End Function
    ''' <summary>
    ''' Binds a combo to a lookup query: the display column is shown and the value column becomes
    ''' SelectedValue. A failed query leaves the combo as it was, with no message.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As System.Windows.Forms.ComboBox, ByVal display_name As String, ByVal value_name As String)
        Dim strMsg As Integer
        Try
            SqlConn = Conn.OpenConnection("")
            ds = Conn.SelectDataset(str_sql, table_name, SqlConn)
            With cb_name
                .DataSource = ds.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 300
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Sets the combo's text from a query instead of binding a list to it; cbGov_Leave uses this to
    ''' reduce "CODE | Name" to the code alone.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As System.Windows.Forms.ComboBox, ByVal display_name As String)
        Try
            Dim dt As New DataTable
            SqlConn = Conn.OpenConnection("")
            ds = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt = ds.Tables(table_name)
            ' With several rows, each one overwrites the text, so the last row wins; with no rows
            ' the text is left unchanged.
            For Each itm As DataRow In dt.Rows
                cb_name.Text = itm(display_name).ToString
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
    ''' Builds a grid combo column whose cells store value_name and show display_name. It is
    ''' returned even if the query fails, but then it has no list.
    ''' </summary>
    Private Function Set_DataGridCombo(ByVal str_sql As String, ByVal table_name As String, ByVal display_name As String, ByVal value_name As String, ByVal grid_name As String, ByVal wid As Integer, ByVal htext As String) As DataGridViewComboBoxColumn
        Dim comb_grid As New DataGridViewComboBoxColumn
        Try
            SqlConn = Conn.OpenConnection("")
            ds = Conn.SelectDataset(str_sql, table_name, SqlConn)
            With comb_grid
                .DataPropertyName = grid_name
                .HeaderText = htext
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Width = wid
                .DataSource = ds.Tables(table_name)
                .ValueMember = value_name
                .DisplayMember = display_name
                ' The open list is made 100 pixels wider than the column so longer names fit.
                .DropDownWidth = wid + 100
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
        Return comb_grid
    End Function
    ''' <summary>
    ''' The flag is applied as ReadOnly, so True makes the column read-only.
    ''' </summary>
    Private Function Set_DataGridText(ByVal grid_name As String, ByVal wid As Integer, ByVal enab As Boolean, ByVal htext As String) As DataGridViewTextBoxColumn
        Dim txcol As New DataGridViewTextBoxColumn
        With txcol
            .DataPropertyName = grid_name
            .HeaderText = htext
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Width = wid
            .ReadOnly = enab
        End With
        Return txcol
    End Function
    ''' <summary>
    ''' Resets the grid and rebuilds its three bound columns; it must run before Set_DataGrid so the
    ''' fill binds to these columns by DataPropertyName.
    ''' </summary>
    Private Sub GridStyle(ByVal dgview As DataGridView)
        dgview.DataSource = Nothing
        dgview.Columns.Clear()
        ' Empties the rows but keeps the tables, so the Fill that follows does not append to old
        ' rows.
        sSQLrec.Clear()
        dgview.Refresh()
        Dim str_sql As String
        With dgview
            str_sql = ""
            str_sql = "Select FNameTH as show, SName From tblGOVTax"
            ' GOVCode cells hold a tblGOVTax SName and show its FNameTH.
            .Columns.Add(Set_DataGridCombo(str_sql, "GOVCode", "show", "SName", "GOVCode", 200, "Goverment Name"))
            .Columns.Add(Set_DataGridText("Portcode", 150, True, "Port Code"))
            .Columns.Add(Set_DataGridText("FName", 250, True, "Port Name"))
        End With
    End Sub
    ''' <summary>
    ''' Loads ports, filtered by government code when one is given, into sSQLrec and binds the grid;
    ''' an empty gov loads every port.
    ''' </summary>
    Private Sub Set_DataGrid(Optional ByVal gov As String = "")
        Try
            SqlConn = Conn.OpenConnection("")
            If gov = "" Then
                strsql = " Select GOVCode,Portcode,FName from tblCtrlAgentPort "
            Else
                ' Quotes are doubled so a code such as O'X becomes 'O''X' in the SQL.
                strsql = " Select GOVCode,Portcode,FName from tblCtrlAgentPort where GOVCode = '" & Replace(gov, "'", "''") & "' "
            End If
            ' The table is named "tblGOVTax" in the DataSet even though the rows come from
            ' tblCtrlAgentPort; Save and the grid look it up by this name.
            sSQLda = Conn.SelectDataAdapter(strsql, "tblGOVTax", SqlConn)
            sSQLda.Fill(sSQLrec, "tblGOVTax")
            With DG_RTCPort
                .DataSource = sSQLrec.Tables("tblGOVTax")
                HookNewRow(DG_RTCPort)
                ' Overrides the read-only flag GridStyle put on the text columns, so all three
                ' columns are editable.
                .Columns(0).ReadOnly = False
                .Columns(1).ReadOnly = False
                .Columns(2).ReadOnly = False
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub
#End Region

    Private Sub btn_browe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browe.Click

        With OPFile
            .InitialDirectory = System.Environment.CurrentDirectory
            .Title = "Open Text File"
            .Filter = "Text files (*.txt)|*.txt"
            .FilterIndex = 1
            .RestoreDirectory = True
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                txt_filename.Text = .FileName
            Else
                Exit Sub
            End If
        End With
    End Sub


    ''' <summary>
    ''' Columns first, data second; reversed, the fill would have no styled columns to bind to.
    ''' </summary>
    Private Sub Master_RTCPort_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call GridStyle(DG_RTCPort)
        Call Set_DataGrid()
    End Sub

    ''' <summary>
    ''' Reads a fixed-width port file into a new "RTC" table and shows it in place of the database
    ''' rows, waiting for Save.
    ''' </summary>
    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click
        Dim file As String = txt_filename.Text
        Dim FileNum As Short
        Dim rowno As Integer = 0
        ' A chosen file that is not there ends the import before anything is cleared, so the
        ' grid's edits still reach Save.
        If Trim(txt_filename.Text) <> "" And Not System.IO.File.Exists(txt_filename.Text) Then Exit Sub
        ' The previous tables are dropped, so any unsaved grid edits are lost from here on.
        sSQLrec.Tables.Clear()
        sSQLrec.Clear()
        dt.Clear()
        dt = New DataTable("RTC")
        Dim RTCMain, FileName, filedetail As String
        Dim Fieldstr() As Integer
        Dim i As Integer
        Dim Port, PortName As String
        Dim pno As New DataColumn("PortNo")
        pno.DataType = Type.GetType("System.String")
        dt.Columns.Add(pno)
        Dim cd As New DataColumn("PortName")
        cd.DataType = Type.GetType("System.String")
        dt.Columns.Add(cd)

        ' Rows are removed backward so each removal leaves the indexes still to be visited
        ' unchanged; the last row, the grid's new-row placeholder when adding is allowed, is not
        ' touched.
        For i = DG_RTCPort.Rows.Count - 2 To 1 Step -1
            DG_RTCPort.Rows.Remove(DG_RTCPort.Rows(i))
        Next i
        ' With no file chosen, the list is downloaded into the download folder, and that path
        ' takes the file name's place.
        If Trim(txt_filename.Text) = "" Then
            FileName = sURL & "RFARS.TXT"
            filedetail = My.Application.Info.DirectoryPath & "\download\AreaCode.txt"
            Call Download_File(FileName, filedetail)
            txt_filename.Text = filedetail
        End If
        ' A failed download leaves no file, so the import stops here with the grid already
        ' emptied.
        If System.IO.File.Exists(txt_filename.Text) Then
            FileNum = FreeFile()
            FileOpen(FileNum, txt_filename.Text, OpenMode.Input, OpenAccess.Read)
            Do While Not EOF(FileNum)
                dr = dt.NewRow
                RTCMain = LineInput(FileNum)
                ' Columns 1-4 are the port code and 35 columns from position 5 are its name, each
                ' trimmed. For example, "AB12Main Wharf" gives "AB12" and "Main Wharf"; a line
                ' shorter than 5 characters gives an empty name.
                Port = Trim(Mid$(RTCMain, 1, 4))
                PortName = Trim(Mid$(RTCMain, 5, 35))
                dr("PortNo") = Port
                dr("PortName") = PortName
                ' Every line, blank ones included, becomes a row in the Added state, which is what
                ' Save's GetChanges picks up.
                dt.Rows.Add(dr)
            Loop
            Fieldstr = New Integer() {FileNum}
            FileClose(Fieldstr)
            sSQLrec.Tables.Add(dt)
            DG_RTCPort.DataSource = sSQLrec.Tables("RTC")
            flagImport = True
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Opens the main screen as an MDI child and closes this form even if showing that screen
    ''' fails.
    ''' </summary>
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Dim objChild As mainscreen
        objChild = New mainscreen
        Try
            objChild.MdiParent = MainMenu
            objChild.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        CType(DG_RTCPort.CurrentRow.DataBoundItem, DataRowView).Delete() ' Mono's Rows.Remove drops only the grid row, not the bound one
    End Sub

    ''' <summary>
    ''' Writes pending grid changes and then reloads the grid; an error exits early so the unsaved
    ''' edits stay on screen.
    ''' </summary>
    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        Dim strSQL As String = "delete from tblCtrlAgentPort"
        ' The builder derives the adapter's write commands from its select, which needs a key
        ' column in that select.
        Dim objcmb As SqlCommandBuilder = New SqlCommandBuilder(sSQLda)
        ' Nothing means there are no added, changed or deleted rows, so the code goes straight to
        ' the reload.
        changes = sSQLrec.GetChanges()
        If Not changes Is Nothing Then
            If flagImport = True Then
                Try
                    'insert data, must delete old data
                    SqlConn = Conn.OpenConnection("")
                    ' Every existing row is deleted first, so the imported list replaces the whole
                    ' table instead of being added to it.
                    ' The delete and the inserts run in one transaction, so a failed insert leaves the old rows.
                    Call Conn.Replace_Data(strSQL, sSQLda, changes.Tables("RTC"), SqlConn)
                    Call Conn.CloseConnection(SqlConn)
                    MessageBox.Show("Update Success", "RestrictedGoodsPermit")
                Catch ex As Exception
                    Call Conn.CloseConnection(SqlConn)
                    MessageBox.Show(ex.Message, "RestrictedGoodsPermit")
                    Exit Sub
                End Try
            Else
                Try
                    ' Inserts, updates and deletes rows by their row state; the adapter opens and
                    ' closes its own connection for this.
                    sSQLda.Update(sSQLrec.Tables("tblGOVTax"))
                    MessageBox.Show("Update Success", "RestrictedGoodsPermit")
                Catch sqlEx As SqlException
                    Dim msg As String = ""
                    ' Errors are classified by searching the upper-cased server message, and
                    ' duplicate key, null insert and truncation each get their own user message.
                    If InStr(UCase(sqlEx.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        msg = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(sqlEx.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        msg = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(sqlEx.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                        msg = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        msg = "Other Error is Not Save"
                    End If
                    MessageBox.Show(msg, "RestrictedGoodsPermit")
                    Call Conn.CloseConnection(SqlConn)
                    Exit Sub
                Catch dbcEx As DBConcurrencyException
                    ' Another user changed or deleted the row meanwhile.
                    MessageBox.Show(dbcEx.Message, "RestrictedGoodsPermit")
                    Exit Sub
                End Try
            End If
        End If
        ' Reloads with the combo's text as the filter and clears the file name, so the next import
        ' without a chosen file downloads again.
        Call GridStyle(DG_RTCPort)
        Call Set_DataGrid(cbGov.Text)
        txt_filename.Text = ""
    End Sub
    ''' <summary>
    ''' Streams a URL into a local file, replacing any existing file; errors are shown and
    ''' swallowed, so callers check whether the file exists.
    ''' </summary>
    Private Sub Download_File(ByVal str_url As String, ByVal filename As String)
        Dim path As String
        Dim request As HttpWebRequest
        Dim response As HttpWebResponse = Nothing
        Dim reader As Stream = Nothing
        Dim address As New Uri(str_url)
        ' Only the folder is made here; the target file comes from the caller, which places it in
        ' this folder.
        path = My.Application.Info.DirectoryPath & "\download\"

        Try
            If Not System.IO.Directory.Exists(path) Then MkDir(path)

            request = WebRequest.Create(address)
            response = request.GetResponse()
            ' Get the stream containing content returned by the server.
            reader = response.GetResponseStream()
            ' A VB array bound is the upper index, so this holds 4097 bytes, of which reads use
            ' 4096.
            Dim buffer As Byte() = New [Byte](4096) {}
            Dim fsSource = New FileStream(filename, FileMode.Create)
            Dim intBytesRead As Integer
            Do
                ' Read returns 0 only at the end of the stream, which ends the loop; shorter reads
                ' are written as they come.
                intBytesRead = reader.Read(buffer, 0, 4096)
                If intBytesRead > 0 Then
                    fsSource.Write(buffer, 0, intBytesRead)
                End If
            Loop While intBytesRead > 0
            fsSource.Close()

        Catch e As Exception
            MessageBox.Show(e.Message, "Warning!!")
        Finally
            If reader IsNot Nothing Then reader.Close()
            If response IsNot Nothing Then response.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the grid filtered by the combo's current text.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Call GridStyle(DG_RTCPort)
        Call Set_DataGrid(cbGov.Text)
    End Sub

    ''' <summary>
    ''' Reloads the list each time it opens, with items shown as "SName | FNameTH" and SName as the
    ''' value.
    ''' </summary>
    Private Sub cbGov_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.DropDown
        Dim strSQL As String
        strSQL = " Select SName,SName +' | '+FNameTH as show from tblGOVTax order by SName"
        Call Set_Dropdown(strSQL, "tblFac", cbGov, "show", "SName")
    End Sub

    Private Sub cbGov_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbGov.KeyDown
        Call DDLshowlist(cbGov, e)
    End Sub

    ''' <summary>
    ''' After a list pick the text reads "CODE | Name"; this replaces it with the code and puts the
    ''' full name in txGov.
    ''' </summary>
    Private Sub cbGov_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.Leave
        Dim strsql As String
        Dim ss() As String
        Dim strcode As String = ""
        ss = Split(cbGov.Text, "|")
        ' A text with no bar, such as one already reduced to the code, is skipped, so a second
        ' Leave or LostFocus does nothing.
        If UBound(ss) > 0 Then
            strcode = " Select * from tblGOVTax where SName = '" & Replace(ss(0), "'", "''") & "'"
            Call Set_Dropdown2(strcode, "SName", cbGov, "SName")
            SqlConn = Conn.OpenConnection("")
            ' SQL Server ignores trailing spaces in = comparisons, so the space left before the
            ' bar does not stop the match.
            strsql = " Select * from tblGOVTax where SName = '" & Replace(ss(0), "'", "''") & "'"
            ds = Conn.SelectDataset(strsql, "tblGOVTax", SqlConn)
            dt = ds.Tables("tblGOVTax")
            For Each dr In dt.Rows
                txGov.Text = dr("FNameTH").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If

    End Sub

    ''' <summary>
    ''' Same work as cbGov_Leave; whichever of the two runs second finds no bar and does nothing.
    ''' </summary>
    Private Sub cbGov_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.LostFocus
        Dim strsql As String
        Dim ss() As String
        Dim strcode As String = ""
        ss = Split(cbGov.Text, "|")
        If UBound(ss) > 0 Then
            strcode = " Select * from tblGOVTax where SName = '" & Replace(ss(0), "'", "''") & "'"
            Call Set_Dropdown2(strcode, "SName", cbGov, "SName")
            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from tblGOVTax where SName = '" & Replace(ss(0), "'", "''") & "'"
            ds = Conn.SelectDataset(strsql, "tblGOVTax", SqlConn)
            dt = ds.Tables("tblGOVTax")
            For Each dr In dt.Rows
                txGov.Text = dr("FNameTH").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If

    End Sub

    ''' <summary>
    ''' Fills txGov from the selected item without changing the combo's text.
    ''' </summary>
    Private Sub cbGov_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.SelectedValueChanged
        Dim strsql As String
        Dim ss() As String
        Dim strcode As String = ""
        ss = Split(cbGov.Text, "|")
        If UBound(ss) > 0 Then
            Try
                SqlConn = Conn.OpenConnection("")
                strsql = " Select * from tblGOVTax where SName = '" & Replace(ss(0), "'", "''") & "'"
                ds = Conn.SelectDataset(strsql, "tblGOVTax", SqlConn)
                dt = ds.Tables("tblGOVTax")
                For Each dr In dt.Rows
                    txGov.Text = dr("FNameTH").ToString
                Next
                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                Conn.CloseConnection(SqlConn)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as cbGov_SelectedValueChanged, raised when the user commits a choice from the
    ''' list.
    ''' </summary>
    Private Sub cbGov_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.SelectionChangeCommitted
        Dim strsql As String
        Dim ss() As String
        Dim strcode As String = ""
        ss = Split(cbGov.Text, "|")
        If UBound(ss) > 0 Then
            Try
                SqlConn = Conn.OpenConnection("")
                strsql = " Select * from tblGOVTax where SName = '" & Replace(ss(0), "'", "''") & "'"
                ds = Conn.SelectDataset(strsql, "tblGOVTax", SqlConn)
                dt = ds.Tables("tblGOVTax")
                For Each dr In dt.Rows
                    txGov.Text = dr("FNameTH").ToString
                Next
                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                Conn.CloseConnection(SqlConn)
            End Try
        End If
    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        gbSearch.Visible = True
    End Sub

    ''' <summary>
    ''' Finds the next row, from intcount onward, whose Port Code (column 1) or Port Name (column 2)
    ''' contains the search text, ignoring case, and wraps to the top.
    ''' </summary>
    Private Sub btSearchGB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSearchGB.Click
        If cbSearch.Text = "Port Code" Then
            Dim Row As DataGridViewRow
            ' The loop variable is unused; the loop only caps the attempts at the row count while
            ' intcount chooses the row.
            For Each Row In DG_RTCPort.Rows
                Try
                    If Not IsDBNull(DG_RTCPort.Rows(intcount).Cells(1).Value) Then
                        ' An empty search text matches the first non-null row it reaches.
                        If InStr(UCase(DG_RTCPort.Rows(intcount).Cells(1).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            ' With five rows and a match at row 3, this click selects row 3 and
                            ' the next click resumes at row 4.
                            DG_RTCPort.CurrentCell = DG_RTCPort.Item(1, intcount)
                            intcount = intcount + 1
                            Exit For
                        End If
                    End If
                    intcount = intcount + 1
                Catch ex As Exception
                    ' Indexing past the last row throws, and the reset here makes the next click
                    ' start again at row 0.
                    intcount = 0
                End Try
            Next
        ElseIf cbSearch.Text = "Port Name" Then
            Dim Row As DataGridViewRow
            For Each Row In DG_RTCPort.Rows
                Try
                    If Not IsDBNull(DG_RTCPort.Rows(intcount).Cells(2).Value) Then
                        If InStr(UCase(DG_RTCPort.Rows(intcount).Cells(2).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_RTCPort.CurrentCell = DG_RTCPort.Item(2, intcount)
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
    ''' Hides the search panel and clears the text, but intcount keeps its position.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        txSearch.Text = ""
        gbSearch.Visible = False
    End Sub
End Class
