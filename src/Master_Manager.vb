' Windows form for maintaining personal records (ID, name, informant flag) in tblPersonal.
' Set_DataGrid fills the shared DataSet sSQLrec through the shared adapter sSQLda and binds the
' grid to it. Edits and deletes stay in that DataSet until Save passes them back through the same
' adapter and then reloads. So Set_DataGrid must run before Save can work. The search handlers
' walk the grid rows from a position kept between clicks, and CellLeave keeps the informant flag
' on one row at a time.
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Public Class Master_Manager
    Dim Conn As Cls_connection = New Cls_connection(strConn)
    ''' <summary>
    ''' Holds the tblPersonal table that the grid binds to and that Save writes back.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    ''' <summary>
    ''' Replaced in Set_DataGrid; Save builds its commands from this adapter's select statement.
    ''' </summary>
    Dim sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    Dim flagImport As Boolean = False
    ''' <summary>
    ''' Stays False while the grid is being rebuilt, so CellLeave leaves the rows alone. It becomes
    ''' True only after the columns are formatted, and stays False if loading fails.
    ''' </summary>
    Dim flag As Boolean = False
    ''' <summary>
    ''' Row index where the next search resumes; it persists between clicks so repeated searches
    ''' move forward.
    ''' </summary>
    Dim intcount As Integer = 0

    Private Sub Set_DataGrid()
        Try
            flag = False
            DG_Transpot.DataSource = Nothing
            DG_Transpot.Columns.Clear()
            SqlConn = Conn.OpenConnection("")
            strsql = " Select PersonalID,PersonalName,FlagInform from tblPersonal "
            sSQLda = Conn.SelectDataAdapter(strsql, "tblPersonal", SqlConn)
            ' Fill adds to whatever sSQLrec already holds, which is why Save clears it before
            ' reloading.
            sSQLda.Fill(sSQLrec, "tblPersonal")
            With DG_Transpot
                .DataSource = sSQLrec.Tables("tblPersonal")
                HookNewRow(DG_Transpot)

            End With
            ' The connection is closed right after Fill; the adapter is kept for the later Update.
            Conn.CloseConnection(SqlConn)

            Dim dgv As DataGridView
            dgv = DG_Transpot
            With dgv
                ' Column indexes follow the select order: 0 PersonalID, 1 PersonalName, 2
                ' FlagInform. Search and CellLeave rely on these indexes.
                .Columns(0).Width = 100
                .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(0).HeaderText = "Personal ID"

                .Columns(1).Width = 250
                .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(1).HeaderText = "Personal Name"

                .Columns(2).Width = 100
                .Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(2).HeaderText = "Informant[Y/N]"
            End With
            flag = True
        Catch ex As Exception
            ' The error is swallowed, and flag stays False, so CellLeave does nothing.
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Set_DataGrid()
    End Sub

    Private Sub btn_close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_close.Click
        ' Closing opens a new mainscreen as an MDI child of MainMenu, then closes this form even
        ' if showing it failed.
        Dim frm As mainscreen = New mainscreen
        Try
            frm.MdiParent = MainMenu
            frm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        ' The row is only marked deleted; it leaves the database when Save runs Update.
        CType(Me.DG_Transpot.CurrentRow.DataBoundItem, DataRowView).Delete() ' Mono's Rows.Remove drops only the grid row, not the bound one
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        ' The builder derives INSERT, UPDATE and DELETE commands from the adapter's select
        ' statement, so that select must return the table's key.
        Dim sSQLcmd As New SqlClient.SqlCommandBuilder(sSQLda)
        ' GetChanges returns Nothing when no row was added, changed or deleted; then no update
        ' runs, but the grid is still reloaded.
        changes = sSQLrec.GetChanges
        If Not changes Is Nothing Then
            Dim Msg As String
            Try
                sSQLda.Update(sSQLrec.Tables("tblPersonal"))
                MessageBox.Show("Update Success", "RestrictedGoodsPermit")
            Catch sqlExc As SqlException
                Msg = ""
                ' The error is classified by text in the server message, tested in order:
                ' duplicate key, then null in a required column, then truncation, then a generic
                ' message.
                If InStr(UCase(sqlExc.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                    Msg = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(sqlExc.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                    Msg = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(sqlExc.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                    Msg = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                Else
                    Msg = "Other Error is Not Save"
                End If
                MessageBox.Show(Msg, "RestrictedGoodsPermit")
                Conn.CloseConnection(SqlConn)
                Exit Sub
            Catch dbcEx As DBConcurrencyException
                ' Another user changed or deleted the row meanwhile.
                MessageBox.Show(dbcEx.Message, "RestrictedGoodsPermit")
                Exit Sub
            End Try
        End If
        ' A failed save has returned above, so its unsaved edits are kept; this reload follows a
        ' save. Clearing first makes Fill start from an empty table; the grid lets go of it first.
        DG_Transpot.DataSource = Nothing
        sSQLrec.Clear()
        Call Set_DataGrid()
    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        gbSearch.Visible = True
    End Sub

    Private Sub btSearchGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchGB.Click
        ' The combo text picks column 0 or 1; any other text makes the search do nothing.
        If cbSearch.Text = "Personal ID" Then
            ' The loop only limits the number of steps; the row tested is Rows(intcount). A match
            ' moves intcount one past it, and running off the end throws, which resets it to 0.
            ' Example: with 5 rows and a match only at row 3, the first click checks rows 0 to 3,
            ' selects row 3 and leaves intcount at 4.
            For Each dgvRow As DataGridViewRow In DG_Transpot.Rows
                Try
                    If Not IsDBNull(DG_Transpot.Rows(intcount).Cells(0).Value) Then
                        ' UCase on both sides makes the match case-insensitive; an empty search
                        ' text gives InStr 1, so it matches the next non-null row.
                        If InStr(UCase(DG_Transpot.Rows(intcount).Cells(0).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Transpot.CurrentCell = DG_Transpot.Item(0, intcount)
                            intcount += 1
                            Exit For
                        End If
                    End If
                    intcount += 1
                Catch ex As Exception
                    intcount = 0
                End Try
            Next
        ElseIf cbSearch.Text = "Personal Name" Then
            ' Same stepping and wrap-around as the ID search, applied to the name column.
            For Each dgvRow As DataGridViewRow In DG_Transpot.Rows
                Try
                    If Not IsDBNull(DG_Transpot.Rows(intcount).Cells(1).Value) Then
                        If InStr(UCase(DG_Transpot.Rows(intcount).Cells(1).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Transpot.CurrentCell = DG_Transpot.Item(1, intcount)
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

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' intcount is not reset, so a later search resumes where the last one stopped.
        txSearch.Text = ""
        gbSearch.Visible = False
    End Sub

    Private Sub DG_Transpot_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Transpot.CellLeave
        ' Leaving the informant column sets every other row to "N", so only the row just edited
        ' can keep its flag. The last row is skipped as the grid's new-row placeholder, and so is a
        ' row with no flag yet, such as the one just added for the new-row line.
        If flag Then
            If e.ColumnIndex = 2 Then
                For Each dgvRow As DataGridViewRow In DG_Transpot.Rows
                    If dgvRow.Index = DG_Transpot.Rows.Count - 1 OrElse IsDBNull(dgvRow.Cells(2).Value) Then
                    Else
                        Dim CarType As String
                        CarType = dgvRow.Cells(2).Value
                        ' The edited row keeps whatever value it holds, even "N".
                        If dgvRow.Index = e.RowIndex Then
                        Else
                            dgvRow.Cells(2).Value = "N"
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub DG_Transpot_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DG_Transpot.EditingControlShowing
        If TypeOf e.Control Is TextBox Then
            ' Typing in any text cell is upper-cased, so a typed "y" in the flag column is stored
            ' as "Y".
            CType(e.Control, TextBox).CharacterCasing = CharacterCasing.Upper
        End If
    End Sub
End Class
