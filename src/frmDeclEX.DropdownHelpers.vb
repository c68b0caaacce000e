' Helpers for the declaration form that query the database through the shared Conn object and copy
' the results into the form's controls. Each query helper opens SqlConn, fills the shared sSQLrec
' dataset (and sometimes dt), then closes the connection, so each call replaces what the last one
' left there. The dropdown helpers either bind a result table to a ComboBox or copy row values
' into its text. Validatepack checks a pack unit code, and FullZeroRunning pads numbers with zeros
' on the left. On load the form fills in either a new declaration, from the active config and its
' matching customer, or an existing one by reference, then turns edit permission on or off by
' role.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop

Partial Public Class frmDeclEX
    Inherits System.Windows.Forms.Form

    Private Function Validatepack(ByVal pk As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")

            ' An empty code counts as valid, so a blank pack unit passes without a query.
            If pk = "" Then
                Validatepack = True
            Else
                Dim str_sql As String = "Select * From tblPackUnit Where UnitCode = '" & pk.Replace("'", "''") & "'"

                ' The value SelectData returns is treated as a match count: above zero means the
                ' unit code exists in tblPackUnit.
                Dim cnt As Integer = Conn.SelectData(str_sql, "cnt", SqlConn)
                If cnt > 0 Then
                    Validatepack = True
                Else
                    Validatepack = False
                End If
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ' Any error, including a failed connection, reports the code as invalid rather than
            ' raising.
            Validatepack = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    Private Function FullZeroRunning(ByVal str_running As String, Optional ByVal intc As Integer = 0) As String
        Dim str_fullzero As String = ""
        Dim intLen As Integer = Len(str_running)
        ' Zero, the default, means a width of 9. For example, "123" gives Space(6) turned into
        ' "000000", which makes "000000123". The input must be no longer than intc.
        If intc = 0 Then intc = 9
        Return "" & Space(intc - intLen).Replace(" ", "0") & str_running
    End Function
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        With cbo
            ' Control keys such as Enter, Escape, Tab and Backspace close the list. Printable keys
            ' open it so the choices show while typing. Shift, held for a capital, leaves it open.
            If e.KeyCode = Keys.ShiftKey Then
            ElseIf e.KeyCode < Keys.Space Then
                .DroppedDown = False
            Else
                If .DroppedDown = False Then
                    .DroppedDown = True
                End If
            End If
        End With
    End Function
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim sShow As String = ""
        ' strWhere is appended directly, so it must begin with its own WHERE or AND.
        Dim sssql As String = str_sql & strWhere
        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(sssql, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)
        ' With no rows the result stays empty. Otherwise it is the "Show" column of the first row
        ' only.
        If dt.Rows.Count > 0 Then
            sShow = dt.Rows(0).Item("Show").ToString
        End If
        Conn.CloseConnection(SqlConn)
        Return sShow
    End Function
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")

            Dim ua As Integer
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)

            With cb_name
                ' Binding the whole table lets the ComboBox keep every row. DisplayMember and
                ' ValueMember must name columns in that table.
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 300
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            ' Unlike the other dropdown helpers, this one reports errors to the user.
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim dt As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt = sSQLrec.Tables(table_name)
            For Each dr As DataRow In dt.Rows
                ' Each row overwrites the text, so the last row's value is what remains.
                cb_name.Text = dr(display_name).ToString
            Next
            With cb_name
                .ValueMember = display_name
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Try
            Dim dt As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt = sSQLrec.Tables(table_name)
            ' The combo text and the textbox are both taken from the last row returned. With no
            ' rows, both keep their current text.
            For Each dr As DataRow In dt.Rows
                cb_name.Text = dr(display_name).ToString
                txt_name.Text = dr(value_name).ToString
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    Private Function Set_Dropdown_c(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String, ByVal Constrs As String)
        Try
            ' Same as Set_Dropdown but opens Constrs instead of the default connection, and fails
            ' silently.
            SqlConn = Conn.OpenConnection(Constrs)

            Dim ua As Integer
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)

            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 300
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    Private Sub bttariff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttariff.Click
        ' Clearing both before the dialog means an sTariff that is still empty afterwards shows
        ' nothing was chosen, so the text boxes keep their values.
        sTariff = ""
        sStat = ""
        select_tariff.ShowDialog()
        If sTariff <> "" Then
            txTariff_Inv.Text = sTariff
            txStatCode_Inv.Text = sStat

        End If

    End Sub
    Private Sub frmDeclEX_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An empty reference starts a new declaration. Otherwise the existing one is loaded.
        If sReferenceNo = "" Then
            Setdata_new()
        Else
            Setdata_byRef()
        End If
        ' Role "N" cannot use edit authorisation; every other role can.
        If sRole = "N" Then
            btEditAuth.Enabled = False
        Else
            btEditAuth.Enabled = True
        End If


    End Sub
    Private Sub Setdata_new()
        Try
            ''''invoice
            dtpInvoiceDate.Format = DateTimePickerFormat.Custom
            ' A custom format of a single space shows the picker as blank, even though Value still
            ' holds today's date.
            dtpInvoiceDate.CustomFormat = " "
            dtpInvoiceDate.Value = Today
            '''''arrival

            dtpArrival.Format = DateTimePickerFormat.Custom
            dtpArrival.CustomFormat = " "
            dtpArrival.Value = Today
            '''''sender
            Dim comptaxno As String = ""
            SqlConn = Conn.OpenConnection("")

            Dim str_sql2 As String = "select * from tblConfig where active = 1 "
            sSQLrec = Conn.SelectDataset(str_sql2, "tblConfig", SqlConn)
            dt = sSQLrec.Tables("tblConfig")
            ' If several config rows are active, the last one's user ID and tax number win.
            For Each dr In dt.Rows
                txSenderRegistrationID.Text = dr("XMLUserID").ToString
                comptaxno = dr("TaxNo").ToString
            Next

            '''''''''''Companytax'''''''''''
            Dim str_sql As String = "select * from tblCustomer where Company_tax_no = '" & comptaxno.Replace("'", "''") & "'"
            ' The results are stored under the table name "tblCompany", even though the query
            ' reads tblCustomer. Later lookups must use that name.
            sSQLrec = Conn.SelectDataset(str_sql, "tblCompany", SqlConn)
            dt = sSQLrec.Tables("tblCompany")
            For Each dr In dt.Rows
                txComTax.Text = dr("Company_tax_no").ToString
                txComBranch.Text = dr("Company_branch").ToString
                txComName.Text = dr("CustomerName").ToString
                txAttorneyIDCard.Text = dr("PersonalID").ToString
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub
End Class
