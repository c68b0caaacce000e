' Searches tblAuthority rows by issuing office, license number, customer tax number and group
' name, and passes the chosen issuer and license number back through sIssue and sLicense. On load
' it takes sIssue, sLicense and sTaxNo as starting filters, shows the issuer's short name and runs
' the search at once. The issuer and tax-number combo boxes reload from tblGOVTax and tblCustomer
' each time they drop down. Their leave and selection handlers turn a picked list entry into the
' key the search filters on. Each database step opens a connection through Conn, reads into a
' shared dataset and closes the connection again.
Imports System.Data
Imports System.Data.SqlClient
Public Class Search_Authority

    ''' <summary>
    ''' A single connection helper is shared by every handler; each handler opens its own connection
    ''' and closes it again before returning.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    ''' <summary>
    ''' ds, dt and dr are scratch state shared by all lookups, so each query replaces whatever the
    ''' previous handler left in them.
    ''' </summary>
    Dim ds As New DataSet
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    Dim flagImport As Boolean = False
    Dim AnyData() As String
    Dim wItem As ListViewItem

    ''' <summary>
    ''' Doubles each single quote so that a value stays inside its SQL string literal, for example
    ''' O'Neil becomes O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Shift is tested first because Keys.ShiftKey is 16, which is below 32 and would otherwise
    ''' close the list. Other control keys such as Enter (13), Esc (27) or Tab (9) close the list,
    ''' and any other key opens it if it is closed.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim co As ComboBox
        co = cbo
        If e.KeyCode = Keys.ShiftKey Then ' Shift, held for a capital, leaves the list as it is
        ElseIf e.KeyCode < 32 Then
            co.DroppedDown = False
        ElseIf co.DroppedDown = False Then
            co.DroppedDown = True
        End If
        co = Nothing
    End Function

    ''' <summary>
    ''' Binds the combo box to the query result, showing display_name and storing value_name. An
    ''' error skips the binding, and the connection is closed on both paths.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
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
    ''' Sets the combo text to display_name from each returned row in turn, so the last row wins.
    ''' With no rows the text stays as typed. Errors are swallowed after the connection is closed.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim drr As DataRow
            Dim dt As New DataTable
            SqlConn = Conn.OpenConnection("")
            ds = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt = ds.Tables(table_name)
            For Each drr In dt.Rows
                cb_name.Text = drr(display_name).ToString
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
    ''' Each entry shows as "SName | FNameTH" and carries SName as its value. "tblFac" is only the
    ''' key of the table inside the dataset.
    ''' </summary>
    Private Sub cbGov_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.DropDown
        Dim sql As String
        sql = " Select SName,SName +' | '+FNameTH as show from tblGOVTax order by SName"
        Set_Dropdown(sql, "tblFac", cbGov, "show", "SName")
    End Sub

    Private Sub cbGov_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbGov.KeyDown
        DDLshowlist(cbGov, e)
    End Sub

    ''' <summary>
    ''' txtSplit(0) is the text before the first "|". Split on an empty string still returns one
    ''' empty element, so an empty box clears txGov.
    ''' </summary>
    Private Sub cbGov_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.Leave
        Dim sql As String = ""
        Dim txtSplit() As String = Split(cbGov.Text, "|")

        Dim l As Integer
        l = UBound(txtSplit)

        If txtSplit.Length > 0 Then
            If txtSplit(0) = "" Then
                txGov.Text = ""
            Else
                sql = " Select * from tblGOVTax where SName = '" & SqlText(txtSplit(0)) & "'"
                ' Rewrites the box from the list form "SName | FNameTH" to the bare SName.
                Set_Dropdown2(sql, "SName", cbGov, "SName")

                SqlConn = Conn.OpenConnection("")
                Dim strsql As String = " Select * from tblGOVTax where SName = '" & SqlText(txtSplit(0)) & "'"
                ds = Conn.SelectDataset(strsql, "tblGOVTax", SqlConn)
                dt = ds.Tables("tblGOVTax")
                ' txGov is cleared before the loop, so an unknown SName leaves it empty.
                txGov.Text = ""
                For Each dr In dt.Rows
                    txGov.Text = dr("TaxID").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Does the same as Leave, except txGov is not cleared first, so with no matching row it keeps
    ''' its earlier TaxID.
    ''' </summary>
    Private Sub cbGov_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.LostFocus
        Dim sql As String = ""
        Dim txtSplit() As String = Split(cbGov.Text, "|")

        Dim l As Integer
        l = UBound(txtSplit)

        If txtSplit.Length > 0 Then
            If txtSplit(0) = "" Then
                txGov.Text = ""
            Else
                sql = " Select * from tblGOVTax where SName = '" & SqlText(txtSplit(0)) & "'"
                Set_Dropdown2(sql, "SName", cbGov, "SName")

                SqlConn = Conn.OpenConnection("")
                Dim strsql As String = " Select * from tblGOVTax where SName = '" & SqlText(txtSplit(0)) & "'"
                ds = Conn.SelectDataset(strsql, "tblGOVTax", SqlConn)
                dt = ds.Tables("tblGOVTax")
                For Each dr In dt.Rows
                    txGov.Text = dr("TaxID").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If
    End Sub

    Private Sub cbGov_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.SelectedValueChanged
        Dim sql As String = ""

        Dim txtSplit() As String = Split(cbGov.Text, "|")

        Dim l As Integer
        l = UBound(txtSplit)

        ' Runs only while the text still holds a "|", that is, in list form. Once Leave has
        ' reduced the text to the bare SName, UBound is 0 and this lookup is skipped.
        If UBound(txtSplit) > 0 Then
            Try
                SqlConn = Conn.OpenConnection("")
                Dim strsql As String = " Select * from tblGOVTax where SName = '" & SqlText(txtSplit(0)) & "'"
                ds = Conn.SelectDataset(strsql, "tblGOVTax", SqlConn)
                dt = ds.Tables("tblGOVTax")
                For Each dr In dt.Rows
                    txGov.Text = dr("TaxID").ToString
                Next
                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                Conn.CloseConnection(SqlConn)
            End Try
        End If
    End Sub

    Private Sub cbGov_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.SelectionChangeCommitted
        Dim sql As String = ""
        Dim txtSplit() As String = Split(cbGov.Text, "|")

        Dim l As Integer
        l = UBound(txtSplit)

        If UBound(txtSplit) > 0 Then
            Try
                SqlConn = Conn.OpenConnection("")
                Dim strsql As String = " Select * from tblGOVTax where SName = '" & SqlText(txtSplit(0)) & "'"
                ds = Conn.SelectDataset(strsql, "tblGOVTax", SqlConn)
                dt = ds.Tables("tblGOVTax")
                For Each dr In dt.Rows
                    txGov.Text = dr("TaxID").ToString
                Next
                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                Conn.CloseConnection(SqlConn)
            End Try
        End If
    End Sub

