''' <summary>
''' Lists and edits the tblResGoodsSource rows for one reference number and item number, taken from
''' sReferenceNo and sItem. On load, set_Datagrid fills lst_detail with one entry per matching row
''' and puts the key into txRefNo and txItemNo. Clicking an entry copies its columns into the edit
''' boxes. Saving checks the inputs, then looks the row up by RefNo, ItemNo and LicenseNo and either
''' inserts it or updates it, reloading the list on success. Each database step opens the shared
''' SqlConn through Conn and closes it again, in the Catch as well.
''' </summary>
Public Class Entry_Source
    Dim Conn As New Cls_connection(StrConn)
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    Dim coSQLrec As New DataSet
    Dim sSQLda As New System.Data.SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim Pre_Running As Integer
    Dim Pre_carrier As String
    Dim AnyData() As String
    Dim wItem As ListViewItem
    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal, e.g. a'b
    ''' becomes a''b.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function
    ''' <summary>
    ''' Binds the combo box to the named table of the query result, showing display_name and using
    ''' value_name as each item's value; on an error the box is left unchanged and the connection is
    ''' still closed.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, _
    ByVal table_name As String, ByVal cb_name As ComboBox, _
    ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name   ' ข้อมูลที่จะโชว์
                .ValueMember = value_name       ' ข้อมูลที่ใช้
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' The list is emptied first, so a load with no matching rows shows an empty list.
    ''' </summary>
    Private Sub Entry_PreDetail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lst_detail.Items.Clear()
        set_Datagrid()
    End Sub
    Private Sub set_Datagrid()

        Try
            SqlConn = Conn.OpenConnection("")

            Dim sql, Amt, Unit, LicenseNo, Qty, Parameter, RefNo, SourceRefno, ItemNo, Remark, MaterialName, Note, Detail As String
            sql = "Select * from tblResGoodsSource where RefNo = '" & SqlText(sReferenceNo) & "' and ItemNo = '" & SqlText(sItem) & "'"
            Remark = ""
            Note = ""
            Detail = ""
            RefNo = ""
            LicenseNo = ""
            ItemNo = ""
            SourceRefno = ""
            Amt = ""
            Qty = ""
            Unit = ""
            MaterialName = ""
            Dim i As Integer = 0
            ' The result table is stored under the name tblControl in the DataSet, whatever table
            ' was queried, and dt reads it back under that name.
            sSQLrec = Conn.SelectDataset(sql, "tblControl", SqlConn)
            dt = sSQLrec.Tables("tblControl")

            If dt.Rows.Count > 0 Then ''check if there are any record
                lst_detail.Items.Clear()
                ' dt and dr are class fields, so each reload overwrites them.
                For Each dr In dt.Rows
                    i = i + 1
                    RefNo = dr.Item("RefNo").ToString
                    ItemNo = dr.Item("ItemNo").ToString
                    LicenseNo = dr.Item("LicenseNo").ToString
                    SourceRefno = dr.Item("SourceRefno").ToString
                    Amt = dr.Item("Amt").ToString
                    Qty = dr.Item("Qty").ToString
                    Unit = dr.Item("Unit").ToString
                    MaterialName = dr.Item("MaterialName").ToString
                    Parameter = ""

                    ' Column 0 stays blank. Columns 1 to 8 hold the row values in this order, and
                    ' lst_detail_Click reads them back by position, e.g. 3 is LicenseNo and 8 is
                    ' Amt.
                    AnyData = New String() {"", RefNo, ItemNo, LicenseNo, SourceRefno, MaterialName, Qty, Unit, Amt}
                    wItem = New ListViewItem(AnyData)
                    lst_detail.Items.Add(wItem)
                    ' Sorting after each add leaves the same final order as sorting once after the
                    ' loop.
                    lst_detail.Sort()

                Next
                txRefNo.Text = sReferenceNo
                txItemNo.Text = sItem
            Else
                ''''If no record found
                txRefNo.Text = sReferenceNo
                txItemNo.Text = sItem
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        txRefNo.Text = ""
        txItemNo.Text = ""
        txSRef.Text = ""
        txLicenseNo.Text = ""
        txAmt.Text = ""
        txQty.Text = ""
        txUnit.Text = ""
        txName.Text = ""
        lst_detail.Items.Clear()

        Me.Close()
    End Sub
    ''' <summary>
    ''' Blanks only the detail boxes and keeps RefNo and ItemNo, so the next save adds a row under
    ''' the same key.
    ''' </summary>
    Private Sub btn_addH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_addH.Click
        txSRef.Text = ""
        txLicenseNo.Text = ""
        txAmt.Text = ""
        txQty.Text = ""
        txUnit.Text = ""
        txName.Text = ""


    End Sub
    Private Sub btn_saveDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_saveDetail.Click
        Dim sqls As String = ""
        Dim i As Integer
        Dim bChecks As Boolean = False
        Try
            ' Both checks run before any connection is opened, so these exits need no close.
            If txSRef.Text = "" Then
                MessageBox.Show("Please Input Source Reference Before Save", "Warning!!")
                Exit Sub
            End If
            If txLicenseNo.Text = "" Then
                MessageBox.Show("Please Input License No. Before Save", "Warning!!")
                Exit Sub
            End If
            ' ItemNo is written into the SQL without quotes, so it must be numeric.
            If Not IsNumeric(txItemNo.Text) Then
                MessageBox.Show("Item No. must be a number", "Warning!!")
                Exit Sub
            End If

            SqlConn = Conn.OpenConnection("")
            ' The count returned here decides the branch below: 0 means no row has this RefNo,
            ' ItemNo and LicenseNo.
            i = Conn.SelectData("Select * From tblResGoodsSource Where RefNo = '" & SqlText(txRefNo.Text) & "' and ItemNo = " & txItemNo.Text & " and LicenseNo = '" & SqlText(Trim(txLicenseNo.Text)) & "'", "cnn", SqlConn)
            ' A blank quantity is saved as 0 instead of being rejected.
            If Trim(txQty.Text) = "" Then
                txQty.Text = "0"
            End If
            If Not IsNumeric(txQty.Text) Then
                MessageBox.Show("Please Input Quantity as a Number", "Warning!!")
                ' The connection is already open at this point, so this exit closes it first.
                Conn.CloseConnection(SqlConn)
                Exit Sub
            End If
            If i = 0 Then
                sqls = "Insert INTO tblResGoodsSource(RefNo,ItemNo,LicenseNo,SourceRefno,MaterialName,Qty,Unit,Amt)values"
                sqls = sqls & "('" & SqlText(txRefNo.Text) & "'," & txItemNo.Text & ",'" & SqlText(txLicenseNo.Text) & "','" & SqlText(txSRef.Text) & "','" & SqlText(txName.Text) & "'," & txQty.Text & ",'" & SqlText(txUnit.Text) & "','" & SqlText(txAmt.Text) & "')"

                bChecks = Conn.Update_Insert_Delete_Data(sqls, SqlConn)
            Else
                sqls = "Update tblResGoodsSource set SourceRefno = '" & SqlText(txSRef.Text) & "', MaterialName = '" & SqlText(txName.Text) & "',Qty = " & txQty.Text & ",Unit = '" & SqlText(txUnit.Text) & "',Amt = '" & SqlText(txAmt.Text) & "'"
                sqls = sqls & " Where RefNo = '" & SqlText(txRefNo.Text) & "' and ItemNo = " & txItemNo.Text & " and LicenseNo = '" & SqlText(txLicenseNo.Text) & "'"
                bChecks = Conn.Update_Insert_Delete_Data(sqls, SqlConn)
            End If

            If bChecks = True Then
                MsgBox("Update Success")
                ' After a successful save the list is rebuilt from the database, so it shows the
                ' stored values.
                set_Datagrid()
            Else
                MsgBox("Update Not success")
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ' The full exception text is shown, and the connection is closed as on the normal
            ' path.
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub
    ''' <summary>
    ''' RefNo and ItemNo are not copied, because every listed row already shares the form's key.
    ''' </summary>
    Private Sub lst_detail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_detail.Click
        txLicenseNo.Text = lst_detail.SelectedItems(0).SubItems(3).Text
        txSRef.Text = lst_detail.SelectedItems(0).SubItems(4).Text
        txName.Text = lst_detail.SelectedItems(0).SubItems(5).Text
        txQty.Text = lst_detail.SelectedItems(0).SubItems(6).Text
        txUnit.Text = lst_detail.SelectedItems(0).SubItems(7).Text
        txAmt.Text = lst_detail.SelectedItems(0).SubItems(8).Text

    End Sub

End Class
