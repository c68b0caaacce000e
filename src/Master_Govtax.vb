' Shows the tblGOVTax table in an editable grid and writes the user's inserts, edits and deletes
' back to the database. On load, Set_DataGrid fills the shared DataSet sSQLrec through the adapter
' sSQLda and binds it to DG_Transpot. Deletions mark rows in that DataSet rather than in the grid.
' Saving builds commands for the same adapter, sends only pending changes, then clears and refills
' the DataSet. A search panel steps through grid rows from a position kept in intcount, so
' repeated clicks move to the next match.
Imports System.Data.SqlClient
Public Class Master_Govtax
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Holds the table data bound to the grid; Fill adds to whatever it already holds, so a reload
    ''' must clear it first.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    Dim flagImport As Boolean = False
    ''' <summary>
    ''' Row index where the next search resumes; it survives between clicks and returns to 0 when a
    ''' lookup runs past the last row and throws.
    ''' </summary>
    Dim intcount As Integer = 0
    ''' <summary>
    ''' Fills and binds the grid, then sets widths and headers for the first four columns; any
    ''' failure closes the connection with no message shown.
    ''' </summary>
    Private Sub Set_DataGrid()
        Try
            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from tblGOVTax "
            sSQLda = Conn.SelectDataAdapter(strsql, "tblGOVTax", SqlConn)
            sSQLda.Fill(sSQLrec, "tblGOVTax")
            With DG_Transpot
                .DataSource = Nothing
                .DataSource = sSQLrec.Tables("tblGOVTax")
                HookNewRow(DG_Transpot)
            End With
            Conn.CloseConnection(SqlConn)
            With DG_Transpot
                .Columns(0).Width = 150
                .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(0).HeaderText = "TAX ID"
                .Columns(1).Width = 100
                .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(1).HeaderText = "Short Name"
                .Columns(2).Width = 250
                .Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(2).HeaderText = "Full Name (TH)"
                .Columns(3).Width = 250
                .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(3).HeaderText = "Full Name (EN)"
                .Columns(4).Width = 0
                .Columns(5).Width = 0
                .Columns(6).Width = 0
            End With
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try

    End Sub
    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call Set_DataGrid()
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        ' Opens the main screen as a child of the main menu window before closing this form; an
        ' error there is shown, but the form still closes.
        Dim Main As New mainscreen
        Try
            Main.MdiParent = My.Forms.MainMenu
            Main.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        ' Marking the bound DataRow as Deleted keeps it in the table, so the next save sends a
        ' DELETE for it.
        CType(DG_Transpot.CurrentRow.DataBoundItem, DataRowView).Delete() ' Mono's Rows.Remove drops only the grid row, not the bound one
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        ' The builder derives insert, update and delete commands from the adapter's select; it
        ' must exist before Update runs, or changed rows have no command.
        Dim objCmdBder As New SqlCommandBuilder(sSQLda)
        ' GetChanges returns Nothing when no row was added, edited or deleted, so the save is
        ' skipped and only the reload runs.
        changes = sSQLrec.GetChanges
        If Not changes Is Nothing Then
            Try
                sSQLda.Update(sSQLrec.Tables("tblGOVTax"))
                MessageBox.Show("Update Success", "RestrictedGoodsPermit")
            Catch sqle As SqlException
                Dim stMsg As String = ""
                ' Server messages are sorted by substring into a duplicate key, a null in a
                ' required column, or a value too long for its column, each with its own
                ' local-language notice; anything else gets a generic one.
                If InStr(UCase(sqle.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                    stMsg = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(sqle.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                    stMsg = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(sqle.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                    stMsg = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                Else
                    stMsg = "Other Error is Not Save"
                End If
                MessageBox.Show(stMsg, "RestrictedGoodsPermit")
                Conn.CloseConnection(SqlConn)
                Exit Sub
            Catch dbcEx As DBConcurrencyException
                ' Another user changed or deleted the row meanwhile.
                MessageBox.Show(dbcEx.Message, "RestrictedGoodsPermit")
                Exit Sub
            End Try
        End If
        ' Emptying the table before the reload means Fill starts from no rows. A failed save has
        ' returned above, so its changes stay pending.
        sSQLrec.Clear()
        Set_DataGrid()
    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        gbSearch.Visible = True
    End Sub

    Private Sub btSearchGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchGB.Click
        If cbSearch.Text = "Short Name" Then
            For Each R As DataGridViewRow In DG_Transpot.Rows
                Try
                    ' With matches at rows 2 and 5 and intcount at 0, the first click selects row
                    ' 2 and leaves intcount at 3, and the next click selects row 5. Once intcount
                    ' passes the last row, Rows(intcount) throws, the catch resets it to 0, and
                    ' the loop goes on from row 0 for its remaining passes.
                    If Not IsDBNull(DG_Transpot.Rows(intcount).Cells(1).Value) Then
                        If InStr(UCase(DG_Transpot.Rows(intcount).Cells(1).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Transpot.CurrentCell = DG_Transpot(1, intcount)
                            ' The index moves past the match before leaving, so the next click
                            ' starts one row later.
                            intcount = intcount + 1
                            Exit For
                        End If
                    End If
                    intcount = intcount + 1
                Catch ex As Exception
                    intcount = 0
                End Try
            Next
        ElseIf cbSearch.Text = "Full Name" Then
            For Each R As DataGridViewRow In DG_Transpot.Rows
                Try
                    ' Uses the same stepping as the short-name branch, but on column 2; because
                    ' intcount is shared, switching the criterion keeps the old position.
                    If Not IsDBNull(DG_Transpot.Rows(intcount).Cells(2).Value) Then
                        If InStr(UCase(DG_Transpot.Rows(intcount).Cells(2).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Transpot.CurrentCell = DG_Transpot(2, intcount)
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

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Clearing the text and hiding the panel leave intcount unchanged, so a later search
        ' resumes where the last one stopped.
        txSearch.Text = ""
        gbSearch.Visible = False
    End Sub
End Class