#Region "txTaxno"

    ''' <summary>
    ''' Shows customer names and keeps Company_tax_no as each item's value.
    ''' </summary>
    Private Sub txTaxno_DropDown(ByVal sender As Object, ByVal e As EventArgs) Handles txTaxno.DropDown
        Dim showstr$ = ""
        showstr = " Select CustomerName as Show,Company_tax_no  from tblCustomer "
        Set_Dropdown(showstr, "tblCustomer", txTaxno, "Show", "Company_tax_no")
    End Sub

    Private Sub txTaxno_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txTaxno.KeyDown
        DDLshowlist(txTaxno, e)
    End Sub

    Private Sub txTaxno_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txTaxno.Leave
        ' Once an item is picked, its tax number replaces the customer name in the text, and the
        ' search uses that text as its TaxNo filter. The empty Catch leaves the text as it was on
        ' any failure.
        If txTaxno.Text <> "" Then
            Try
                If IsDBNull(txTaxno.SelectedValue) Or txTaxno.SelectedValue.ToString = Nothing Then
                Else
                    Dim sql As String = ""
                    sql = " Select Company_tax_no from tblCustomer where Company_tax_no = '" & SqlText(txTaxno.SelectedValue.ToString) & "'"
                    Set_Dropdown2(sql, "tblCustomer", txTaxno, "Company_tax_no")
                End If
            Catch ex As Exception
            End Try
        Else
            txTaxno.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Repeats the Leave handling for focus loss.
    ''' </summary>
    Private Sub txTaxno_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txTaxno.LostFocus
        If txTaxno.Text <> "" Then
            Try
                If IsDBNull(txTaxno.SelectedValue) Or txTaxno.SelectedValue.ToString = Nothing Then
                Else
                    Dim sql As String = ""
                    sql = " Select Company_tax_no from tblCustomer where Company_tax_no = '" & SqlText(txTaxno.SelectedValue.ToString) & "'"
                    Set_Dropdown2(sql, "tblCustomer", txTaxno, "Company_tax_no")
                End If
            Catch ex As Exception
            End Try
        Else
            txTaxno.Text = ""
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Each non-blank field adds one condition. The first condition starts with Where and the rest
    ''' are joined with and. LicenseIssue and TaxNo must match exactly, LicenseNo matches anywhere
    ''' in the value, and GroupName matches by prefix. For example, txGov "T01" and txLicenseNo "55"
    ''' give: Select * from tblAuthority  Where LicenseIssue = 'T01'  and LicenseNo like '%55%'.
    ''' With all fields blank, every row is listed.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        strsql = " Select * from tblAuthority "
        Dim get_where As String
        ' txGov holds the issuer's TaxID, not the name shown in cbGov.
        Dim LicenseIss As String = txGov.Text
        Dim LicenseNo As String = txLicenseNo.Text
        Dim taxNo As String = txTaxno.Text
        Dim GrpName As String = txGrpName.Text
        get_where = ""

        If Not Trim(LicenseIss) = "" Then
            If Trim(get_where) = "" Then
                get_where = " Where LicenseIssue = '" & SqlText(Trim(LicenseIss)) & "' "
            Else
                get_where = get_where & " and LicenseIssue = '" & SqlText(Trim(LicenseIss)) & "' "
            End If
        End If
        If Not Trim(LicenseNo) = "" Then
            If Trim(get_where) = "" Then
                get_where = " Where LicenseNo like '%" & SqlText(Trim(LicenseNo)) & "%' "
            Else
                get_where = get_where & " and LicenseNo like '%" & SqlText(Trim(LicenseNo)) & "%' "
            End If
        End If

        If Not Trim(taxNo) = "" Then
            If Trim(get_where) = "" Then
                get_where = " Where TaxNo = '" & SqlText(Trim(taxNo)) & "' "
            Else
                get_where = get_where & " and TaxNo = '" & SqlText(Trim(taxNo)) & "' "
            End If
        End If

        If Not Trim(GrpName) = "" Then
            If Trim(get_where) = "" Then
                get_where = " Where GroupName like '" & SqlText(Trim(GrpName)) & "%' "
            Else
                get_where = get_where & " and GroupName like '" & SqlText(Trim(GrpName)) & "%' "
            End If
        End If
        strsql = strsql & get_where

        Call Set_DataGrid(strsql)
    End Sub

    ''' <summary>
    ''' Column 0 of each list row is left blank. LicenseIssue and LicenseNo sit at sub-item indexes
    ''' 1 and 2, which btOk_Click reads back. On error the list is emptied and the message is shown.
    ''' </summary>
    Private Sub Set_DataGrid(ByVal strsql As String)
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(strsql, "tblCustomer", SqlConn)
            dt = sSQLrec.Tables("tblCustomer")
            lst_Customer.Items.Clear()
            If dt.Rows.Count > 0 Then
                For Each dr In dt.Rows
                    AnyData = New String() {"", dr("LicenseIssue").ToString, dr("LicenseNo").ToString, dr("GroupName").ToString, dr("TaxNo").ToString}
                    wItem = New ListViewItem(AnyData)
                    lst_Customer.Items.Add(wItem)
                Next
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            lst_Customer.Items.Clear()
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Search_Authority_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' sIssue holds a TaxID. It is looked up in tblGOVTax only to show the matching SName in
        ' cbGov.
        txGov.Text = sIssue
        SqlConn = Conn.OpenConnection("")
        Dim strsql As String
        strsql = " Select * from tblGOVTax where TaxID = '" & SqlText(txGov.Text) & "'"
        ds = Conn.SelectDataset(strsql, "tblGOVTax", SqlConn)
        dt = ds.Tables("tblGOVTax")
        For Each dr In dt.Rows
            cbGov.Text = dr("SName").ToString
        Next
        Conn.CloseConnection(SqlConn)
        txLicenseNo.Text = sLicense
        txTaxno.Text = sTaxNo
        ' Runs the search at once, so the list opens already filtered by the values passed in.
        Call Button1_Click(sender, e)
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the selected row's LicenseIssue and LicenseNo back into sIssue and sLicense before
    ''' closing. With no selection, a message is shown and the form stays open.
    ''' </summary>
    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        If lst_Customer.SelectedItems.Count > 0 Then
            sIssue = lst_Customer.SelectedItems(0).SubItems(1).Text
            sLicense = lst_Customer.SelectedItems(0).SubItems(2).Text
            Me.Close()
        Else
            MsgBox("ยังไม่ได้เลือก License No. ที่ต้องการ กรุณาเลือกก่อน")
        End If
    End Sub
End Class
