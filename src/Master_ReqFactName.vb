' Shows the rows of tblReqFactName in an editable grid and writes grid edits back to the database.
' Set_DataGrid fills the shared DataSet sSQLrec through the adapter sSQLda, and the save handler
' reuses that same adapter, so the grid must be loaded before a save. A delete only marks the
' bound DataRow. Saving sends every pending insert, update and delete, then clears and reloads the
' grid. A search panel steps through the rows and keeps its position in intcount between clicks.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Public Class Master_ReqFactName
    Dim Conn As New Cls_connection(modGParam.StrConn)
    ''' <summary>
    ''' Backing store for the grid. The save handler writes its tblGOVTax table and clears it before
    ''' reloading, so Fill does not append a second copy of the rows.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    ''' <summary>
    ''' Holds the select built in Set_DataGrid. The command builder in the save handler derives its
    ''' insert, update and delete commands from that select.
    ''' </summary>
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    Dim flagImport As Boolean = False
    ''' <summary>
    ''' Row index where the next search starts. It is kept between clicks so repeated searches move
    ''' on to later matches.
    ''' </summary>
    Dim intcount As Integer = 0

    Private Sub Set_DataGrid()
        Try

            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from tblReqFactName "
            sSQLda = Conn.SelectDataAdapter(strsql, "tblGOVTax", SqlConn)
            sSQLda.Fill(sSQLrec, "tblGOVTax")
            DG_Transpot.DataSource = Nothing
            DG_Transpot.DataSource = sSQLrec.Tables("tblGOVTax")
            HookNewRow(DG_Transpot)
            Conn.CloseConnection(SqlConn)
            ' Column setup runs after binding because the grid generates its columns from the
            ' result set. It reads two columns, so a table with fewer ends in the Catch below.
            With DG_Transpot
                .Columns(0).Width = 100
                .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(0).HeaderText = "Goverment Code"
                .Columns(1).Width = 200
                .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(1).HeaderText = "Request Fact Name"

            End With
        Catch ex As Exception
            ' A load failure only closes the connection; no message is shown.
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub


    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Set_DataGrid()
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        ' The main screen is opened as an MDI child of MainMenu. If showing it fails the error is
        ' reported, but this form still closes.
        Dim ui As New mainscreen
        Try
            ui.MdiParent = MainMenu
            ui.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        CType(DG_Transpot.CurrentRow.DataBoundItem, DataRowView).Delete() ' Mono's Rows.Remove drops only the grid row, not the bound one
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        ' The builder takes its commands from sSQLda's select, so Set_DataGrid must have run
        ' before a save.
        Dim builder As New SqlCommandBuilder(sSQLda)
        ' GetChanges returns Nothing when no row was added, edited or deleted. In that case
        ' nothing is sent and the grid is just reloaded.
        changes = sSQLrec.GetChanges()
        Dim ex As SqlException
        Dim errmsg As String
        If Not changes Is Nothing Then
            Try
                ' sSQLrec's own rows are written, so a row saved before a failing one is not sent
                ' again. A failed save returns before the reload below, keeping unsaved edits.
                sSQLda.Update(sSQLrec.Tables("tblGOVTax"))
                MessageBox.Show("Update Success", "RestrictedGoodsPermit")

            Catch ex
                errmsg = ""
                ' The message is chosen by matching text in the server's error message, checked in
                ' this order, and the first match wins.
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
                Conn.CloseConnection(SqlConn)
                Exit Sub
            Catch dbcEx As DBConcurrencyException
                ' Another user changed or deleted the row meanwhile.
                MessageBox.Show(dbcEx.Message, "RestrictedGoodsPermit")
                Exit Sub
            End Try
        End If
        ' Clearing first makes the reload show the database contents with every row unchanged.
        sSQLrec.Clear()
        Set_DataGrid()
    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        gbSearch.Visible = True
    End Sub


    Private Sub btSearchGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchGB.Click

        Dim value As String
        ' The searched column follows the text picked in cbSearch. Any other text does nothing.
        If cbSearch.Text = "Goverment Code" Then
            ' The loop runs once per grid row but reads the row at intcount. With 5 rows and
            ' intcount at 3, rows 3 and 4 are checked. Reading row 5 throws and sets intcount to
            ' 0, and rows 0 and 1 are checked in the last two passes, so the search wraps around.
            For Each row As DataGridViewRow In DG_Transpot.Rows
                Try
                    If Not IsDBNull(DG_Transpot.Rows(intcount).Cells(0).Value) Then
                        value = UCase(DG_Transpot.Rows(intcount).Cells(0).Value)
                        If InStr(value, UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            ' Setting CurrentCell selects the match. intcount then moves past it,
                            ' so the next click continues after this row.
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
        ElseIf cbSearch.Text = "Request Fact Name" Then
            For Each row As DataGridViewRow In DG_Transpot.Rows
                Try
                    ' Same walk as above, over the second column.
                    If Not IsDBNull(DG_Transpot.Rows(intcount).Cells(1).Value) Then
                        value = UCase(DG_Transpot.Rows(intcount).Cells(1).Value)
                        If InStr(value, UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Transpot.CurrentCell = DG_Transpot(1, intcount)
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
        ' Hides and clears the search panel but leaves intcount, so a later search resumes where
        ' the last one stopped.
        txSearch.Text = ""
        gbSearch.Visible = False
    End Sub

End Class
