''' <summary>
''' Maintains the port_lodgement table through a grid. On load, Set_DataGrid fills the shared
''' DataSet and binds it; edits are then saved through the adapter, or a fixed-width text file
''' replaces the whole list. The form-level sSQLrec, sSQLda, dt and flagImport are shared between
''' loading, importing and saving. An import sets flagImport, which makes btn_Csave_Click take the
''' replace path instead of a plain update. After a save the DataSet is cleared and reloaded, and a
''' search panel steps through grid rows using intcount, which persists between clicks.
''' </summary>
Public Class Master_Shedno
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Holds either the "tblPort" table read from the database or, after an import, only the "RTC"
    ''' table built from the file.
    ''' </summary>
    Dim sSQLrec As DataSet = New DataSet
    Dim cSQLrec As DataSet = New DataSet
    ''' <summary>
    ''' Kept at form level so the save routine's command builder can derive insert, update and
    ''' delete commands from the select that Set_DataGrid set up.
    ''' </summary>
    Dim sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    Dim flagImport As Boolean = False
    ''' <summary>
    ''' Row index where the next search click starts scanning; it survives between clicks so
    ''' repeated searches move on to later matches.
    ''' </summary>
    Dim intcount As Integer = 0


    Private Sub Set_DataGrid()
            Dim ex As Exception
            Try
            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from port_lodgement "
            sSQLda = Conn.SelectDataAdapter(strsql, "tblPort", SqlConn)
                ' Fill appends to any existing table contents, which is why the save routine
                ' clears sSQLrec before calling this again.
                sSQLda.Fill(sSQLrec, "tblPort")

            With DG_RTCShed
                ' Clearing DataSource first makes the grid rebuild its columns when a table is
                ' rebound.
                .DataSource = Nothing
                .DataSource = sSQLrec.Tables("tblPort")
                HookNewRow(DG_RTCShed)
            End With
            Conn.CloseConnection(SqlConn)
            ' Formatting runs after binding because the columns exist only once bound; column 0 is
            ' taken as the code and column 1 as the name.
            With DG_RTCShed
                .Columns(0).Width = 100
                .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(0).HeaderText = "Port Code"
                .Columns(1).Width = 250
                .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(1).HeaderText = "Port Name"
                .Columns(1).ValueType = Type.GetType("System.String")
            End With
        Catch ex
            Conn.CloseConnection(SqlConn)
            End Try
    End Sub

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

    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click
        Dim strFileName As String = txt_filename.Text
        Dim FileNO As Short
        Dim Line As String
        Dim lodgement_Code, lodgement_Name As String
        Dim i As Integer, j As Integer = 0
        ' Without the file nothing is cleared, so the grid's edits still reach Save.
        If Not System.IO.File.Exists(strFileName) Then Exit Sub
        ' Tables.Clear removes tblPort itself, so after an import only the RTC table is left for
        ' the save routine.
        sSQLrec.Tables.Clear()
        sSQLrec.Clear()
        dt.Clear()
        ' Walks backward from the second-to-last row so removals don't shift rows not yet visited;
        ' with 5 rows it removes 3, 2 and 1, leaving row 0 and the new-row placeholder.
        For i = DG_RTCShed.Rows.Count - 2 To 1 Step -1
            DG_RTCShed.Rows.Remove(DG_RTCShed.Rows(i))
        Next
        If System.IO.File.Exists(strFileName) Then
            FileNO = FreeFile()
            dt = New DataTable("RTC")
            FileOpen(FileNO, strFileName, OpenMode.Input, OpenAccess.Read)
            Dim dc2 As New DataColumn("lodgement_code")
            dc2.DataType = Type.GetType("System.String")
            dt.Columns.Add(dc2)
            Dim dc1 As New DataColumn("lodgement_name")
            dc1.DataType = Type.GetType("System.String")
            dt.Columns.Add(dc1)

            While Not EOF(FileNO)
                dr = dt.NewRow()
                Line = LineInput(FileNO)
                ' Fixed-width layout: characters 1–4 are the code and 5 onward (up to 100) the
                ' name, both trimmed; "AB12Port Alpha" gives "AB12" and "Port Alpha", and a line
                ' of 4 characters or fewer gives an empty name.
                lodgement_Code = Trim$(Mid$(Line, 1, 4))
                lodgement_Name = Trim$(Mid$(Line, 5, 100))
                dr.Item("lodgement_code") = lodgement_Code
                dr.Item("lodgement_name") = lodgement_Name
                dt.Rows.Add(dr)
            End While
            FileClose(FileNO)

            sSQLrec.Tables.Add(dt)
            ' The grid now shows only the file's rows; nothing reaches the database until Save is
            ' pressed.
            DG_RTCShed.DataSource = sSQLrec.Tables("RTC")
            flagImport = True
        End If
    End Sub


    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        CType(DG_RTCShed.CurrentRow.DataBoundItem, DataRowView).Delete() ' Mono's Rows.Remove drops only the grid row, not the bound one
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        Dim strsql As String = "delete from port_lodgement"
        ' The builder must exist before Update runs so the adapter has commands for changed rows;
        ' it needs the select to return a key column.
        Dim cb As New SqlClient.SqlCommandBuilder(sSQLda)
        ' GetChanges returns Nothing when no row is added, modified or deleted; then both branches
        ' are skipped but the grid is still reloaded below.
        changes = sSQLrec.GetChanges
        If Not changes Is Nothing Then
        
                If flagImport = True Then
                    Try

                        SqlConn = Conn.OpenConnection("")

                        ' Every stored port is deleted before the imported rows are sent. Rows
                        ' built with NewRow and Rows.Add are in the Added state, so Update inserts
                        ' the whole file as the new list.
                        ' The delete and the inserts run in one transaction, so a failed insert leaves the old rows.
                        Conn.Replace_Data(strsql, sSQLda, changes.Tables("RTC"), SqlConn)
                        Conn.CloseConnection(SqlConn)
                        MessageBox.Show("Update Success", "RestrictedGoodsPermit")

                    Catch ex As Exception
                        Conn.CloseConnection(SqlConn)
                        MessageBox.Show(ex.Message, "RestrictedGoodsPermit")
                        Exit Sub
                    End Try
                Else

                    Try
                        ' Sends only the changed rows of tblPort, including rows marked Deleted by
                        ' the delete button.
                        sSQLda.Update(sSQLrec.Tables("tblPort"))
                        MessageBox.Show("Update Success", "RestrictedGoodsPermit")
                    Catch ex As SqlClient.SqlException
                    Dim r_text As String = ""
                    ' Turns SQL Server message text into a user message for a duplicate key, a
                    ' NULL in a required column or truncated data, with a generic text otherwise;
                    ' comparing uppercased text ignores case.
                    If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        r_text = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    Else
                        If InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                            r_text = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                        Else
                            If InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                                r_text = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                            Else
                                r_text = "Other Error is Not Save"
                            End If
                        End If
                    End If

                    MessageBox.Show(r_text, "RestrictedGoodsPermit")
                    Conn.CloseConnection(SqlConn)
                    ' Leaving here skips the reload, so the user's unsaved edits stay in the grid
                    ' to be corrected.
                    Exit Sub
                    Catch dbcEx As DBConcurrencyException
                        ' Another user changed or deleted the row meanwhile.
                        MessageBox.Show(dbcEx.Message, "RestrictedGoodsPermit")
                        Exit Sub
                    End Try
                End If


        End If
        ' Clear before reloading so Fill doesn't add the fresh rows on top of the old ones.
        sSQLrec.Clear()
        Set_DataGrid()
        txt_filename.Text = ""
    End Sub

    Private Sub Master_Shedno_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Set_DataGrid()
    End Sub


    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        ' The last grid row is the new-row placeholder when adding is allowed; moving the current
        ' cell there lets the user type a new entry.
        Dim maxRow As Integer = DG_RTCShed.Rows.Count - 1
        DG_RTCShed.CurrentCell = DG_RTCShed.Rows(maxRow).Cells(0)
    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        gbSearch.Visible = True
    End Sub

    Private Sub btSearchGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchGB.Click
        If cbSearch.Text = "Port Code" Then
            For Each r As DataGridViewRow In DG_RTCShed.Rows
                Try
                    ' Rows are read at intcount, not r; on a match at row 3 the cell is selected
                    ' and intcount becomes 4, so the next click continues from there. Once
                    ' intcount passes the last row, indexing throws and the catch sets it to 0, so
                    ' a later click starts again from the top.
                    If Not IsDBNull(DG_RTCShed.Rows(intcount).Cells(0).Value) Then
                        If InStr(UCase(DG_RTCShed.Rows(intcount).Cells(0).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_RTCShed.CurrentCell = Me.DG_RTCShed(0, intcount)
                            intcount = intcount + 1
                            Exit For
                        End If
                    End If
                    intcount = intcount + 1
                Catch ex As Exception
                    intcount = 0
                End Try

            Next
        Else
            If cbSearch.Text = "Port Name" Then
                For Each r As DataGridViewRow In DG_RTCShed.Rows
                    Try
                        ' Same scan as the Port Code search, but on column 1 and selecting the
                        ' name cell.
                        If Not IsDBNull(DG_RTCShed.Rows(intcount).Cells(1).Value) Then
                            If InStr(UCase(DG_RTCShed.Rows(intcount).Cells(1).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                                DG_RTCShed.CurrentCell = Me.DG_RTCShed(1, intcount)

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

        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Hiding the panel leaves intcount as it was, so the next search resumes from the last
        ' position.
        txSearch.Text = ""
        gbSearch.Visible = False
    End Sub
End Class
