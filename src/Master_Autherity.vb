' Maintains tblAuthority rows in an editable grid. On load, GridStyle builds the grid's columns,
' two of them drop-down lookups filled from tblGOVTax and tblCustomer, and Set_DataGrid fills the
' shared dataset sSQLrec through the adapter sSQLda and binds it. Edits and deletions stay in
' sSQLrec until the save button sends them back through sSQLda with generated commands; the grid
' is then rebuilt, filtered by the code in cbGov. The cbGov handlers fill its list from tblGOVTax
' and copy the matching FNameTH into txGov, while a search panel steps through grid rows by text
' match.
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient

Public Class Master_Autherity
    ''' <summary>
    ''' Every database method opens SqlConn from this helper and closes it at the end of its Try or
    ''' in its Catch.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Holds the table named "tblGOVTax" that is filled from tblAuthority, bound to the grid and
    ''' saved; GridStyle clears it before each refill so earlier rows are not kept beside the new
    ''' ones.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    Dim ds As New DataSet
    ''' <summary>
    ''' Reused by btn_Csave_Click, whose SqlCommandBuilder derives its write commands from this
    ''' adapter's select, so it must be the adapter from the latest Set_DataGrid call.
    ''' </summary>
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim dt As DataTable = New DataTable
    Dim dr As DataRow
    Dim flagImport As Boolean = False
    ''' <summary>
    ''' Index of the next grid row the search examines; kept between clicks so a repeated search
    ''' moves on to the next match.
    ''' </summary>
    Dim intcount As Integer = 0
    Dim bindingSource1 As New BindingSource


    ''' <summary>
    ''' Opens the list for any key whose code is at or above Space and closes it for lower codes
    ''' such as Tab, Enter and Escape; it returns no value.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        With cbo
            If e.KeyCode = Keys.ShiftKey Then ' Shift, held for a capital, leaves the list as it is
            ElseIf e.KeyCode < Keys.Space Then
                .DroppedDown = False
            ElseIf (.DroppedDown = False) Then
                .DroppedDown = True
            End If
        End With
    End Function

    ''' <summary>
    ''' Runs the query into ds and binds the named table to the combo, showing display_name and
    ''' keeping value_name as the value; on any exception the combo keeps its old list.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, _
                     ByVal cb_name As System.Windows.Forms.ComboBox, _
                     ByVal display_name As String, ByVal value_name As String)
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
    ''' Sets the combo's text to display_name from each returned row in turn, so the last row wins
    ''' and an empty result leaves the text unchanged; cbGov_Leave uses it to replace "CODE | name"
    ''' with the stored code.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, _
                     ByVal cb_name As System.Windows.Forms.ComboBox, _
                     ByVal display_name As String)
        Try
            Dim dr As DataRow
            Dim dt As New DataTable
            SqlConn = Conn.OpenConnection("")
            ds = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt = ds.Tables(table_name)
            For Each dr In dt.Rows
                cb_name.Text = dr(display_name).ToString()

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
    ''' Builds a combo column bound to grid_name that shows display_name but stores value_name in
    ''' the cell, with a list 100 pixels wider than the column; if the query fails the column is
    ''' still returned, without a list.
    ''' </summary>
    Private Function Set_DataGridCombo(ByVal str_sql As String, ByVal table_name As String, _
                                 ByVal display_name As String, ByVal value_name As String, _
                                 ByVal grid_name As String, ByVal wid As Integer, ByVal htext As String) As DataGridViewComboBoxColumn
        Dim sCombo As New DataGridViewComboBoxColumn
        Try
            SqlConn = Conn.OpenConnection("")
            ds = Conn.SelectDataset(str_sql, table_name, SqlConn)
            With sCombo
                .DataPropertyName = grid_name
                .HeaderText = htext
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Width = wid
                .DataSource = ds.Tables(table_name)
                .ValueMember = value_name
                .DisplayMember = display_name
                .DropDownWidth = wid + 100
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
        Return sCombo
    End Function

    ''' <summary>
    ''' enab goes straight into ReadOnly, so True makes the column read-only until Set_DataGrid
    ''' changes it.
    ''' </summary>
    Private Function Set_DataGridText(ByVal grid_name As String, ByVal wid As Integer, _
                                      ByVal enab As Boolean, ByVal htext As String) As DataGridViewTextBoxColumn

        Dim sCelltxt As New DataGridViewTextBoxColumn
        With sCelltxt
            .DataPropertyName = grid_name
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderText = htext
            .Width = wid
            .ReadOnly = enab
        End With
        Return sCelltxt

    End Function
    ''' <summary>
    ''' Unbinds the grid and clears both its columns and sSQLrec so each rebuild starts empty; it
    ''' must run before Set_DataGrid, whose binding matches these columns by DataPropertyName.
    ''' </summary>
    Private Sub GridStyle(ByVal dgview As DataGridView)
        dgview.DataSource = Nothing
        dgview.Columns.Clear()
        sSQLrec.Clear()
        dgview.Refresh()
        Dim str_sql As String
        With dgview
            str_sql = ""
            str_sql = "Select FNameTH as show, SName From tblGOVTax"
            .Columns.Add(Set_DataGridCombo(str_sql, "GOVCode", "show", "SName", "GOVCode", 200, "GOV Code"))
            .Columns.Add(Set_DataGridText("LicenseIssue", 150, True, "License Issue"))
            .Columns.Add(Set_DataGridText("LicenseNo", 200, True, "License No."))
            Dim str_Company As String
            str_Company = "Select CustomerName as show, Company_tax_no From tblCustomer"
            ' The Company column stores Company_tax_no in the TaxNo field while showing the
            ' customer name.
            .Columns.Add(Set_DataGridCombo(str_Company, "Company_tax_no", "show", "Company_tax_no", "TaxNo", 200, "Company"))
            .Columns.Add(Set_DataGridText("GroupName", 250, True, "ชื่อผลิตภัณฑ์"))
        End With
    End Sub
    ''' <summary>
    ''' An empty gov loads every row; otherwise quotes are doubled, so gov "O'K" becomes the literal
    ''' 'O''K'. The result is stored under the table name "tblGOVTax", the name btn_Csave_Click
    ''' saves from.
    ''' </summary>
    Private Sub Set_DataGrid(Optional ByVal gov As String = "")
        Try
            SqlConn = Conn.OpenConnection("")
            If gov = "" Then
                strsql = " Select GOVCode,LicenseIssue,LicenseNo,TaxNo,GroupName from tblAuthority "
            Else
                strsql = " Select GOVCode,LicenseIssue,LicenseNo,TaxNo,GroupName from tblAuthority where GOVCode = '" & Replace(gov, "'", "''") & "'"
            End If
            sSQLda = Conn.SelectDataAdapter(strsql, "tblGOVTax", SqlConn)
            sSQLda.Fill(sSQLrec, "tblGOVTax")
            With DG_Transpot
                .DataSource = sSQLrec.Tables("tblGOVTax")
                HookNewRow(DG_Transpot)
                ' Applied after binding, these lines make the first five columns editable again,
                ' overriding the True passed to Set_DataGridText.
                .Columns(0).ReadOnly = False
                .Columns(1).ReadOnly = False
                .Columns(2).ReadOnly = False
                .Columns(3).ReadOnly = False
                .Columns(4).ReadOnly = False
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load


        ' Columns must exist before the data is bound.
        GridStyle(DG_Transpot)
        Set_DataGrid()
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        ' Opens the main screen as a child of MainMenu; a failure is shown but this form still
        ' closes.
        Dim mainScreenForm As New mainscreen()
        Try
            mainScreenForm.MdiParent = My.Forms.MainMenu
            mainScreenForm.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        If Me.DG_Transpot.SelectedRows.Count > 0 Then
            ' Runs from the last selected row back to the first, so deleting a row does not shift
            ' the indexes still to be visited; each row is only marked deleted in sSQLrec until
            ' Save.
            For i As Integer = Me.DG_Transpot.SelectedRows.Count - 1 To 0 Step -1
                CType(Me.DG_Transpot.SelectedRows(i).DataBoundItem, DataRowView).Delete() ' Mono's Rows.Remove drops only the grid row, not the bound one

            Next
        End If
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        ' The builder attaches itself to sSQLda and supplies the insert, update and delete
        ' commands that Update uses.
        Dim sSQLcmb As New SqlCommandBuilder(sSQLda)
        changes = sSQLrec.GetChanges()
        ' With no pending changes nothing is sent, but the grid is still rebuilt below.
        If Not changes Is Nothing Then
            Try
                sSQLda.Update(sSQLrec.Tables("tblGOVTax"))
                MessageBox.Show("Update Success", "RestrictedGoodsPermit")
            Catch dbEx As SqlException
                Dim errStr As String = ""
                ' The SQL Server message text is matched case-insensitively to pick a Thai message
                ' for duplicate keys, missing required values or over-long values, with a generic
                ' text for anything else.
                If InStr(UCase(dbEx.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                    errStr = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(dbEx.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                    errStr = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(dbEx.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                    errStr = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                Else
                    errStr = "Other Error is Not Save"
                End If
                MessageBox.Show(errStr, "RestrictedGoodsPermit")
                Conn.CloseConnection(SqlConn)
                Exit Sub
            Catch dbcEx As DBConcurrencyException
                ' Another user changed or deleted the row meanwhile.
                MessageBox.Show(dbcEx.Message, "RestrictedGoodsPermit")
                Exit Sub
            End Try
        End If
        ' A failed save returns above, so rejected edits stay in the grid to be corrected.
        GridStyle(DG_Transpot)
        Set_DataGrid(cbGov.Text)
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The filter uses cbGov's whole text, which cbGov_Leave reduces to the bare code.
        GridStyle(DG_Transpot)
        Set_DataGrid(cbGov.Text)
    End Sub
    Private Sub cbGov_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.DropDown
        ' The list is reloaded each time it opens; items read "SName | FNameTH" and the value is
        ' SName.
        Dim str_shSQL As String = " Select SName,SName +' | '+FNameTH as show from tblGOVTax order by SName"
        Call Set_Dropdown(str_shSQL, "tblFac", cbGov, "show", "SName")
    End Sub

    Private Sub cbGov_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbGov.KeyDown
        ' Keeps the drop-down list open while the user types.
        Call DDLshowlist(cbGov, e)
    End Sub

    Private Sub cbGov_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.Leave
        Dim tmp() As String
        Dim strSql As String = ""
        ' The part before the first "|" is the code; "AB | name" gives "AB ", and SQL Server
        ' ignores the trailing space in the equality test. Split always returns at least one
        ' element, so only an empty first part ends early and clears txGov.
        tmp = Split(cbGov.Text, "|")
        Dim intUF As Integer = UBound(tmp)
        If tmp.Length > 0 Then
            If tmp(0) = "" Then
                txGov.Text = ""
                Exit Sub
            End If
            strSql = " Select * from tblGOVTax where SName = '" & Replace(tmp(0), "'", "''") & "'"
            Set_Dropdown2(strSql, "SName", cbGov, "SName")
            SqlConn = Conn.OpenConnection("")
            Dim strSshowTF As String = " Select * from tblGOVTax where SName = '" & Replace(tmp(0), "'", "''") & "'"
            ds = Conn.SelectDataset(strSshowTF, "tblGOVTax", SqlConn)
            dt = ds.Tables("tblGOVTax")
            For Each dr In dt.Rows
                txGov.Text = dr("FNameTH").ToString()
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub

    Private Sub cbGov_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.LostFocus
        ' Repeats the same steps as cbGov_Leave, so both run whenever focus leaves the combo.
        Dim tmp() As String
        Dim strSql As String = ""
        tmp = Split(cbGov.Text, "|")
        Dim intUF As Integer = UBound(tmp)
        If tmp.Length > 0 Then
            If tmp(0) = "" Then
                txGov.Text = ""
                Exit Sub
            End If
            strSql = " Select * from tblGOVTax where SName = '" & Replace(tmp(0), "'", "''") & "'"
            Set_Dropdown2(strSql, "SName", cbGov, "SName")
            SqlConn = Conn.OpenConnection("")
            Dim strSshowTF As String = " Select * from tblGOVTax where SName = '" & Replace(tmp(0), "'", "''") & "'"
            ds = Conn.SelectDataset(strSshowTF, "tblGOVTax", SqlConn)
            dt = ds.Tables("tblGOVTax")
            For Each dr In dt.Rows
                txGov.Text = dr("FNameTH").ToString()
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub

    Private Sub cbGov_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.SelectedValueChanged
        Dim tmp() As String
        Dim strSql As String = ""
        tmp = Split(cbGov.Text, "|")
        Dim intUF As Integer = UBound(tmp)
        ' Acts only when the text contains "|", that is a "SName | FNameTH" list entry rather than
        ' a typed code; lookup failures are ignored.
        If UBound(tmp) > 0 Then
            Try
                SqlConn = Conn.OpenConnection("")
                Dim strSshowTF As String = " Select * from tblGOVTax where SName = '" & Replace(tmp(0), "'", "''") & "'"
                ds = Conn.SelectDataset(strSshowTF, "tblGOVTax", SqlConn)
                dt = ds.Tables("tblGOVTax")
                For Each dr In dt.Rows
                    txGov.Text = dr("FNameTH").ToString()
                Next
                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                Conn.CloseConnection(SqlConn)
            End Try
        End If
    End Sub

    Private Sub cbGov_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.SelectionChangeCommitted
        Dim tmp() As String
        Dim strSql As String = ""
        tmp = Split(cbGov.Text, "|")
        Dim intUF As Integer = UBound(tmp)
        ' Same lookup as cbGov_SelectedValueChanged, run when the user commits a choice from the
        ' list.
        If UBound(tmp) > 0 Then
            Try
                SqlConn = Conn.OpenConnection("")
                Dim strSshowTF As String = " Select * from tblGOVTax where SName = '" & Replace(tmp(0), "'", "''") & "'"
                ds = Conn.SelectDataset(strSshowTF, "tblGOVTax", SqlConn)
                dt = ds.Tables("tblGOVTax")
                For Each dr In dt.Rows
                    txGov.Text = dr("FNameTH").ToString()
                Next
                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                Conn.CloseConnection(SqlConn)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs for a change in any column: when column 0 holds a value, it looks that value up as
    ''' SName in tblGOVTax and copies TaxID into column 1.
    ''' </summary>
    Private Sub DG_Transpot_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Transpot.CellValueChanged
        Dim strSshowTF As String
        If Not DG_Transpot.Rows(e.RowIndex).Cells(0).Value Is Nothing Then
            SqlConn = Conn.OpenConnection("")
            strSshowTF = " Select * from tblGOVTax where SName = '" + Replace(DG_Transpot.Rows(e.RowIndex).Cells(0).Value.ToString(), "'", "''") + "'"
            ds = Conn.SelectDataset(strSshowTF, "tblGOVTax", SqlConn)
            dt = ds.Tables("tblGOVTax")
            For Each dr In dt.Rows
                ' Mono raises CellValueChanged again for this write, so an unchanged value is not written again.
                If DG_Transpot.Rows(e.RowIndex).Cells(1).Value.ToString() <> dr("TaxID").ToString() Then DG_Transpot.Rows(e.RowIndex).Cells(1).Value = dr("TaxID").ToString()
            Next
        End If

    End Sub

    Private Sub btImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImport.Click

        ' Modal, so the grid is rebuilt, unfiltered, only after the import window closes.
        My.Forms.Import_Autherity.ShowDialog()

        GridStyle(DG_Transpot)
        Set_DataGrid()
    End Sub

    ''' <summary>
    ''' Shows a message for each error context; only a ConstraintException is then kept from being
    ''' thrown and is marked on the row and cell instead.
    ''' </summary>
    Private Sub DG_Transpot_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles DG_Transpot.DataError
        If e.Context = DataGridViewDataErrorContexts.Commit Then
            MessageBox.Show("Commit error")
        End If
        If e.Context = DataGridViewDataErrorContexts.CurrentCellChange Then
            MessageBox.Show("Cell change")
        End If
        If e.Context = DataGridViewDataErrorContexts.Parsing Then
            MessageBox.Show("parsing error")
        End If
        If e.Context = DataGridViewDataErrorContexts.LeaveControl Then
            MessageBox.Show("leave control error")
        End If

        If (TypeOf e.Exception Is ConstraintException) Then
            Dim view As DataGridView = CType(sender, DataGridView)
            view.Rows(e.RowIndex).ErrorText = "an error"
            view.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "an error"

            e.ThrowException = False
        End If
    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        ' Shows the search panel; btSearchGB_Click runs the search and Button2_Click hides it.
        gbSearch.Visible = True
    End Sub

    ''' <summary>
    ''' Each pass examines row intcount, not dr1, so the search resumes after the last match.
    ''' Example with three rows and a match only in row 1: starting at 0, row 0 fails, row 1 is
    ''' selected and intcount becomes 2. On the next click, row 2 fails, Rows(3) throws, and
    ''' intcount resets to 0, so any remaining passes start again from the top.
    ''' </summary>
    Private Sub btSearchGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchGB.Click
        If cbSearch.Text = "LicenseIssue" Then
            For Each dr1 As DataGridViewRow In Me.DG_Transpot.Rows
                Try
                    If Not IsDBNull(Me.DG_Transpot.Rows(intcount).Cells(1).Value) Then
                        If InStr(UCase(Me.DG_Transpot.Rows(intcount).Cells(1).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            Me.DG_Transpot.CurrentCell = Me.DG_Transpot.Item(1, intcount)
                            intcount = intcount + 1
                            Exit For
                        End If
                    End If
                    intcount = intcount + 1
                Catch ex As Exception
                    intcount = 0
                End Try

            Next
        ElseIf cbSearch.Text = "LicenseNo" Then
            ' Same search over column 2 for license numbers.
            For Each dr1 As DataGridViewRow In Me.DG_Transpot.Rows
                Try
                    If Not IsDBNull(Me.DG_Transpot.Rows(intcount).Cells(2).Value) Then
                        If InStr(UCase(Me.DG_Transpot.Rows(intcount).Cells(2).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            Me.DG_Transpot.CurrentCell = Me.DG_Transpot.Item(2, intcount)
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


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' intcount is not reset, so reopening the panel continues from the last position.
        txSearch.Text = ""
        gbSearch.Visible = False
    End Sub
End Class
