Public Class Master_Broker
    ''' <summary>
    ''' The connection helper, the DataSet bound to the grid and the adapter below are shared by
    ''' loading, deleting and saving, so all three act on the same in-memory tblBroker table.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    ''' <summary>
    ''' Set_DataGrid replaces this adapter on each load, and the save builds its commands from it,
    ''' so its SELECT must be the one that filled sSQLrec.
    ''' </summary>
    Dim sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim dt As New DataTable
    Dim dr As data.DataRow
    Dim flagImport As Boolean = False
    ''' <summary>
    ''' Search cursor kept between clicks, so each search resumes from the row after the previous
    ''' match instead of restarting at the top.
    ''' </summary>
    Dim intcount As Integer = 0

    ''' <summary>
    ''' Reads every tblBroker row into sSQLrec, binds the grid to it, then swaps the generated
    ''' columns for three fixed text columns. Fill adds to any rows already held, so a reload must
    ''' clear the table first, as the save does.
    ''' </summary>
    Private Sub Set_DataGrid()

        Dim Colname As DataGridViewTextBoxColumn
        Dim Customer_Code_COL As DataGridViewTextBoxColumn
        Dim Customer_name_COL As DataGridViewTextBoxColumn

        Try
            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from tblBroker "
            sSQLda = Conn.SelectDataAdapter(strsql, "tblBroker", SqlConn)
            sSQLda.Fill(sSQLrec, "tblBroker")
            With Me.DG_Transpot
                .DataSource = Nothing
                .Columns.Clear()
                .DataSource = sSQLrec.Tables("tblBroker")
                HookNewRow(DG_Transpot)
            End With
            ' The connection can close here because the grid now works from the in-memory table,
            ' not the database.
            Call Conn.CloseConnection(SqlConn)


            With Me.DG_Transpot
                Customer_Code_COL = New DataGridViewTextBoxColumn
                With Customer_Code_COL
                    ' Limits typing in grid cells only: 17, 6 and 120 characters for tax number,
                    ' branch and name.
                    .MaxInputLength = 17
                    .DataPropertyName = "Broker_tax_no"
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .HeaderText = "Broker_tax_no"
                End With
                .Columns.Add(Customer_Code_COL)

                Colname = New DataGridViewTextBoxColumn
                With Colname
                    .MaxInputLength = 6
                    .DataPropertyName = "Broker_branch"
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .HeaderText = "Broker_branch"
                End With
                .Columns.Add(Colname)

                Customer_name_COL = New DataGridViewTextBoxColumn
                With Customer_name_COL
                    .MaxInputLength = 120
                    .DataPropertyName = "BrokerName"
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .HeaderText = "BrokerName"
                End With
                .Columns.Add(Customer_name_COL)
                ' Removed after the adds: under Mono, adding a column to an empty column list binds the
                ' grid again and brings the generated columns back.
                .Columns.Remove("Broker_tax_no")
                .Columns.Remove("Broker_branch")
                .Columns.Remove("BrokerName")

                ' Widths are set by position, and the search reads Cells(0) and Cells(2) by the
                ' same position, so both assume the added columns sit in add order: tax number,
                ' branch, name.
                .Columns(0).Width = 100
                .Columns(1).Width = 100
                .Columns(2).Width = 250
            End With

        Catch ex As Exception
            Call Conn.CloseConnection(SqlConn)
        End Try
    End Sub
    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Set_DataGrid()
    End Sub

    ''' <summary>
    ''' Opens a new main screen as an MDI child of MainMenu before closing; if showing it fails, the
    ''' error is shown and this form still closes.
    ''' </summary>
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Dim frm As mainscreen
        frm = New mainscreen
        Try
            frm.MdiParent = MainMenu
            frm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only marks the bound row deleted; nothing reaches the database until the save sends the
    ''' DELETE.
    ''' </summary>
    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        CType(DG_Transpot.CurrentRow.DataBoundItem, DataRowView).Delete() ' Mono's Rows.Remove drops only the grid row, not the bound one
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        ' The command builder derives INSERT, UPDATE and DELETE statements from the adapter's
        ' SELECT, which Update needs for added, changed and deleted rows.
        Dim cb As New SqlClient.SqlCommandBuilder(sSQLda)

        ' Used only to test for pending edits; with none, the code goes straight to the reload.
        changes = sSQLrec.GetChanges()
        If Not (changes Is Nothing) Then
            Try
                ' Update writes sSQLrec's own rows, so a row saved before a failing one is not sent
                ' again; a failed save returns before the Clear and reload below, keeping the edits.
                sSQLda.Update(sSQLrec.Tables("tblBroker"))
                MessageBox.Show("Update Success", "RestrictedGoodsPermit")
            Catch ex As SqlClient.SqlException
                Dim msg As String
                msg = ""
                ' Errors are sorted by text found in the uppercased server message, checked in
                ' order duplicate, null, truncated; a primary key violation whose message says
                ' "duplicate key" takes the first branch.
                If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                    msg = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                    msg = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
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
        ' Emptying the table keeps the reload's Fill from adding a second copy of every row.
        sSQLrec.Clear()
        Call Set_DataGrid()
    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        gbSearch.Visible = True
    End Sub

    ''' <summary>
    ''' Scans the chosen column for the search text, starting at intcount. For Each only fixes the
    ''' number of tries at the row count; when intcount passes the last row, the index throws and
    ''' the catch resets it to 0, wrapping to the top. With 5 rows and intcount 4, a miss at row 4
    ''' makes 5, which throws and resets, then rows 0 to 2 are tried.
    ''' </summary>
    Private Sub btSearchGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchGB.Click

        If cbSearch.Text = "Broker_tax_no" Then
            For Each row As DataGridViewRow In DG_Transpot.Rows
                Try
                    If IsDBNull(DG_Transpot.Rows(intcount).Cells(0).Value) = False Then
                        ' InStr returns 1 when the search text is empty, so an empty search stops
                        ' at the next non-null cell.
                        If InStr(UCase(DG_Transpot.Rows(intcount).Cells(0).Value()), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Transpot.CurrentCell = DG_Transpot(0, intcount)
                            intcount = intcount + 1
                            Exit For
                        End If
                    End If
                    intcount = intcount + 1
                Catch ex As Exception
                    intcount = 0
                End Try
            Next
        ElseIf cbSearch.Text = "BrokerName" Then
            ' Same scan on the name column at index 2, sharing intcount with the tax number
            ' search.
            For Each row As DataGridViewRow In DG_Transpot.Rows
                Try
                    If IsDBNull(DG_Transpot.Rows(intcount).Cells(2).Value) = False Then
                        If InStr(UCase(DG_Transpot.Rows(intcount).Cells(2).Value()), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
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

    ''' <summary>
    ''' Hides the search panel and clears the text, but leaves intcount as is, so the next search
    ''' resumes where the last one stopped.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        txSearch.Text = ""
        gbSearch.Visible = False
    End Sub
End Class
