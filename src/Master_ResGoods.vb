' Maintains the restricted-goods master list in a grid. On load the grid gets a combo column for
' the government code and two text columns, then is filled from tblRestrictedGoods through the
' adapter kept in sSQLda and the dataset sSQLrec. Rows can be edited in place and saved through
' that adapter. Or the whole list can be replaced by importing a fixed-width text file, which is
' downloaded first when no file name is given; the import sets flagImport so Save takes the
' replace path. The cbGov combo filters the grid by government code and fills txGov with the
' matching name, and GridStyle must run before each Set_DataGrid because it clears sSQLrec and
' rebuilds the columns the fill binds to.
Imports System.IO
Imports System.Data.SqlClient
Public Class Master_ResGoods
    ''' <summary>
    ''' Methods that query open a connection through this helper into the module-wide
    ''' modGParam.SqlConn and close it again before returning.
    ''' </summary>
    Private Conn As New Cls_connection(modGParam.StrConn)
    ''' <summary>
    ''' Holds the grid's data: table tblPort from the database fill and, after an import, table RTC.
    ''' GetChanges on it decides whether Save writes anything.
    ''' </summary>
    Dim sSQLrec As New DataSet
    ''' <summary>
    ''' Scratch dataset replaced by each lookup query for the combos and the government name.
    ''' </summary>
    Dim cSQLrec As New DataSet
    Dim ds As New DataSet
    ''' <summary>
    ''' Adapter from the latest Set_DataGrid call. Save builds its insert, update and delete
    ''' commands from its select, so it must belong to the query that filled tblPort.
    ''' </summary>
    Dim sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    ''' <summary>
    ''' Set by a successful import and never reset in this class, so from then on every Save takes
    ''' the replace path.
    ''' </summary>
    Dim flagImport As Boolean = False
    ''' <summary>
    ''' Row index where the next search resumes. It persists across clicks, so repeated searches
    ''' step through the matches.
    ''' </summary>
    Dim intcount As Integer = 0
    Dim bindingSource1 As New BindingSource()
    ''' <summary>
    ''' Opens the combo's list while the user types and closes it on control keys. ShiftKey is 16,
    ''' so it has to be tested before the below-32 branch, or typing a capital would close the list.
    ''' Returns nothing.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        With cbo
            If e.KeyCode = Keys.ShiftKey Then ' Shift, held for a capital, leaves the list as it is
            ElseIf e.KeyCode < 32 Then
                .DroppedDown = False
            Else
                If Not .DroppedDown Then
                    .DroppedDown = True
                End If
            End If
        End With
    End Function
    ''' <summary>
    ''' Binds the combo to the table the query returns, kept in cSQLrec under table_name, showing
    ''' display_name and storing value_name. On any error it only closes the connection, shows no
    ''' message and may leave the combo unbound or partly set.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            modGParam.SqlConn = Conn.OpenConnection("")
            cSQLrec = Conn.SelectDataset(str_sql, table_name, modGParam.SqlConn)
            With cb_name
                .DataSource = cSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 300
            End With
            Conn.CloseConnection(modGParam.SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(modGParam.SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Replaces the combo's text with the display_name value of the query's rows, so a picked "code
    ''' | name" becomes just the code. With no rows the text stays as it was.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim dt1 As DataTable
            dt1 = New DataTable
            modGParam.SqlConn = Conn.OpenConnection("")
            cSQLrec = Conn.SelectDataset(str_sql, table_name, modGParam.SqlConn)
            dt1 = cSQLrec.Tables(table_name)
            ' Each row overwrites the text, so with several matches the last one wins.
            For Each r As DataRow In dt1.Rows
                cb_name.Text = r(display_name).ToString
            Next
            With cb_name
                .ValueMember = display_name
            End With
            Conn.CloseConnection(modGParam.SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(modGParam.SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Builds a grid combo column bound to the data property grid_name. Its list comes from the
    ''' query; the cell stores value_name and shows display_name. On a query error the column is
    ''' still returned, but without a list.
    ''' </summary>
    Private Function Set_DataGridCombo(ByVal str_sql As String, ByVal table_name As String, ByVal display_name As String, ByVal value_name As String, ByVal grid_name As String, ByVal wid As Integer, ByVal htext As String) As DataGridViewComboBoxColumn
        Dim dccType As New DataGridViewComboBoxColumn
        Try
            modGParam.SqlConn = Conn.OpenConnection("")

            cSQLrec = Conn.SelectDataset(str_sql, table_name, modGParam.SqlConn)
            With dccType
                .DataPropertyName = grid_name
                .HeaderText = htext
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Width = wid
                .DataSource = cSQLrec.Tables(table_name)
                .ValueMember = value_name
                .DisplayMember = display_name
                ' Example: wid 200 gives a column 200 wide with a 300-wide drop-down.
                .DropDownWidth = wid + 100
            End With

            Conn.CloseConnection(modGParam.SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(modGParam.SqlConn)
        End Try
        Return dccType
    End Function
    ''' <summary>
    ''' Builds a text column bound to grid_name. The enab argument goes straight to ReadOnly, so
    ''' True makes the column read-only.
    ''' </summary>
    Private Function Set_DataGridText(ByVal grid_name As String, ByVal wid As Integer, ByVal enab As Boolean, ByVal htext As String) As DataGridViewTextBoxColumn
        Dim tbtxt As New DataGridViewTextBoxColumn
        With tbtxt
            .DataPropertyName = grid_name
            .HeaderText = htext
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Width = wid
            .ReadOnly = enab
        End With
        Return tbtxt
    End Function


    ''' <summary>
    ''' Resets the grid before a fill by dropping its binding and columns and clearing the rows of
    ''' every table in sSQLrec, which discards unsaved edits. The new columns bind by
    ''' DataPropertyName, so the filled table needs the columns GOVCode, RestrictedGoodsCode and
    ''' RestrictedGoodsDesc.
    ''' </summary>
    Private Sub GridStyle(ByVal dgview As DataGridView)
        dgview.DataSource = Nothing
        dgview.Columns.Clear()
        ' Without this, the next Fill into the existing tblPort could add the same rows again on
        ' top of the old ones.
        sSQLrec.Clear()
        dgview.Refresh()
        Dim str_sql As String = ""
        With dgview
            str_sql = "Select FNameTH as show, SName From tblGOVTax"
            ' The GOVCode cell stores SName from tblGOVTax but shows FNameTH.
            .Columns.Add(Set_DataGridCombo(str_sql, "GOVCode", "show", "SName", "GOVCode", 200, "Goverment Name"))
            .Columns.Add(Set_DataGridText("RestrictedGoodsCode", 150, True, "RestrictedGoods Code"))
            .Columns.Add(Set_DataGridText("RestrictedGoodsDesc", 200, True, "RestrictedGoods Desc."))

        End With

    End Sub
    ''' <summary>
    ''' Loads tblRestrictedGoods into sSQLrec as table tblPort, with either all rows or only one
    ''' government's rows, and binds the grid to it. The adapter stays in sSQLda for Save. Quotes in
    ''' gov are doubled, so O'X becomes O''X inside the literal. On an error the connection is
    ''' closed and nothing is shown.
    ''' </summary>
    Private Sub Set_DataGrid(Optional ByVal gov As String = "")
        Try
            modGParam.SqlConn = Conn.OpenConnection("")
            ' An empty gov, as on load, lists every row.
            If gov = "" Then
                modGParam.strsql = " Select GOVCode,RestrictedGoodsCode,RestrictedGoodsDesc from tblRestrictedGoods "
            Else
                modGParam.strsql = " Select GOVCode,RestrictedGoodsCode,RestrictedGoodsDesc from tblRestrictedGoods where GOVCode = '" & Replace(gov, "'", "''") & "' "
            End If
            ' The table is named tblPort whatever the query is, and Save updates it by that name.
            sSQLda = Conn.SelectDataAdapter(modGParam.strsql, "tblPort", modGParam.SqlConn)
            sSQLda.Fill(sSQLrec, "tblPort")
            With DG_RTCPort
                .DataSource = sSQLrec.Tables("tblPort")
                HookNewRow(DG_RTCPort)
                ' Undoes the ReadOnly that GridStyle set on the two text columns, so all three
                ' columns can be edited.
                .Columns(0).ReadOnly = False
                .Columns(1).ReadOnly = False
                .Columns(2).ReadOnly = False
            End With
            Conn.CloseConnection(modGParam.SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(modGParam.SqlConn)
        End Try
    End Sub
    ''' <summary>
    ''' Only fills txt_filename; Import reads whatever path that box holds.
    ''' </summary>
    Private Sub btn_browe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browe.Click
        OPFile.InitialDirectory = Environment.CurrentDirectory
        OPFile.Title = "Open Text File"
        OPFile.Filter = "Text files (*.txt)|*.txt"
        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True
        If OPFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_filename.Text = OPFile.FileName
        End If
    End Sub

    Private Sub Master_RTCPort_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The columns must exist before Set_DataGrid binds the data to them.
        GridStyle(DG_RTCPort)

        Set_DataGrid()
    End Sub
    ''' <summary>
    ''' Reads a fixed-width text file into a new table RTC with the columns PortNo and PortName,
    ''' shows it in the grid and sets flagImport. With no file name it first downloads RFARS.TXT
    ''' from modGParam.sURL into download\AreaCode.txt under the application folder and uses that
    ''' file.
    ''' </summary>
    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click
        Dim filename As String = txt_filename.Text
        Dim fn As Short
        Dim str As String
        Dim i As Integer = 0
        Dim PortNo, PortName As String

        dt = New DataTable("RTC")
        Dim dtCol As DataColumn = New DataColumn("PortNo")
        dtCol.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(dtCol)

        dtCol = New DataColumn("PortName")
        dtCol.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(dtCol)

        ' Removes rows from the second-last down to index 1, going backwards so that a removal
        ' doesn't shift rows still to be visited. Example: with 5 rows it removes rows 3, 2 and 1,
        ' keeping row 0 and the last row, which is the new-row placeholder when the grid allows
        ' adding.
        For i = DG_RTCPort.Rows.Count - 2 To 1 Step -1
            DG_RTCPort.Rows.Remove(DG_RTCPort.Rows(i))
        Next
        If Trim(txt_filename.Text) = "" Then
            Dim sSourceURL As String
            Dim sDestinationPath As String
            sSourceURL = modGParam.sURL & "RFARS.TXT"
            sDestinationPath = My.Application.Info.DirectoryPath & "\download\AreaCode.txt"
            Download_File(sSourceURL, sDestinationPath)
            txt_filename.Text = sDestinationPath
        End If

        ' If the file is missing, as after a failed download, nothing changes and no message is
        ' shown here.
        If System.IO.File.Exists(txt_filename.Text) = True Then
            fn = FreeFile()
            FileOpen(fn, txt_filename.Text, OpenMode.Input, OpenAccess.Read, OpenShare.Default)

            Do While Not EOF(fn)
                dr = dt.NewRow()
                str = LineInput(fn)
                ' Characters 1 to 4 are the number and 5 to 39 the name, each trimmed. Example:
                ' "AB12Some Port" gives PortNo "AB12" and PortName "Some Port". A line shorter
                ' than 5 characters gives an empty name.
                PortNo = Trim(Mid(str, 1, 4))
                PortName = Trim(Mid(str, 5, 35))
                dr("PortNo") = PortNo
                dr("PortName") = PortName
                ' Rows added this way are in the Added state, so GetChanges in Save returns every
                ' imported line.
                dt.Rows.Add(dr)
            Loop

            FileClose(fn)
            ' A second import replaces the table of the first.
            If sSQLrec.Tables.Contains("RTC") Then sSQLrec.Tables.Remove("RTC")
            sSQLrec.Tables.Add(dt)
            DG_RTCPort.DataSource = sSQLrec.Tables("RTC")
            flagImport = True

        End If
    End Sub

    ''' <summary>
    ''' Shows the main screen as a child of the main menu, then closes this form. A failure is
    ''' reported, but the form still closes.
    ''' </summary>
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Dim MMS As New mainscreen
        Try
            MMS.MdiParent = My.Forms.MainMenu
            MMS.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        ' Delete marks the bound row Deleted, and the next adapter update in Save removes it from
        ' the database. It needs a current row.
        CType(DG_RTCPort.CurrentRow.DataBoundItem, DataRowView).Delete() ' Mono's Rows.Remove drops only the grid row, not the bound one
    End Sub

    ''' <summary>
    ''' Writes pending changes in one of two ways. After an import, Replace_Data clears
    ''' tblRestrictedGoods and writes the RTC rows. Otherwise the grid's edits go through sSQLda. On
    ''' success, or when nothing changed, it reloads the grid filtered by the cbGov text and clears
    ''' the file name; on an error it reports the problem and returns, leaving the edits on screen.
    ''' </summary>
    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        ' The builder attaches to sSQLda and derives the insert, update and delete commands from
        ' its select text.
        Dim sSQLbuilder As New SqlCommandBuilder(sSQLda)
        Dim lsql As String = "delete from tblRestrictedGoods"
        changes = sSQLrec.GetChanges
        If Not (changes Is Nothing) Then
            If flagImport Then
                Try
                    modGParam.SqlConn = Conn.OpenConnection("")
                    ' The delete and the inserts run in one transaction, so a failed insert leaves the old rows.
                    Conn.Replace_Data(lsql, sSQLda, changes.Tables("RTC"), modGParam.SqlConn)
                    Conn.CloseConnection(modGParam.SqlConn)
                    MessageBox.Show("Update Success", "RestrictedGoodsPermit")

                Catch ex As Exception
                    Conn.CloseConnection(modGParam.SqlConn)
                    MessageBox.Show(ex.Message, "RestrictedGoodsPermit")
                    Exit Sub
                End Try
            Else

                Try
                    ' Rows in tblPort marked Added, Modified or Deleted become INSERT, UPDATE and
                    ' DELETE statements.
                    sSQLda.Update(sSQLrec.Tables("tblPort"))
                    MessageBox.Show("Update Success", "RestrictedGoodsPermit")

                Catch ex As SqlException
                    Dim errmsg As String
                    errmsg = ""
                    ' The server's error text, upper-cased, is searched for keywords to pick a
                    ' message for the duplicate, NULL and truncation cases. Any other SQL error
                    ' gets the generic message.
                    If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        errmsg = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        errmsg = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                        errmsg = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        errmsg = "Other Error is Not Save"
                    End If
                    MessageBox.Show(errmsg, "RestrictedGoodsPermit")

                    Conn.CloseConnection(modGParam.SqlConn)
                    Exit Sub
                Catch dbcEx As DBConcurrencyException
                    ' Another user changed or deleted the row meanwhile.
                    MessageBox.Show(dbcEx.Message, "RestrictedGoodsPermit")
                    Exit Sub
                End Try
            End If
        End If
        ' Reloading from the database makes the grid show what was actually saved, filtered to the
        ' chosen government.
        GridStyle(DG_RTCPort)
        Set_DataGrid(cbGov.Text)
        txt_filename.Text = ""
    End Sub
    ''' <summary>
    ''' Streams the HTTP response into filename in chunks, creating the download folder under the
    ''' application path first. Any failure is shown as a warning, and the caller carries on.
    ''' </summary>
    Private Sub Download_File(ByVal str_url As String, ByVal filename As String)
        Dim objUri As Uri
        objUri = New System.Uri(str_url)
        Dim filepath As String
        filepath = My.Application.Info.DirectoryPath & "\download\"
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim sChunks As System.IO.Stream = Nothing
        Try
            If Not System.IO.Directory.Exists(filepath) Then
                MkDir(filepath)
            End If
            Dim request As System.Net.HttpWebRequest = _
               DirectCast(System.Net.WebRequest.Create(objUri), System.Net.HttpWebRequest)
            response = DirectCast(request.GetResponse(), System.Net.HttpWebResponse)
            sChunks = response.GetResponseStream
            Dim chunkRead As Integer
            ' A VB bound of 4096 gives 4097 bytes; each read uses at most 4096 of them.
            Dim buffer(4096) As Byte
            Dim dataFile As New System.IO.FileStream(filename, IO.FileMode.Create)

            Do
                ' Read returns 0 only at the end of the stream, which ends the loop. A short read
                ' just writes fewer bytes.
                chunkRead = sChunks.Read(buffer, 0, 4096)
                If chunkRead > 0 Then
                    dataFile.Write(buffer, 0, chunkRead)
                End If
            Loop While chunkRead > 0
            dataFile.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning!!")
        Finally
            If sChunks IsNot Nothing Then sChunks.Close()
            If response IsNot Nothing Then response.Close()
        End Try

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Reloads the grid for the government in cbGov; empty text lists every row.
        GridStyle(DG_RTCPort)
        Set_DataGrid(cbGov.Text)

    End Sub

    ''' <summary>
    ''' Reloads the list every time it opens, showing "SName | FNameTH" and storing SName.
    ''' </summary>
    Private Sub cbGov_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.DropDown
        Dim str_sql As String
        str_sql = " Select SName,SName +' | '+FNameTH as show from tblGOVTax order by SName"
        Set_Dropdown(str_sql, "tblFac", cbGov, "show", "SName")
    End Sub

    Private Sub cbGov_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbGov.KeyDown
        DDLshowlist(cbGov, e)
    End Sub

    ''' <summary>
    ''' Runs only while the text still holds a bar, as after picking from the list. It cuts the
    ''' combo text down to the code before the bar and shows the matching FNameTH in txGov. A typed
    ''' code without a bar does nothing.
    ''' </summary>
    Private Sub cbGov_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.Leave
        Dim str_sql As String = ""
        Dim C_sql As String
        Dim str() As String
        str_sql = ""
        str = Split(cbGov.Text, "|")
        If UBound(str) > 0 Then
            str(0) = Replace(str(0), "'", "''")
            str_sql = " Select * from tblGOVTax where SName = '" & str(0) & "'"
            Set_Dropdown2(str_sql, "SName", cbGov, "SName")
            modGParam.SqlConn = Conn.OpenConnection("")
            C_sql = " Select * from tblGOVTax where SName = '" & str(0) & "'"
            cSQLrec = Conn.SelectDataset(C_sql, "tblGOVTax", modGParam.SqlConn)
            dt = cSQLrec.Tables("tblGOVTax")
            For Each dr In dt.Rows
                txGov.Text = dr("FNameTH").ToString
            Next
            Conn.CloseConnection(modGParam.SqlConn)
        End If
    End Sub

    ''' <summary>
    ''' Same steps as cbGov_Leave. Both events fire when focus moves away; if the other has already
    ''' cut the text down to the code, this one finds no bar and skips.
    ''' </summary>
    Private Sub cbGov_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.LostFocus
        Dim str_sql As String = ""
        Dim C_sql As String
        Dim str() As String
        str_sql = ""
        str = Split(cbGov.Text, "|")
        If UBound(str) > 0 Then
            str(0) = Replace(str(0), "'", "''")
            str_sql = " Select * from tblGOVTax where SName = '" & str(0) & "'"
            Set_Dropdown2(str_sql, "SName", cbGov, "SName")
            modGParam.SqlConn = Conn.OpenConnection("")
            C_sql = " Select * from tblGOVTax where SName = '" & str(0) & "'"
            cSQLrec = Conn.SelectDataset(C_sql, "tblGOVTax", modGParam.SqlConn)
            dt = cSQLrec.Tables("tblGOVTax")
            For Each dr In dt.Rows
                txGov.Text = dr("FNameTH").ToString

            Next
            Conn.CloseConnection(modGParam.SqlConn)
        End If
    End Sub

    ''' <summary>
    ''' Fills txGov from the code before the bar. Unlike Leave it keeps the combo text, and it
    ''' ignores query errors apart from closing the connection.
    ''' </summary>
    Private Sub cbGov_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbGov.SelectedValueChanged
        Dim str_sql As String = ""
        Dim C_sql As String
        Dim str() As String
        str_sql = ""
        str = Split(cbGov.Text, "|")
        If UBound(str) > 0 Then
            Try
                modGParam.SqlConn = Conn.OpenConnection("")
                C_sql = " Select * from tblGOVTax where SName = '" & Replace(str(0), "'", "''") & "'"
                cSQLrec = Conn.SelectDataset(C_sql, "tblGOVTax", modGParam.SqlConn)
                dt = cSQLrec.Tables("tblGOVTax")
                For Each dr In dt.Rows
                    txGov.Text = dr("FNameTH").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)
            Catch ex As Exception
                Conn.CloseConnection(modGParam.SqlConn)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as cbGov_SelectedValueChanged, run when the user commits a choice from the list.
    ''' </summary>
    Private Sub cbGov_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.SelectionChangeCommitted
        Dim str_sql As String = ""
        Dim C_sql As String
        Dim str() As String
        str_sql = ""
        str = Split(cbGov.Text, "|")
        If UBound(str) > 0 Then
            Try
                modGParam.SqlConn = Conn.OpenConnection("")
                C_sql = " Select * from tblGOVTax where SName = '" & Replace(str(0), "'", "''") & "'"
                cSQLrec = Conn.SelectDataset(C_sql, "tblGOVTax", modGParam.SqlConn)
                dt = cSQLrec.Tables("tblGOVTax")
                For Each dr In dt.Rows
                    txGov.Text = dr("FNameTH").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)
            Catch ex As Exception
                Conn.CloseConnection(modGParam.SqlConn)
            End Try
        End If
    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        gbSearch.Visible = True
    End Sub

    ''' <summary>
    ''' Finds the next row, starting at intcount, whose code or description cell contains txSearch
    ''' (ignoring case), then makes that cell current and moves intcount past it. An index past the
    ''' last row throws, which resets intcount to 0, and the remaining passes go on from the top.
    ''' Example: with 5 rows and intcount 3 and no match, the passes check rows 3 and 4, throw at 5,
    ''' then check 0 and 1. An empty search term matches any non-empty cell, because InStr returns 1
    ''' for it.
    ''' </summary>
    Private Sub btSearchGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchGB.Click

        ' The cbSearch text must equal a column name exactly; any other text searches nothing.
        If cbSearch.Text = "RestrictedGoodsCode" Then
            For Each row As DataGridViewRow In DG_RTCPort.Rows
                Try
                    If Not IsDBNull(DG_RTCPort.Rows(intcount).Cells(1).Value) Then

                        If InStr(UCase(DG_RTCPort.Rows(intcount).Cells(1).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then

                            DG_RTCPort.CurrentCell = DG_RTCPort(1, intcount)
                            intcount = intcount + 1
                            Exit For

                        End If

                    End If
                    intcount = intcount + 1
                Catch ex As Exception
                    intcount = 0
                End Try
            Next

        ElseIf cbSearch.Text = "RestrictedGoodsDesc" Then
            ' Same steps as above, on the description column.
            For Each row As DataGridViewRow In DG_RTCPort.Rows
                Try
                    If Not IsDBNull(DG_RTCPort.Rows(intcount).Cells(2).Value) Then

                        If InStr(UCase(DG_RTCPort.Rows(intcount).Cells(2).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then

                            DG_RTCPort.CurrentCell = DG_RTCPort(2, intcount)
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
    ''' Hides the search box and empties the term. intcount keeps its value, so a later search
    ''' resumes where the last one stopped.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        txSearch.Text = ""
        gbSearch.Visible = False
    End Sub
End Class
