''' <summary>
''' Maintains the tblCustomer table from a Windows form: it lists customers in a ListView, fills
''' edit boxes from a chosen row, and inserts, updates or deletes a row by CustomerCode. The shared
''' StrSql field carries the current query: Load, the search button, save and delete set it and then
''' call Set_DataGrid, which reads it. When the shared sEntryToCus flag is set, the form opens
''' filtered to sCusname. In that mode the select button copies the edit boxes into shp_array or
''' con_array, chosen by sFlagshp or sFlagcon, before closing. An empty txt_code_old marks a new
''' entry, and that changes how save treats a code that already exists.
''' </summary>
Public Class Master_Customer

    ''' <summary>
    ''' Every database step opens a connection through Conn into the shared SqlConn and closes it
    ''' again, both on success and in its Catch block.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    Dim sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet

    Dim dt As DataTable
    Dim dr As DataRow
    ''' <summary>
    ''' Query that Set_DataGrid runs. Callers must assign it before calling Set_DataGrid.
    ''' </summary>
    Dim StrSql As String
    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim flag As String
    ''' <summary>
    ''' Holds the Boolean returned by the last insert, update or delete. It is only read right after
    ''' that call.
    ''' </summary>
    Dim flagupdate As Boolean = False

    Dim str_country As String

    ''' <summary>
    ''' Doubles each single quote so the value stays inside a quoted SQL literal. For example,
    ''' O'Neil becomes O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Binds cb_name to the named table of the query result and sets which columns it shows and
    ''' returns. On any exception it closes the connection and leaves the combo unchanged. It
    ''' returns no value and is called as a statement.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
            End With
            Conn.CloseConnection(SqlConn)
        Catch EX As Exception
            Conn.CloseConnection(SqlConn)
            Exit Function
        End Try
    End Function


    ''' <summary>
    ''' Column order here must match the AnyData order in Set_DataGrid and the SubItems indexes read
    ''' in lst_Customer_Click.
    ''' </summary>
    Private Sub HeadAllTab()
        With Me.lst_Customer
            .Clear()
            ' Zero-width first column filled by the blank first AnyData entry, so customer data
            ' starts at SubItems(1).
            .Columns.Add("", 0, HorizontalAlignment.Center)
            .Columns.Add("Company Code", 100, HorizontalAlignment.Center)
            .Columns.Add("Company Name", 200, HorizontalAlignment.Center)
            ' Zero-width columns keep fields hidden from view while still holding them for
            ' lst_Customer_Click to copy into the edit boxes.
            .Columns.Add("Company Name (En)", 0, HorizontalAlignment.Center)
            .Columns.Add("Address", 0, HorizontalAlignment.Center)
            .Columns.Add("District", 0, HorizontalAlignment.Center)
            .Columns.Add("Sub Province", 0, HorizontalAlignment.Center)
            .Columns.Add("Province", 0, HorizontalAlignment.Center)
            .Columns.Add("Post Code", 0, HorizontalAlignment.Center)
            .Columns.Add("Country", 0, HorizontalAlignment.Center)
            .Columns.Add("Company Tax No", 150, HorizontalAlignment.Center)
            .Columns.Add("Company Branch", 100, HorizontalAlignment.Center)
            .Columns.Add("Attorney ID Card", 150, HorizontalAlignment.Center)


            .View = View.Details
            .GridLines = True

        End With
    End Sub
    ''' <summary>
    ''' Runs StrSql twice. The first result refills the ListView, and the second fills the edit
    ''' boxes and the country combo.
    ''' </summary>
    Private Sub Set_DataGrid()
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(StrSql, "tblCustomer", SqlConn)
            dt = sSQLrec.Tables("tblCustomer")
            Me.lst_Customer.Items.Clear()
            For Each dr In dt.Rows
                ' Position in this array is the ListView column index: 1 code, 2 name, 3 English
                ' name, 4 to 8 address parts, 9 country, 10 tax number, 11 branch, 12 attorney ID.
                AnyData = New String() {"", dr("CustomerCode").ToString, dr("CustomerName").ToString, dr("CustomerNameEng").ToString, dr("Adress").ToString, dr("District").ToString, dr("SubProvince").ToString, dr("Province").ToString, dr("PostCode").ToString, dr("CountryCode").ToString, dr("Company_tax_no").ToString, dr("Company_branch").ToString, dr("PersonalID").ToString}
                wItem = New ListViewItem(AnyData)
                Me.lst_Customer.Items.Add(wItem)
            Next

            Dim sSQL As New DataSet
            Dim dtt As New DataTable

            Dim str_sql As String

            ' Second read of the same query, done before the connection is closed.
            sSQL = Conn.SelectDataset(StrSql, "tblcuswhere", SqlConn)
            dtt = sSQL.Tables("tblcuswhere")
            Conn.CloseConnection(SqlConn)

            ' Each row overwrites the edit boxes, so the last row wins. With three customers
            ' listed, the boxes end up showing the third one.
            For Each drCus As DataRow In dtt.Rows

                ' Query for just the customer's country, used to preload the combo.
                str_sql = "select * from tblCountry where CountryCode = '" & SqlText(drCus("CountryCode").ToString) & "'"

                Me.txt_code.Text = drCus("CustomerCode").ToString

                Me.txt_code_old.Text = drCus("CustomerCode").ToString

                Me.txt_nameEng.Text = drCus("CustomerNameEng").ToString

                Me.txt_name.Text = drCus("CustomerName").ToString
                Me.txt_address.Text = drCus("Adress").ToString
                Me.txt_district.Text = drCus("District").ToString
                Me.txt_subprovince.Text = drCus("SubProvince").ToString
                Me.txt_province.Text = drCus("Province").ToString
                Me.txt_postcode.Text = drCus("PostCode").ToString
                Me.txt_taxno.Text = drCus("Company_tax_no").ToString
                Me.txt_branch.Text = drCus("Company_branch").ToString
                Me.txAttorneyIDCard.Text = drCus("PersonalID").ToString

                ' Set_Dropdown opens its own connection. Binding CountryCode as both display and
                ' value makes the combo show the bare code.
                Set_Dropdown(str_sql, "tblCountry", Me.cb_country, "CountryCode", "CountryCode")


                ' Locks the key box because the loaded values now describe an existing customer.
                Me.txt_code.Enabled = False

            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message, "RestrictedGoodsPermit")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Entry from another screen shows select and cancel and lists only customers whose name equals
    ''' sCusname. Otherwise the form lists every customer.
    ''' </summary>
    Private Sub Master_Customer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If sEntryToCus = True Then
            Me.btn_select.Visible = True
            Me.btn_cancel.Visible = True

            StrSql = " Select * from tblCustomer where CustomerName = '" & SqlText(sCusname) & "'"
        Else
            Me.btn_select.Visible = False
            Me.btn_cancel.Visible = False
            StrSql = " Select * from tblCustomer"
        End If


        HeadAllTab()
        Set_DataGrid()
    End Sub

    ''' <summary>
    ''' Rebinds the list each time it opens, so items read "code | name" while SelectedValue stays
    ''' the bare code.
    ''' </summary>
    Private Sub cb_country_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_country.DropDown
        Dim str_sql As String

        str_sql = " Select CountryCode+' | '+CountryName as Show,CountryCode from tblCountry"
        Set_Dropdown(str_sql, "tblCountry", Me.cb_country, "Show", "CountryCode")
    End Sub

    ''' <summary>
    ''' Clears every field and unlocks the key box to start a new entry.
    ''' </summary>
    Private Sub btn_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_add.Click
        Me.txt_code.Enabled = True
        Me.txt_code.Text = ""

        ' An empty old code tells btn_save_Click that this is a new entry, so it asks before
        ' overwriting an existing code.
        Me.txt_code_old.Text = ""


        Me.txt_taxno.Text = ""
        Me.txt_branch.Text = ""

        Me.txt_name.Text = ""

        Me.txt_nameEng.Text = ""

        Me.txt_address.Text = ""
        Me.txt_district.Text = ""
        Me.txt_subprovince.Text = ""
        Me.txt_province.Text = ""
        Me.txt_postcode.Text = ""
        Me.txAttorneyIDCard.Text = ""

        Me.cb_country.Text = ""

    End Sub

    Private Sub btn_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_del.Click

        Dim str_sql As String
        ' Deletes by whatever code is in the key box.
        str_sql = "delete from tblCustomer where CustomerCode = '" & SqlText(Me.txt_code.Text) & "'"
        Try
            SqlConn = Conn.OpenConnection("")

            flagupdate = Conn.Update_Insert_Delete_Data(str_sql, SqlConn)
            If flagupdate = True Then
                System.Windows.Forms.MessageBox.Show("Delete Success", "RestrictedGoodsPermit")
            Else
                MessageBox.Show("Delete Unsuccess", "RestrictedGoodsPermit")
            End If
            Me.txt_code.Enabled = False

            Conn.CloseConnection(SqlConn)
            ' Resets the query to all customers so the list reloads after the delete.
            StrSql = "select * from tblCustomer "
            Set_DataGrid()
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Requires a name and then a code, looks up the code, and inserts, updates or does nothing. It
    ''' then reloads the full list.
    ''' </summary>
    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click
        Dim sSQL As String
        Dim cnt_shpi As Integer
        Dim str_sql As String
        sSQL = "select * from tblCustomer"

        If Me.txt_name.Text = "" Or Me.txt_name.Text = Nothing Then
            System.Windows.Forms.MessageBox.Show("ยังไม่ได้ป้อนค่า Customer Name กรุณาป้อนค่า Customer Name", "RestrictedGoodsPermit")
            Exit Sub
        ElseIf Me.txt_code.Text = "" Or Me.txt_code.Text = Nothing Then
            System.Windows.Forms.MessageBox.Show("ยังไม่ได้ป้อนค่า Customer Code กรุณาป้อนค่า Customer Code", "e-Cess")
            Exit Sub
        End If

        sSQL = "select * from tblCustomer where CustomerCode = '" & SqlText(Me.txt_code.Text) & "'"
        Try
            SqlConn = Conn.OpenConnection("")
            ' The returned count decides the path: zero means the code is new and is inserted.
            cnt_shpi = Conn.SelectData(sSQL, "tblCustomer_cnt", SqlConn)

            If cnt_shpi = 0 Then

                str_sql = "Insert INTO tblCustomer(CustomerCode,CustomerName,CustomerNameEng,Adress,District,SubProvince,Province,PostCode,CountryCode,Company_tax_no,Company_branch,PersonalID)" & _
                                      "values('" & SqlText(Me.txt_code.Text) & "','" & SqlText(Me.txt_name.Text) & "','" & SqlText(Me.txt_nameEng.Text) & "','" & SqlText(Me.txt_address.Text) & _
                                      "','" & SqlText(Me.txt_district.Text) & "','" & SqlText(Me.txt_subprovince.Text) & "','" & SqlText(Me.txt_province.Text) & "','" & SqlText(Me.txt_postcode.Text) & "','" & SqlText(Me.cb_country.Text) & _
                                      "','" & SqlText(Me.txt_taxno.Text) & "','" & SqlText(Me.txt_branch.Text) & "','" & SqlText(Me.txAttorneyIDCard.Text) & "')"

            Else

                ' The code already exists but the entry came from btn_add, so the user confirms on
                ' a Yes/No prompt before the row is overwritten.
                If Me.txt_code_old.Text = "" Then
                    If MessageBox.Show("มีข้อมู, Customer Code นี้แล้วในระบบคุณต้องการบันทึกข้อมูล ทับ ข้อมูลเดิมหรือไม่ ?", "", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                        str_sql = "Update tblCustomer Set CustomerCode ='" & SqlText(Me.txt_code.Text) & "',CustomerName = '" & SqlText(Me.txt_name.Text) & "',CustomerNameEng = '" & SqlText(Me.txt_nameEng.Text) & "',Adress = '" & SqlText(Me.txt_address.Text) & "',District = '" & SqlText(Me.txt_district.Text) & _
                                  "',SubProvince = '" & SqlText(Me.txt_subprovince.Text) & "',Province = '" & SqlText(Me.txt_province.Text) & "',PostCode = '" & SqlText(Me.txt_postcode.Text) & "',Company_tax_no = '" & SqlText(Me.txt_taxno.Text) & "',Company_branch = '" & SqlText(Me.txt_branch.Text) & "',PersonalID = '" & SqlText(Me.txAttorneyIDCard.Text) & _
                                  "' where CustomerCode = '" & SqlText(Me.txt_code.Text) & "'"
                    Else
                        ' Answering No leaves the statement empty, which skips the write further
                        ' down.
                        str_sql = ""
                    End If
                Else
                    ' Entry came from the list. The key box was locked after loading, so the WHERE
                    ' code is the loaded row's code and the update runs without a prompt.
                    str_sql = "Update tblCustomer Set CustomerCode ='" & SqlText(Me.txt_code.Text) & "',CustomerName = '" & SqlText(Me.txt_name.Text) & "',CustomerNameEng = '" & SqlText(Me.txt_nameEng.Text) & "',Adress = '" & SqlText(Me.txt_address.Text) & "',District = '" & SqlText(Me.txt_district.Text) & _
                                 "',SubProvince = '" & SqlText(Me.txt_subprovince.Text) & "',Province = '" & SqlText(Me.txt_province.Text) & "',PostCode = '" & SqlText(Me.txt_postcode.Text) & "',Company_tax_no = '" & SqlText(Me.txt_taxno.Text) & "',Company_branch = '" & SqlText(Me.txt_branch.Text) & "',PersonalID = '" & SqlText(Me.txAttorneyIDCard.Text) & _
                                 "' where CustomerCode = '" & SqlText(Me.txt_code.Text) & "'"
                End If
            End If

            ' Trim also treats a blank-only statement as empty.
            If Trim(str_sql) <> "" Then
                flagupdate = Conn.Update_Insert_Delete_Data(str_sql, SqlConn)
                If flagupdate = True Then
                    System.Windows.Forms.MessageBox.Show("Update Success", "RestrictedGoodsPermit")
                Else
                    MessageBox.Show("Update Failed Data Not Match", "RestrictedGoodsPermit")
                End If
            End If
            Conn.CloseConnection(SqlConn)
            Me.txt_code.Enabled = False

            ' Reloads all customers. Because of the last-row rule in Set_DataGrid, the edit boxes
            ' then show the last listed customer.
            StrSql = "select * from tblCustomer "
            Set_DataGrid()

        Catch ex As Exception
            MessageBox.Show("Update Failed Data Not Match", "RestrictedGoodsPermit")
            Conn.CloseConnection(SqlConn)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Copies the selected row's columns into the edit boxes by index and locks the key box, which
    ''' makes a later save an update.
    ''' </summary>
    Private Sub lst_Customer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Customer.Click
        Dim sSQL As New DataSet
        Dim str_sql As String
        If Me.lst_Customer.Items.Count > 0 Then

            Me.txt_code.Enabled = False

            With Me.lst_Customer
                ' SubItems(9) is the CountryCode column written by Set_DataGrid.
                str_sql = "select * from tblCountry where CountryCode = '" & SqlText(.SelectedItems(0).SubItems(9).Text) & "'"

                Me.txt_code.Text = .SelectedItems(0).SubItems(1).Text

                Me.txt_code_old.Text = .SelectedItems(0).SubItems(1).Text

                Me.txt_name.Text = .SelectedItems(0).SubItems(2).Text


                Me.txt_nameEng.Text = .SelectedItems(0).SubItems(3).Text

                Me.txt_address.Text = .SelectedItems(0).SubItems(4).Text
                Me.txt_district.Text = .SelectedItems(0).SubItems(5).Text
                Me.txt_subprovince.Text = .SelectedItems(0).SubItems(6).Text
                Me.txt_province.Text = .SelectedItems(0).SubItems(7).Text
                Me.txt_postcode.Text = .SelectedItems(0).SubItems(8).Text
                Me.txt_taxno.Text = .SelectedItems(0).SubItems(10).Text
                Me.txt_branch.Text = .SelectedItems(0).SubItems(11).Text
                Me.txAttorneyIDCard.Text = .SelectedItems(0).SubItems(12).Text

                ' Rebinds the combo to that single country, so its SelectedValue is that code for
                ' Select_shipper or Select_consignee.
                Set_Dropdown(str_sql, "tblCountry", Me.cb_country, "CountryCode", "CountryCode")
            End With

        End If
    End Sub


    ''' <summary>
    ''' Builds a LIKE filter from the code and name search boxes. When both are blank, it lists all
    ''' customers.
    ''' </summary>
    Private Sub btn_list_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_list.Click
        Dim str_where As String
        Dim str_carCode As String
        Dim str_carName As String

        StrSql = " Select * from tblCustomer "

        str_carCode = txt_carCode.Text
        str_carName = txt_carName.Text



        str_where = ""
        ' Each non-empty box adds one condition, and the first condition begins with Where.
        If Trim(str_carCode) <> "" Then
            If Trim(str_where) = "" Then
                str_where = " Where CustomerCode like '%" & SqlText(Trim(str_carCode)) & "%' "
            Else
                str_where = str_where & " and CustomerCode like '%" & SqlText(Trim(str_carCode)) & "%' "
            End If
        End If

        If Trim(str_carName) <> "" Then

            If Trim(str_where) = "" Then
                str_where = " Where CustomerName like '%" & SqlText(Trim(str_carName)) & "%' "
            Else
                str_where = str_where & " and CustomerName like '%" & SqlText(Trim(str_carName)) & "%' "
            End If
        End If


        ' For example, code C1 and name Tom give " Select * from tblCustomer  Where CustomerCode
        ' like '%C1%'  and CustomerName like '%Tom%' ".
        StrSql = StrSql & str_where
        Set_DataGrid()

    End Sub

    ''' <summary>
    ''' Fills the shipper array when sFlagshp is set, otherwise the consignee array when sFlagcon is
    ''' set. When neither flag is set, it only closes.
    ''' </summary>
    Private Sub btn_select_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_select.Click
        If sFlagshp = True Then
            Call Select_shipper()
        ElseIf sFlagcon = True Then
            Call Select_consignee()
        End If

        ' Clears the entry flag so the next opening of this form lists every customer again.
        sEntryToCus = False
        Me.Close()
    End Sub

    Private Sub Select_shipper()
        ' Eleven slots, 0 to 10. Slot 0 is the country code taken from SelectedValue, or empty
        ' when the combo has no selected item.
        shp_array = New String(10) {}

        shp_array(0) = Convert.ToString(Me.cb_country.SelectedValue)
        shp_array(1) = Me.txt_name.Text
        shp_array(2) = Me.txt_nameEng.Text
        shp_array(3) = Me.txt_address.Text
        shp_array(4) = Me.txt_district.Text
        shp_array(5) = Me.txt_subprovince.Text
        shp_array(6) = Me.txt_province.Text
        shp_array(7) = Me.txt_postcode.Text
        shp_array(8) = Me.txt_taxno.Text
        shp_array(9) = Me.txt_branch.Text
        shp_array(10) = Me.txAttorneyIDCard.Text
    End Sub

    Private Sub Select_consignee()
        ' Same eleven-slot layout as Select_shipper, written to con_array instead.
        con_array = New String(10) {}

        con_array(0) = Convert.ToString(Me.cb_country.SelectedValue)
        con_array(1) = Me.txt_name.Text
        con_array(2) = Me.txt_nameEng.Text
        con_array(3) = Me.txt_address.Text
        con_array(4) = Me.txt_district.Text
        con_array(5) = Me.txt_subprovince.Text
        con_array(6) = Me.txt_province.Text
        con_array(7) = Me.txt_postcode.Text
        con_array(8) = Me.txt_taxno.Text
        con_array(9) = Me.txt_branch.Text
        con_array(10) = Me.txAttorneyIDCard.Text
    End Sub
    ''' <summary>
    ''' Clears all three shared flags without filling either array.
    ''' </summary>
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        sEntryToCus = False
        sFlagshp = False
        sFlagcon = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' In entry mode it clears the flags and closes. Otherwise it opens mainscreen as an MDI child
    ''' of MainMenu, shows any error from that, and then closes.
    ''' </summary>
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        If sEntryToCus = True Then
            sEntryToCus = False
            sFlagshp = False
            sFlagcon = False
            Me.Close()
        Else
            Dim winForm As New mainscreen

            Try
                winForm.MdiParent = My.Forms.MainMenu
                winForm.Show()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the combo's list for printable keys and closes it for control keys. It returns no
    ''' value and is invoked with Call.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        With cbo
            If e.KeyCode = Keys.ShiftKey Then ' Shift, held for a capital, leaves the list as it is
            ElseIf e.KeyCode < 32 Then
                .DroppedDown = False
            Else
                If .DroppedDown = False Then .DroppedDown = True
            End If
        End With
    End Function

    Private Sub cb_country_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cb_country.KeyDown
        Call DDLshowlist(Me.cb_country, e)
    End Sub

    ''' <summary>
    ''' Keeps the text before the first bar. For example, "XX | Name" becomes "XX " with the space
    ''' that came before the bar.
    ''' </summary>
    Private Sub cb_country_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_country.Leave
        Dim arrybox As Array
        arrybox = Split(cb_country.Text, "|")
        cb_country.Text = arrybox(0)

    End Sub

    ''' <summary>
    ''' Left-pads str_running with zeros to lens characters. lens must be at least the length of
    ''' str_running, because Space does not accept a negative count.
    ''' </summary>
    Private Function FullZeroRunning(ByVal str_running As String, ByVal lens As Integer) As String

        Dim str_full_running As String = ""
        Dim int_len_str As Integer

        int_len_str = Len(str_running)
        ' For example, "42" with lens 5 gives Space(3), turned into "000", and so the result is
        ' "00042".
        str_full_running = Space(lens - int_len_str).Replace(" ", "0") & str_running
        Return str_full_running

    End Function
    ''' <summary>
    ''' Draws each header with a bold 10-point font. The font is disposed per header, and the
    ''' StringFormat is disposed in Finally.
    ''' </summary>
    Private Sub lst_Customer_DrawColumnHeader(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles lst_Customer.DrawColumnHeader
        Dim stringFormat As StringFormat = New StringFormat
        Try
            Select Case e.Header.TextAlign
                Case HorizontalAlignment.Center
                    ' All columns are added as Center, and StringFormat already defaults to Near,
                    ' so every header text is drawn at the near edge.
                    stringFormat.Alignment = StringAlignment.Near
            End Select
            e.DrawBackground()
            Using headerFont As New System.Drawing.Font("Helvetica", 10, FontStyle.Bold)
                e.Graphics.DrawString(e.Header.Text, headerFont, Brushes.Black,
                    e.Bounds, stringFormat)
            End Using
        Finally
            stringFormat.Dispose()
        End Try
    End Sub
End Class
