''' <summary>
''' Maintains the rows of tblLocationGoods: it lists them in a ListView, loads a picked row into
''' text boxes, and inserts, updates or deletes rows with SQL text built from those boxes. On load
''' the form picks a query from the modGParam flags, then HeadAllTab builds the columns and
''' Set_DataGrid fills them. Each later action resets the shared StrSql field and calls Set_DataGrid
''' again, so the list follows the table. Every database step opens modGParam.SqlConn through Conn
''' and closes it on both the success and the exception path. In pick mode (sEntryToCus) the form
''' copies the boxes into shp_array or con_array before it closes.
''' </summary>
Public Class Master_GoodsLocation

    Private Conn As New Cls_connection(modGParam.StrConn)
    Private sSQLrec As New DataSet
    Private cSQLrec As New DataSet
    Private sSQLda As New SqlClient.SqlDataAdapter
    Private changes As DataSet
    Private dt As DataTable
    Private dr As DataRow
    ''' <summary>
    ''' Holds the query that Set_DataGrid runs, so each caller (load, delete, save, search) assigns
    ''' it first.
    ''' </summary>
    Private StrSql As String
    Private AnyData() As String
    Private wItem As ListViewItem
    Private flag As String
    ''' <summary>
    ''' Holds the Boolean returned by the most recent insert, update or delete; the success message
    ''' depends on it.
    ''' </summary>
    Private flagupdate As Boolean = False
    Private str_country As String

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a quoted SQL literal; for example O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Runs the query and binds the combo box to the named table with the given display and value
    ''' columns. On an exception it only closes the connection, so the combo keeps its earlier
    ''' binding.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            modGParam.SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, modGParam.SqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
            End With
            Conn.CloseConnection(modGParam.SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(modGParam.SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Builds the column layout that Set_DataGrid fills and lst_Customer_Click reads back. Tel and
    ''' Fax have zero width, so they are hidden but still carried in every item.
    ''' </summary>
    Private Sub HeadAllTab()

        lst_Customer.Clear()

        With lst_Customer

            ' The blank zero-width first column takes the item text, so the data fields sit at
            ' SubItems 1 to 9.
            .Columns.Add("", 0, HorizontalAlignment.Center)
            .Columns.Add("Code", 100, HorizontalAlignment.Center)
            .Columns.Add("Name", 200, HorizontalAlignment.Center)
            .Columns.Add("Address", 150, HorizontalAlignment.Center)
            .Columns.Add("District", 150, HorizontalAlignment.Center)
            .Columns.Add("Sub Province", 150, HorizontalAlignment.Center)
            .Columns.Add("Province", 150, HorizontalAlignment.Center)
            .Columns.Add("Post Code", 70, HorizontalAlignment.Center)
            .Columns.Add("Tel", 0, HorizontalAlignment.Center)
            .Columns.Add("Fax", 0, HorizontalAlignment.Center)
            .View = View.Details
            .GridLines = True

        End With
    End Sub

    ''' <summary>
    ''' Runs StrSql twice on one open connection: first to rebuild the list, then to fill the text
    ''' boxes. The second loop overwrites the boxes for each row, so the last row returned stays on
    ''' screen. An empty result leaves the boxes as they were.
    ''' </summary>
    Private Sub Set_DataGrid()
        Try
            modGParam.SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(StrSql, "tblLocationGoods", modGParam.SqlConn)
            dt = sSQLrec.Tables("tblLocationGoods")

            ' =================== set Grid ================== '
            lst_Customer.Items.Clear()
            For Each dr In dt.Rows
                ' The order must match the HeadAllTab columns and the SubItems indexes read in
                ' lst_Customer_Click; "Adress" is the column name as the table spells it.
                AnyData = New String() {"", dr("LocationCode").ToString(), dr("LocationName").ToString(), dr("Adress").ToString(), dr("District").ToString(), dr("SubProvince").ToString(), dr("Province").ToString(), dr("PostCode").ToString(), dr("Tel").ToString(), dr("Fax").ToString()}
                wItem = New ListViewItem(AnyData)
                lst_Customer.Items.Add(wItem)
            Next dr
            '================================================'

            '============ Show to Textbox ===============
            Dim sSQLrec_cus As New DataSet
            Dim dt_cus As New DataTable
            ' With a filter that matches one row, such as the exact-name query from load, that row
            ' ends up in the boxes, ready for btn_select.
            sSQLrec_cus = Conn.SelectDataset(StrSql, "tblcuswhere", modGParam.SqlConn)
            dt_cus = sSQLrec_cus.Tables("tblcuswhere")
            For Each dr_cus As DataRow In dt_cus.Rows
                txt_code.Text = dr_cus.Item("LocationCode").ToString
                txt_name.Text = dr_cus.Item("LocationName").ToString
                txt_address.Text = dr_cus.Item("Adress").ToString
                txt_district.Text = dr_cus.Item("District").ToString
                txt_subprovince.Text = dr_cus.Item("SubProvince").ToString
                txt_province.Text = dr_cus.Item("Province").ToString
                txt_postcode.Text = dr_cus.Item("PostCode").ToString
                txt_Tel.Text = dr_cus.Item("Tel").ToString
                txt_Fax.Text = dr_cus.Item("Fax").ToString
            Next dr_cus
            '=========================================
            Conn.CloseConnection(modGParam.SqlConn)
        Catch ex As Exception
            ' An exception can leave the list partly filled; the message box shows the exception
            ' text.
            Conn.CloseConnection(modGParam.SqlConn)
            MessageBox.Show(ex.Message, "RestrictedGoodsPermit")
        End Try

    End Sub

    ''' <summary>
    ''' In pick mode it shows Select and Cancel and, when sCusname is set, limits the list to rows
    ''' whose LocationName equals it exactly. Otherwise it lists every row.
    ''' </summary>
    Private Sub Master_Customer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '============= Entry from Entry Customer =============='
        If modGParam.sEntryToCus = True Then
            btn_select.Visible = True
            btn_cancel.Visible = True
            If modGParam.sCusname <> "" Then
                StrSql = " Select * from tblLocationGoods where LocationName = '" & SqlText(modGParam.sCusname) & "'"
            Else
                StrSql = " Select * from tblLocationGoods"
            End If
        Else
            btn_select.Visible = False
            btn_cancel.Visible = False
            StrSql = " Select * from tblLocationGoods"
        End If
        '======================================================'
        HeadAllTab()
        Set_DataGrid()
    End Sub

    ''' <summary>
    ''' Clears the boxes and unlocks the code box so a new code can be typed; nothing is written
    ''' until Save.
    ''' </summary>
    Private Sub btn_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_add.Click
        txt_code.Enabled = True
        txt_code.Text = ""
        txt_name.Text = ""
        txt_address.Text = ""
        txt_district.Text = ""
        txt_subprovince.Text = ""
        txt_province.Text = ""
        txt_postcode.Text = ""
        txt_Tel.Text = ""
        txt_Fax.Text = ""
    End Sub

    ''' <summary>
    ''' Deletes by the code currently in the box, then reloads the full list. With an empty box the
    ''' statement matches only rows whose code is empty. Exceptions are swallowed after the
    ''' connection is closed.
    ''' </summary>
    Private Sub btn_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_del.Click

        Dim sqlDel As String = "delete from tblLocationGoods where LocationCode = '" & SqlText(txt_code.Text) & "'"

        Try
            modGParam.SqlConn = Conn.OpenConnection("")
            flagupdate = Conn.Update_Insert_Delete_Data(sqlDel, modGParam.SqlConn)
            If flagupdate = True Then
                MessageBox.Show("Delete Success", "RestrictedGoodsPermit")
            Else
                MessageBox.Show("Delete Unsuccess", "RestrictedGoodsPermit")
            End If
            Conn.CloseConnection(modGParam.SqlConn)
            StrSql = "select * from tblLocationGoods"
            Set_DataGrid()
        Catch ex As Exception
            Conn.CloseConnection(modGParam.SqlConn)
        End Try

    End Sub

    ''' <summary>
    ''' Requires a name and a code, then looks up the code. If no row has it, the method inserts all
    ''' nine fields; otherwise it updates the row with that code. After saving, it locks the code
    ''' box and reloads the full list.
    ''' </summary>
    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click

        Dim strCheckSql As String
        strCheckSql = "select * from tblLocationGoods"

        ' Name is checked before code, so when both are empty only the name message appears.
        If txt_name.Text = "" Or txt_name.Text = Nothing Then
            MessageBox.Show("ยังไม่ได้ป้อนค่า Location Name " & _
                         "กรุณาป้อนค่า Location Name", "RestrictedGoodsPermit")
            Exit Sub
        End If

        If txt_code.Text = "" Or txt_code.Text = Nothing Then
            MessageBox.Show("ยังไม่ได้ป้อนค่า Location Code " & _
                         "กรุณาป้อนค่า Location Code", "RestrictedGoodsPermit")
            Exit Sub
        End If

        Dim sqlInsert As String
        Dim sqlUpdate As String
        Dim sqlExec As String
        Dim row As Integer


        strCheckSql = "select * from tblLocationGoods where LocationCode = '" & SqlText(txt_code.Text) & "'"
        Try
            modGParam.SqlConn = Conn.OpenConnection("")
            ' A zero result is taken to mean no row has this code, which chooses INSERT; any other
            ' value chooses UPDATE.
            row = Conn.SelectData(strCheckSql, "tblCustomer_cnt", modGParam.SqlConn)

            If row = 0 Then

                sqlInsert = "Insert INTO tblLocationGoods(LocationCode," _
                    & "LocationName,Adress,District,SubProvince,Province,PostCode,Tel,Fax)" _
                    & "values('" & SqlText(txt_code.Text) & "','" _
                    & SqlText(txt_name.Text) & "','" _
                    & SqlText(txt_address.Text) & "','" _
                    & SqlText(txt_district.Text) & "','" _
                    & SqlText(txt_subprovince.Text) & "','" _
                    & SqlText(txt_province.Text) & "','" _
                    & SqlText(txt_postcode.Text) & "','" _
                    & SqlText(txt_Tel.Text) & "','" _
                    & SqlText(txt_Fax.Text) & "')"
                sqlExec = sqlInsert
            Else

                ' LocationCode is both set and matched with the same value, so an update never
                ' changes a row's code.
                sqlUpdate = "Update tblLocationGoods Set " _
                    & "LocationCode ='" & SqlText(txt_code.Text) _
                    & "',LocationName = '" & SqlText(txt_name.Text) _
                    & "',Adress = '" & SqlText(txt_address.Text) _
                    & "',District = '" & SqlText(txt_district.Text) _
                    & "',SubProvince = '" & SqlText(txt_subprovince.Text) _
                    & "',Province = '" & SqlText(txt_province.Text) _
                    & "',PostCode = '" & SqlText(txt_postcode.Text) _
                    & "',Tel = '" & SqlText(txt_Tel.Text) _
                    & "',Fax = '" & SqlText(txt_Fax.Text) _
                    & "' where LocationCode = '" & SqlText(txt_code.Text) & "'"
                sqlExec = sqlUpdate
            End If


            ' Insert and update share the same messages; a false result and an exception both
            ' report "Update Failed Data Not Match".
            flagupdate = Conn.Update_Insert_Delete_Data(sqlExec, modGParam.SqlConn)

            If flagupdate = True Then
                MessageBox.Show("Update Success", "RestrictedGoodsPermit")
            Else
                MessageBox.Show("Update Failed Data Not Match", "RestrictedGoodsPermit")
            End If
            Conn.CloseConnection(modGParam.SqlConn)
            ' Locking the code keeps later edits of this record tied to the same key.
            txt_code.Enabled = False
            StrSql = "select * from tblLocationGoods"
            Set_DataGrid()
        Catch ex As Exception
            MessageBox.Show("Update Failed Data Not Match", "RestrictedGoodsPermit")
            Conn.CloseConnection(modGParam.SqlConn)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the first selected item into the boxes using the HeadAllTab column order. It locks
    ''' the code so Save updates this row rather than inserting one under an edited code.
    ''' </summary>
    Private Sub lst_Customer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Customer.Click
        If lst_Customer.Items.Count > 0 Then

            txt_code.Enabled = False

            Dim sSQLrec_Tab As New DataSet
            With lst_Customer
                txt_code.Text = .SelectedItems(0).SubItems(1).Text
                txt_name.Text = .SelectedItems(0).SubItems(2).Text
                txt_address.Text = .SelectedItems(0).SubItems(3).Text
                txt_district.Text = .SelectedItems(0).SubItems(4).Text
                txt_subprovince.Text = .SelectedItems(0).SubItems(5).Text
                txt_province.Text = .SelectedItems(0).SubItems(6).Text
                txt_postcode.Text = .SelectedItems(0).SubItems(7).Text
                txt_Tel.Text = .SelectedItems(0).SubItems(8).Text
                txt_Fax.Text = .SelectedItems(0).SubItems(9).Text
            End With

        End If
    End Sub

    ''' <summary>
    ''' Builds a WHERE clause from the trimmed code and name boxes, using LIKE '%text%' and joining
    ''' with AND. For example, code "A1" alone gives " Where LocationCode like '%A1%' "; adding name
    ''' "B" appends " and LocationName like '%B%' ". With both boxes blank, every row is listed.
    ''' </summary>
    Private Sub btn_list_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_list.Click
        StrSql = " Select * from tblLocationGoods "
        Dim sql_cars As String = txt_carCode.Text
        Dim sql_carn As String = txt_carName.Text
        Dim strwhere As String = ""

        If Trim(sql_cars) <> "" Then
            If Trim(strwhere) = "" Then
                strwhere = " Where LocationCode like '%" & SqlText(Trim(sql_cars)) & "%' "
            Else
                strwhere = strwhere & " and LocationCode like '%" & SqlText(Trim(sql_cars)) & "%' "
            End If
        End If

        If Trim(sql_carn) <> "" Then
            If Trim(strwhere) = "" Then
                strwhere = " Where LocationName like '%" & SqlText(Trim(sql_carn)) & "%' "
            Else
                strwhere = strwhere & " and LocationName like '%" & SqlText(Trim(sql_carn)) & "%' "
            End If
        End If
        StrSql = StrSql & strwhere
        Set_DataGrid()
    End Sub

    ''' <summary>
    ''' Copies the boxes to the shipper array when sFlagshp is set, otherwise to the consignee array
    ''' when sFlagcon is set; shipper takes precedence if both are true. It leaves sEntryToCus True
    ''' and closes.
    ''' </summary>
    Private Sub btn_select_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_select.Click
        If modGParam.sFlagshp = True Then
            Select_shipper()
        ElseIf modGParam.sFlagcon = True Then
            Select_consignee()
        End If
        modGParam.sEntryToCus = True
        Me.Close()
    End Sub

    Private Sub Select_shipper()
        ' ReDim gives nine slots, 0 to 8, in the HeadAllTab field order without the blank column.
        ReDim shp_array(8)
        shp_array(0) = txt_code.Text
        shp_array(1) = txt_name.Text
        shp_array(2) = txt_address.Text
        shp_array(3) = txt_district.Text
        shp_array(4) = txt_subprovince.Text
        shp_array(5) = txt_province.Text
        shp_array(6) = txt_postcode.Text
        shp_array(7) = txt_Tel.Text
        shp_array(8) = txt_Fax.Text
    End Sub

    Private Sub Select_consignee()
        ReDim con_array(8)
        con_array(0) = txt_code.Text
        con_array(1) = txt_name.Text
        con_array(2) = txt_address.Text
        con_array(3) = txt_district.Text
        con_array(4) = txt_subprovince.Text
        con_array(5) = txt_province.Text
        con_array(6) = txt_postcode.Text
        con_array(7) = txt_Tel.Text
        con_array(8) = txt_Fax.Text
    End Sub

    ''' <summary>
    ''' Clears the pick-mode flags so the next opening of the form starts in plain mode, then closes
    ''' without copying anything.
    ''' </summary>
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        modGParam.sEntryToCus = False
        sFlagshp = False
        sFlagcon = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' In pick mode it closes the form like Cancel. Otherwise it opens a new mainscreen as an MDI
    ''' child of MainMenu, showing any error from that, and then closes.
    ''' </summary>
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        '============= Entry from Entry Customer =============='
        If modGParam.sEntryToCus = True Then
            modGParam.sEntryToCus = False
            sFlagshp = False
            sFlagcon = False
            Me.Close()
        Else
            Dim child As New mainscreen
            Try
                child.MdiParent = CType(My.Forms.MainMenu, Form)
                child.Show()
            Catch ex2 As Exception
                MessageBox.Show(ex2.Message)
            End Try
            Me.Close()
        End If

        '======================================================'
    End Sub

    '=================== ใส่โค้ดไม่ให้ดรอปลงเมื่อ Pess Key ===========================
    Private Function DDLshowlist(ByVal cbo As System.Windows.Forms.ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Shift (key code 16) is tested first because it is below Space (32) and would otherwise
        ' close the list. Other codes below Space, such as Enter (13) or Escape (27), close the
        ' list, while a letter such as A (65) opens it.
        With cbo
            If e.KeyCode = Keys.ShiftKey Then ' Shift, held for a capital, leaves the list as it is
            ElseIf e.KeyCode < Keys.Space Then
                .DroppedDown = False
            Else
                If .DroppedDown = False Then
                    .DroppedDown = True
                End If
            End If
        End With
    End Function

    ''' <summary>
    ''' Left-pads with zeros to lens characters; for example "7" with lens 4 gives Space(3) → "000",
    ''' so the result is "0007". A value already lens long is returned unchanged, and a longer one
    ''' gives Space a negative count, which raises an ArgumentException.
    ''' </summary>
    Private Function FullZeroRunning(ByVal str_running As String, ByVal lens As Integer) As String
        Dim getval As String = ""
        Dim lenvalue As Integer
        lenvalue = Len(str_running)
        getval = (Space(lens - lenvalue)).Replace(" ", "0") & str_running
        Return getval
    End Function

End Class
