''' <summary>
''' Lists the rows of tblFactoryFreeZone in lst_user and lets the user add, edit or delete them
''' through the text boxes. Setdata fills the list when the form loads and again after each save or
''' delete. Clicking a row copies its values into the text boxes. Whether txt_id is empty then
''' decides if saving inserts a new row or updates that id. Each handler opens the shared SqlConn
''' through Conn and closes it on both the success and the error path.
''' </summary>
Public Class FrmFactory

    Private Conn As New Cls_connection(StrConn)
    Private sSQLrec As New DataSet
    Private dt As DataTable
    Private dr As DataRow

    Private AnyData() As String
    ''' <summary>
    ''' Used only by Setdata; the save and delete handlers declare their own local StrSql that hides
    ''' this field.
    ''' </summary>
    Dim StrSql As String = "Select * from tblFactoryFreeZone"
    Dim wItem As ListViewItem

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub
    Private Sub Setdata()
        Try
            SqlConn = Conn.OpenConnection("")

            Dim Id As String = ""
            Dim CompanyName As String = ""
            Dim Role As String = ""
            Dim Branch As String = ""
            Dim TaxIncentiveId As String = ""

            sSQLrec = Conn.SelectDataset(StrSql, "tblFactory", SqlConn)
            dt = sSQLrec.Tables("tblFactory")

            lst_user.Items.Clear()
            For Each dr In dt.Rows
                Id = dr("id").ToString()
                CompanyName = dr("Com_Tax_No").ToString()
                Branch = dr("Com_Branch").ToString()
                Role = dr("Com_name").ToString()
                TaxIncentiveId = dr("Tax_Incentive_Id").ToString()

                ' The subitem order here (0 id, 1 Com_Tax_No, 2 Com_Branch, 3 Tax_Incentive_Id, 4
                ' Com_name) is the index map that lst_user_Click relies on, so both must change
                ' together.
                AnyData = New String() {Id, CompanyName, Branch, TaxIncentiveId, Role}
                wItem = New ListViewItem(AnyData)

                Me.lst_user.Items.Add(wItem)
            Next

            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            ' Any error is shown here; the list may stay empty or only partly filled.
            MsgBox(ex.ToString)
            ' Closes the connection here too, so a failure while reading rows does not leave it
            ' open.
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    Private Sub FrmUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Setdata()
    End Sub
    Sub ClearData()
        txt_TaxIncentive.Text = ""
        txt_ComTax.Text = ""
        txt_Branch.Text = ""
        txt_name.Text = ""
        txt_id.Text = ""
    End Sub
    Private Sub btn_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_add.Click
        Call ClearData()
    End Sub

    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click
        Dim StrSql As String = ""
        Dim ErrSave As Boolean = False
        Dim owner_Cer As String = ""

        Try
            SqlConn = Conn.OpenConnection("")

            Dim sqlCheck As String = "Select * From tblOwnerFreeZone "
            sSQLrec = Conn.SelectDataset(sqlCheck, "tblowner", SqlConn)
            dt = sSQLrec.Tables("tblowner")
            ' Only the last row's Com_Tax_No survives the loop; with no rows owner_Cer stays empty
            ' and that empty value is what gets inserted.
            For Each dr In dt.Rows
                owner_Cer = dr("Com_Tax_No").ToString
            Next
            Conn.CloseConnection(SqlConn)

            SqlConn = Conn.OpenConnection("")
            ' A blank or whitespace-only id means the fields were cleared by Add, so a new row is
            ' inserted; otherwise the row with that id is updated, and OwerFreeZone_Com_Tax is
            ' left unchanged.
            If Trim(txt_id.Text) = "" Then
                StrSql = "Insert Into tblFactoryFreeZone(Com_Tax_No,Com_Branch,Com_name,Tax_Incentive_Id,OwerFreeZone_Com_Tax,UpdateDate) "
                ' Each single quote is doubled so the text stays inside its SQL literal, e.g. A'B
                ' is written as A''B.
                StrSql += "Values('" & txt_ComTax.Text.Replace("'", "''") & "','" & txt_Branch.Text.Replace("'", "''") & "',"
                StrSql += "'" & txt_name.Text.Replace("'", "''") & "','" & txt_TaxIncentive.Text.Replace("'", "''") & "','" & owner_Cer.Replace("'", "''") & "',getdate())"
                ErrSave = Conn.Update_Insert_Delete_Data(StrSql, SqlConn)
            Else
                StrSql = "Update tblFactoryFreeZone set Com_Tax_No = '" & txt_ComTax.Text.Replace("'", "''") & "',Com_Branch = '" & txt_Branch.Text.Replace("'", "''") & "'"
                StrSql += ",Com_name = '" & txt_name.Text.Replace("'", "''") & "',Tax_Incentive_Id = '" & txt_TaxIncentive.Text.Replace("'", "''") & "',UpdateDate = getdate() "
                ' Val reads only the leading number, so "12abc" gives 12 and "abc" gives 0 before
                ' CLng turns it into the id.
                StrSql += "Where id = " & CLng(Val(txt_id.Text))
                ErrSave = Conn.Update_Insert_Delete_Data(StrSql, SqlConn)
            End If
            ' The message depends only on the Boolean that Update_Insert_Delete_Data returns.
            If ErrSave = True Then
                MsgBox("Update Success")
            Else
                MsgBox("Update Unsuccess")
            End If
            Conn.CloseConnection(SqlConn)
            ' Reloads the list to show the change, then clears the fields so the next save starts
            ' as an insert.
            Call Setdata()
            Call ClearData()
        Catch ex As Exception
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    Private Sub lst_user_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_user.Click
        ' Reads the first selected item's subitems by the indexes fixed in Setdata.
        txt_TaxIncentive.Text = lst_user.SelectedItems(0).SubItems(3).Text
        txt_ComTax.Text = lst_user.SelectedItems(0).SubItems(1).Text
        txt_Branch.Text = lst_user.SelectedItems(0).SubItems(2).Text
        txt_name.Text = lst_user.SelectedItems(0).SubItems(4).Text
        txt_id.Text = lst_user.SelectedItems(0).SubItems(0).Text
    End Sub

    Private Sub btn_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_del.Click
        Dim StrSql As String = ""
        Dim ErrSave As Boolean = False
        Try
            SqlConn = Conn.OpenConnection("")

            ' With no id nothing is deleted, ErrSave stays False, and the user sees "Update
            ' Unsuccess".
            If Trim(txt_id.Text) = "" Then
            Else
                StrSql = " Delete from tblFactoryFreeZone Where id = " & CLng(Val(txt_id.Text))
                ErrSave = Conn.Update_Insert_Delete_Data(StrSql, SqlConn)
            End If
            If ErrSave = True Then
                MsgBox("Update Success")
            Else
                MsgBox("Update Unsuccess")
            End If
            Conn.CloseConnection(SqlConn)
            ' As after a save, the list is reloaded and the fields are cleared, so a stale id
            ' cannot be deleted twice.
            Call Setdata()
            Call ClearData()
        Catch ex As Exception
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub
End Class
