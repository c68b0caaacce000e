' A form for viewing and editing the tblMeasurement rows in a grid, with save, delete and a
' product search. Set_DataGrid fills the shared DataSet sSQLrec through the adapter sSQLda and
' binds the grid to that table. Saving builds commands on the same adapter, writes the changes,
' then clears sSQLrec and calls Set_DataGrid again. Search asks the database whether any ProductID
' matches and then walks the grid from intcount, which keeps its value between clicks.
Imports System.Data.SqlClient
Public Class Master_Measurement
    Private Conn As New Cls_connection(modGParam.StrConn)
    Private sSQLrec As New DataSet
    Private cSQLrec As New DataSet
    Private sSQLda As New SqlDataAdapter
    Private changes As DataSet
    Private ds As DataSet
    Private dt As New DataTable
    Private dr As DataRow
    Private flagImport As Boolean = False
    Private intcount As Integer = 0

    Private Sub Set_DataGrid()
        Try
            SqlConn = Conn.OpenConnection("")
            '-------   Setting DataGrid ---------------
            strsql = " Select * from tblMeasurement "
            sSQLda = Conn.SelectDataAdapter(strsql, "tblMeasurement", SqlConn)
            ' Fill adds rows to whatever sSQLrec already holds, so the save path clears the
            ' DataSet before calling this method again.
            sSQLda.Fill(sSQLrec, "tblMeasurement")
            With DG_Transpot
                ' Unbinding and clearing the columns first makes the grid generate its columns
                ' again from the table on rebind.
                .DataSource = Nothing
                .Columns.Clear()
                .DataSource = sSQLrec.Tables("tblMeasurement")
                HookNewRow(DG_Transpot)
            End With
            Conn.CloseConnection(SqlConn)

            'nsert magor column ใส่ เอง 
            '------------ Remove ครั้งเดียวพอ เหมือน การ insert ฟิวด์เอง ตอน ด้านล่าง---------
            Dim CName As New DataGridViewTextBoxColumn()
            With CName
                ' MaxInputLength only limits what can be typed in the cell, here 35 characters for
                ' ProductID, 11 for Volumn and 3 for VolumnUnit.
                .MaxInputLength = 35
                .DataPropertyName = "ProductID"
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderText = "ProductID"
            End With
            DG_Transpot.Columns.Add(CName)

            'nsert magor column ใส่ เอง 
            Dim Amt As New DataGridViewTextBoxColumn()
            With Amt
                .MaxInputLength = 11
                .DataPropertyName = "Volumn"
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderText = "Volumn"
            End With
            DG_Transpot.Columns.Add(Amt)


            'nsert magor column ใส่ เอง 
            Dim typ As New DataGridViewTextBoxColumn()
            With typ
                .MaxInputLength = 3
                .DataPropertyName = "VolumnUnit"
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderText = "VolumnUnit"
            End With
            DG_Transpot.Columns.Add(typ)
            ' Removed after the adds: under Mono, adding a column to an empty column list binds the
            ' grid again and brings the generated columns back.
            DG_Transpot.Columns.Remove("ProductID")
            DG_Transpot.Columns.Remove("Volumn")
            DG_Transpot.Columns.Remove("VolumnUnit")
            ' size refine
            With DG_Transpot
                ' Widths go by position among the columns left after the removals.
                .Columns(0).Width = 150
                .Columns(1).Width = 100
                .Columns(2).Width = 100
            End With
        Catch ex As Exception
            ' Any error is caught here and only the connection is closed, so the grid is left as
            ' far as the setup got.
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Set_DataGrid()
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        ' The main screen is opened as an MDI child of MainMenu before this form closes; a failure
        ' to show it is reported, and the form still closes.
        Dim bj As New mainscreen
        Try
            bj.MdiParent = MainMenu
            bj.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        ' Deleting through the DataRowView marks the row Deleted in sSQLrec, so the adapter sends
        ' a DELETE only when Save is pressed.
        CType(DG_Transpot.CurrentRow.DataBoundItem, DataRowView).Delete() ' Mono's Rows.Remove drops only the grid row, not the bound one
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        ' The command builder derives INSERT, UPDATE and DELETE commands from the adapter's select
        ' command, so it must exist before Update runs.
        Dim scb As New SqlCommandBuilder(sSQLda)
        ' GetChanges returns Nothing when nothing was edited, and the code then goes straight to
        ' the reload.
        changes = sSQLrec.GetChanges
        If Not (changes Is Nothing) Then
            Dim saveString As String
            Try
                sSQLda.Update(sSQLrec.Tables("tblMeasurement"))
                MessageBox.Show("Update Success", "RestrictedGoodsPermit")
            Catch sqlex As SqlException
                saveString = ""
                ' The server message is upper-cased and searched for key phrases to choose a Thai
                ' message for the user.
                If InStr(UCase(sqlex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                    saveString = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(sqlex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                    saveString = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(sqlex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                    saveString = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                Else
                    saveString = "Other Error is Not Save"
                End If
                MessageBox.Show(saveString, "RestrictedGoodsPermit")
                Conn.CloseConnection(SqlConn)
                Exit Sub
            Catch dbcEx As DBConcurrencyException
                ' Another user changed or deleted the row meanwhile.
                MessageBox.Show(dbcEx.Message, "RestrictedGoodsPermit")
                Exit Sub
            End Try
        End If
        ' A failed save has returned above, keeping the edits that did not save; otherwise the
        ' grid shows the database again.
        sSQLrec.Clear()      'ให้ Set_Dategrid มา load ข้อมูลใหม่ จะได้มองเหรนนะ 
        Set_DataGrid()
    End Sub

    Private Sub btSearchGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchGB.Click

        Dim cntrecord As Integer = 0

        SqlConn = Conn.OpenConnection("")
        '-------   Setting DataGrid ---------------
        strsql = " Select * from tblMeasurement Where ProductID like '%" & txSearch.Text.Replace("'", "''") & "%'"
        ' The returned value is used as a count of matches, so zero goes straight to "Data Not
        ' Found".
        cntrecord = Conn.SelectData(strsql, "cntFind", SqlConn)
        Conn.CloseConnection(SqlConn)
        If cntrecord > 0 Then
            ' The scan starts at intcount from the previous click. With matches in rows 2 and 5,
            ' the first click selects row 2 and leaves intcount at 3, and the next click selects
            ' row 5. An index past the last row throws, and the catch sets intcount to 0, so the
            ' remaining passes scan again from the top.
            For Each rowview As DataGridViewRow In DG_Transpot.Rows
                Try
                    If IsDBNull(DG_Transpot.Rows(intcount).Cells(0).Value) = False Then
                        If InStr(UCase(DG_Transpot.Rows(intcount).Cells(0).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Transpot.CurrentCell = DG_Transpot.Item(0, intcount)
                            intcount = intcount + 1
                            Exit For
                        End If
                    End If
                    intcount = intcount + 1
                Catch exp As Exception
                    intcount = 0
                End Try

            Next
        Else
            MsgBox("Data Not Found")
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Clears the search text and hides the search panel; intcount is kept.
        txSearch.Text = ""
        gbSearch.Visible = False
    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        gbSearch.Visible = True
    End Sub
End Class
