' Maintains the tblProduct table through one form: a checkbox ListView lists products chosen by
' the query held in StrSql, and an editor panel shows one product at a time. Set_DataGrid and
' Set_DataGridUpdate run StrSql to fill the list, so every handler that changes the listing first
' assigns StrSql and then calls one of them. Picking a row copies its cells, by fixed column
' index, into the editor and looks up the customer name, restricted-goods description and country
' name from their own tables. Save, delete and import write to the database and then reload the
' list. Combo boxes refill from lookup tables when dropped down and reduce a chosen "code | text"
' entry to its code when focus leaves. Queries go through Conn and the shared SqlConn, and most
' handlers overwrite the shared fields sSQLrec and dt, so those fields only hold data for the
' handler that just filled them.
Imports System.Data.SqlClient

Public Class Master_Product

    ''' <summary>
    ''' Handlers open a connection through Conn for each task, run their queries on the shared
    ''' SqlConn and close it again, rather than keeping one connection open for the form's lifetime.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Scratch DataSet that most queries overwrite; each caller reads its table immediately after
    ''' the query that filled it.
    ''' </summary>
    Dim sSQLrec As DataSet = New DataSet
    Dim cSQLrec As DataSet = New DataSet
    Dim sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim ds As New DataSet
    ''' <summary>
    ''' Shared scratch table. Set_DataGrid reassigns it inside its detail loop only after the outer
    ''' loop over the listed rows has finished.
    ''' </summary>
    Dim dt As New DataTable
    Dim dr As DataRow
    ''' <summary>
    ''' Query that Set_DataGrid and Set_DataGridUpdate run to fill the list; Load, btn_list, save,
    ''' delete and import assign it before calling them.
    ''' </summary>
    Dim StrSql As String
    ''' <summary>
    ''' Buffer for one ListView row; its element order must match the columns that HeadAllTab
    ''' creates.
    ''' </summary>
    Dim AnyData() As String
    Dim wItem As ListViewItem

    Dim flag As String
    ''' <summary>
    ''' Holds the result of the latest Conn.Update_Insert_Delete_Data call and is read straight
    ''' afterwards to choose the success or failure message.
    ''' </summary>
    Dim flagupdate As Boolean = False
    Dim str_country As String

    ''' <summary>
    ''' Runs str_sql with strWhere appended and returns the Show column of the first row, or an
    ''' empty string when no row matches; any further rows are ignored. As a side effect it replaces
    ''' the shared sSQLrec and dt.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim retvalue As String = ""
        Dim strsql1 As String = str_sql & strWhere
        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(strsql1, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)
        If dt.Rows.Count > 0 Then
            retvalue = dt.Rows.Item(0).Item("Show").ToString
        End If
        Conn.CloseConnection(SqlConn)
        Return retvalue
    End Function
    ''' <summary>
    ''' Binds cb_name to the whole result table, showing display_name and exposing value_name as
    ''' SelectedValue. Setting DataSource replaces the items, so calling this on each DropDown
    ''' refreshes the list from the database. A failure is swallowed after the connection is closed,
    ''' so the user sees no message.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, _
                                       ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try

    End Function
    ''' <summary>
    ''' Runs str_sql and writes the display_name column of each returned row into cb_name.Text, so
    ''' the text ends as the last row's value; with no rows the text is left as typed. The Leave and
    ''' LostFocus handlers use it to replace a "code | description" entry, or a displayed customer
    ''' name, with the bare key stored in the table.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, _
                                       ByVal display_name As String)
        Try
            Dim rowDetail As DataRow

            Dim dt As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt = sSQLrec.Tables(table_name)
            For Each rowDetail In dt.Rows
                cb_name.Text = rowDetail.Item(display_name).ToString
            Next

            With cb_name
                ' ValueMember names the key column of whatever DataSource the combo already holds.
                .ValueMember = display_name
            End With

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds the 20 list columns. Clear drops columns and items alike, so this must run before
    ''' any rows are added. Columns of width 0 are hidden but still hold the values that the
    ''' selection handlers copy back into the editor by SubItems index.
    ''' </summary>
    Private Sub HeadAllTab()
        lst_Customer.Clear()
        With lst_Customer
            ' Column 0 holds no data, only the checkbox; clicking its header checks or unchecks
            ' every row through lst_Customer_ColumnClick.
            .Columns.Add("Select", 50, HorizontalAlignment.Center)
            .Columns.Add("Company Tax No", 150, HorizontalAlignment.Center)
            .Columns.Add("Product ID", 150, HorizontalAlignment.Center)
            .Columns.Add("Brand Name", 100, HorizontalAlignment.Center)
            .Columns.Add("Tariff Code", 150, HorizontalAlignment.Center)
            .Columns.Add("Statistical Code", 100, HorizontalAlignment.Center)
            .Columns.Add("Desc TH", 200, HorizontalAlignment.Center)
            .Columns.Add("Desc EN", 200, HorizontalAlignment.Center)
            .Columns.Add("RestrictedGoods Code", 0, HorizontalAlignment.Center)
            .Columns.Add("DGDesc TH", 0, HorizontalAlignment.Center)
            .Columns.Add("DGDesc EN", 0, HorizontalAlignment.Center)
            .Columns.Add("DGGoods Inform", 0, HorizontalAlignment.Center)
            .Columns.Add("Characteristic", 0, HorizontalAlignment.Center)
            .Columns.Add("Origin CN", 0, HorizontalAlignment.Center)
            .Columns.Add("License Issue", 0, HorizontalAlignment.Center)
            .Columns.Add("License No", 200, HorizontalAlignment.Center)
            .Columns.Add("Maker Name", 0, HorizontalAlignment.Center)
            .Columns.Add("Seq", 0, HorizontalAlignment.Center)
            .Columns.Add("Permit No", 0, HorizontalAlignment.Center)
            .Columns.Add("Recv No", 0, HorizontalAlignment.Center)

            ' Details view is needed for the columns to appear. CheckBoxes enable the multi-row
            ' delete in btn_del_Click.
            .View = View.Details
            .CheckBoxes = True
            .GridLines = True
        End With
    End Sub
    ''' <summary>
    ''' Runs StrSql, lists every returned product and then loads the editor with the first row. If
    ''' the query returns nothing, the list stays empty and the editor keeps whatever it showed
    ''' before. Errors are swallowed after the connection is closed, which can leave the list partly
    ''' filled.
    ''' </summary>
    Private Sub Set_DataGrid()
        Try
            Dim strsql1 As String

            SqlConn = Conn.OpenConnection("")
            ' "tblCustomer" is only the key used to read the product rows back out of the DataSet.
            sSQLrec = Conn.SelectDataset(StrSql, "tblCustomer", SqlConn)
            dt = sSQLrec.Tables("tblCustomer")
            lst_Customer.Items.Clear()
            If dt.Rows.Count > 0 Then
                ' Keyed on the first listed row's TaxNo and ProductID. Single quotes are doubled
                ' so that a value such as A'B becomes 'A''B' and stays inside its SQL string
                ' literal.
                strsql1 = "Select * from tblProduct where TaxNo = '" & _
                            dt.Rows(0)("TaxNo").ToString.Replace("'", "''") & "' and ProductID = '" & _
                            dt.Rows(0)("ProductID").ToString.Replace("'", "''") & "'"

                For Each dr In dt.Rows

                    ' Index 0 is the blank checkbox cell, and indices 1 to 19 follow the
                    ' HeadAllTab column order. lst_Customer_Click and
                    ' lst_Customer_ItemSelectionChanged depend on that order when they read
                    ' SubItems, for example 2 for ProductID and 15 for LicenseNo.
                    AnyData = New String() {"", dr("TaxNo").ToString, dr("ProductID").ToString, _
                                              dr("BrandName").ToString, _
                                              dr("TariffCode").ToString, _
                                              dr("StatisticalCode").ToString, _
                                              dr("DescTH").ToString, _
                                              dr("DescEN").ToString, _
                                              dr("RestrictedGoodsCode").ToString, _
                                              dr("DGDescTH").ToString, _
                                              dr("DGDescEN").ToString, _
                                              dr("DGGoodsInform").ToString, _
                                              dr("Characteristic").ToString, _
                                              dr("OriginCN").ToString, _
                                              dr("LicenseIssue").ToString, _
                                              dr("LicenseNo").ToString, _
                                              dr("MakerName").ToString, _
                                              dr("seqProduct").ToString, _
                                              dr("PermitNo").ToString, _
                                              dr("RecvNo").ToString}

                    wItem = New ListViewItem(AnyData)
                    lst_Customer.Items.Add(wItem)
                Next

                Dim sSQLrec1 As DataSet = New DataSet
                Dim dtWhere As New DataTable
                ' Re-reads the first product from tblProduct, so the editor shows database values
                ' rather than the list's text.
                sSQLrec1 = Conn.SelectDataset(strsql1, "tblcuswhere", SqlConn)
                dtWhere = sSQLrec1.Tables("tblcuswhere")
                For Each drWhere As DataRow In dtWhere.Rows
                    txt_taxno.Text = drWhere("TaxNo").ToString
                    txt_taxno_old.Text = drWhere("TaxNo").ToString
                    ' The key boxes are disabled while a stored product is shown. This keeps the
                    ' update in btn_save_Click aimed at the same TaxNo and ProductID.
                    txt_taxno.Enabled = False

                    Dim strsql2 As String
                    ' The customer name comes from tblCustomer by Company_tax_no. If several rows
                    ' match, the last one wins; with none, the name box keeps its old text.
                    strsql2 = " Select * from tblCustomer where Company_tax_no = '" & txt_taxno.Text.Replace("'", "''") & "'"
                    sSQLrec = Conn.SelectDataset(strsql2, "tblCustomer", SqlConn)
                    dt = sSQLrec.Tables("tblCustomer")
                    For Each drs In dt.Rows
                        txComName.Text = drs("CustomerName").ToString
                    Next

                    txt_code.Text = drWhere("ProductID").ToString
                    ' Filling the _old boxes marks the editor as showing a stored product.
                    ' btn_save_Click takes its duplicate-checked insert path only when both are
                    ' empty.
                    txt_code_old.Text = drWhere("ProductID").ToString
                    txt_code.Enabled = False
                    txBrand_Inv.Text = drWhere("BrandName").ToString
                    txtGoodsDescriptionThai_Inv.Text = drWhere("DescTH").ToString
                    txtGoodsDescriptionEnglish_Inv.Text = drWhere("DescEN").ToString
                    txDGGoodsTH_Inv.Text = drWhere("DGDescTH").ToString
                    txDGGoodsEN_Inv.Text = drWhere("DGDescEN").ToString
                    txDGGoodsINform_Inv.Text = drWhere("DGGoodsInform").ToString
                    txTariff_Inv.Text = drWhere("TariffCode").ToString
                    txStatCode_Inv.Text = drWhere("StatisticalCode").ToString
                    cbResGoods_Inv.Text = drWhere("RestrictedGoodsCode").ToString
                    ' Looks up the restricted-goods description by code. An unknown or empty code
                    ' blanks the description box rather than leaving a stale one.
                    ds = Conn.SelectDataset("Select * from tblRestrictedGoods Where " & _
                                            "RestrictedGoodsCode = '" & cbResGoods_Inv.Text.Replace("'", "''") & "' ", "tblRestrictedGoods", SqlConn)
                    dt = ds.Tables("tblRestrictedGoods")
                    If dt.Rows.Count > 0 Then
                        txResGoods_Inv.Text = dt.Rows(0)("RestrictedGoodsDesc").ToString
                    Else
                        txResGoods_Inv.Text = ""
                    End If

                    txCharacteristic.Text = drWhere("Characteristic").ToString
                    cbOriginCountry_Inv.Text = drWhere("OriginCN").ToString
                    ' Looks up the country name by code in the same way, blanking the name box
                    ' when no row matches.
                    ds = Conn.SelectDataset("Select * from tblCountry Where " & _
                                            "CountryCode = '" & cbOriginCountry_Inv.Text.Replace("'", "''") & "'", "tblCountry", SqlConn)
                    dt = ds.Tables("tblCountry")
                    If dt.Rows.Count > 0 Then
                        txOriginCountry_Inv.Text = dt.Rows(0)("CountryName").ToString
                    Else
                        txOriginCountry_Inv.Text = ""
                    End If

                    txIssue.Text = drWhere("LicenseIssue").ToString
                    txLicenseNo.Text = drWhere("LicenseNo").ToString
                    txMaker.Text = drWhere("MakerName").ToString
                    txSeq.Text = drWhere("seqProduct").ToString
                    txPermit.Text = drWhere("PermitNo").ToString
                    txRecv.Text = drWhere("RecvNo").ToString
                Next
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub
    ''' <summary>
    ''' Lists products exactly as Set_DataGrid does but leaves the editor alone. After a save, the
    ''' user's entry stays on screen until goItemno reselects the saved row.
    ''' </summary>
    Private Sub Set_DataGridUpdate()
        Try
            Dim strsql1 As String

            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(StrSql, "tblCustomer", SqlConn)
            dt = sSQLrec.Tables("tblCustomer")
            lst_Customer.Items.Clear()
            If dt.Rows.Count > 0 Then
                strsql1 = "Select * from tblProduct where TaxNo = '" & _
                            dt.Rows(0)("TaxNo").ToString.Replace("'", "''") & "' and ProductID = '" & _
                            dt.Rows(0)("ProductID").ToString.Replace("'", "''") & "'"

                For Each dr In dt.Rows

                    AnyData = New String() {"", dr("TaxNo").ToString, dr("ProductID").ToString, _
                                              dr("BrandName").ToString, _
                                              dr("TariffCode").ToString, _
                                              dr("StatisticalCode").ToString, _
                                              dr("DescTH").ToString, _
                                              dr("DescEN").ToString, _
                                              dr("RestrictedGoodsCode").ToString, _
                                              dr("DGDescTH").ToString, _
                                              dr("DGDescEN").ToString, _
                                              dr("DGGoodsInform").ToString, _
                                              dr("Characteristic").ToString, _
                                              dr("OriginCN").ToString, _
                                              dr("LicenseIssue").ToString, _
                                              dr("LicenseNo").ToString, _
                                              dr("MakerName").ToString, _
                                              dr("seqProduct").ToString, _
                                              dr("PermitNo").ToString, _
                                              dr("RecvNo").ToString}

                    wItem = New ListViewItem(AnyData)
                    lst_Customer.Items.Add(wItem)
                Next
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    ''' <summary>
    ''' The shared sEntryToCus flag only decides whether Select and Cancel are shown; either branch
    ''' lists every product. HeadAllTab must run before Set_DataGrid so the rows have columns to
    ''' fill.
    ''' </summary>
    Private Sub Master_Customer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If sEntryToCus = True Then
            btn_select.Visible = True
            btn_cancel.Visible = True
            StrSql = " Select * from tblProduct "
        Else
            btn_select.Visible = False
            btn_cancel.Visible = False
            StrSql = " Select * from tblProduct"
        End If

        Call HeadAllTab()

        Call Set_DataGrid()
    End Sub

    ''' <summary>
    ''' Empties and unlocks the editor for a new product. Blanking txt_code_old and txt_taxno_old is
    ''' what later sends btn_save_Click down the duplicate-checked insert path. Delete calls this
    ''' handler directly to reset the form.
    ''' </summary>
    Private Sub btn_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_add.Click
        txt_code.Enabled = True
        txt_taxno.Enabled = True
        txt_code.Text = ""
        txt_taxno.Text = ""
        txt_code_old.Text = ""
        txt_taxno_old.Text = ""
        txComName.Text = ""
        txBrand_Inv.Text = ""
        txtGoodsDescriptionThai_Inv.Text = ""
        txtGoodsDescriptionEnglish_Inv.Text = ""
        txDGGoodsTH_Inv.Text = ""
        txDGGoodsEN_Inv.Text = ""
        txDGGoodsINform_Inv.Text = ""
        txTariff_Inv.Text = ""
        txStatCode_Inv.Text = ""
        cbResGoods_Inv.Text = ""
        txResGoods_Inv.Text = ""
        txCharacteristic.Text = ""
        cbOriginCountry_Inv.Text = ""
        txOriginCountry_Inv.Text = ""
        txIssue.Text = ""
        txLicenseNo.Text = ""
        txMaker.Text = ""
        txSeq.Text = ""
        txPermit.Text = ""
        txRecv.Text = ""
    End Sub

    ''' <summary>
    ''' Checked rows take precedence. If any row is checked, one confirmation deletes each checked
    ''' row by its TaxNo and ProductID cells. If none is checked, the product in the editor is
    ''' deleted instead.
    ''' </summary>
    Private Sub btn_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_del.Click
        If lst_Customer.CheckedItems.Count > 0 Then
            If MessageBox.Show("ต้องการลบข้อมูล ที่ได้ทำการเลือกไว้ทั้งหมด ใช่หรือไม่ ?", _
                               "Warning!!!", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                Dim Sqlstr As String
                Try
                    ' Walks all items by index and tests Checked. The list itself is not changed
                    ' by the deletes; it is only reloaded after the loop.
                    For i As Integer = 0 To lst_Customer.Items.Count - 1
                        If lst_Customer.Items.Item(i).Checked = True Then
                            Sqlstr = "delete from tblProduct where ProductID = '" & lst_Customer.Items.Item(i).SubItems(2).Text.Replace("'", "''") & _
                                 "' and TaxNo = '" & lst_Customer.Items.Item(i).SubItems(1).Text.Replace("'", "''") & "'"
                            SqlConn = Conn.OpenConnection("")
                            ' flagupdate is overwritten for each row, so the message below
                            ' reflects only the last delete in the loop.
                            flagupdate = Conn.Update_Insert_Delete_Data(Sqlstr, SqlConn)
                        End If
                    Next
                    ' No message appears when the last delete reports failure. An exception at any
                    ' row stops the loop there and shows Delete Failed.
                    If flagupdate = True Then
                        MessageBox.Show("Delete Success", "RestrictedGoodsPermit")
                    End If
                    txt_code.Enabled = False
                    StrSql = "select * from tblProduct "
                    ' Set_DataGrid reloads every product and fills the editor from the first one,
                    ' then btn_add_Click empties it. The form therefore ends ready for a new
                    ' entry, with both key boxes enabled despite the line above.
                    Call Set_DataGrid()
                    Call btn_add_Click(sender, e)
                    Conn.CloseConnection(SqlConn)
                Catch ex As Exception
                    MessageBox.Show("Delete Failed", "RestrictedGoodsPermit")
                    Conn.CloseConnection(SqlConn)
                End Try
            End If
        Else
            ' With no rows checked, the confirmation names the product code in the editor, and
            ' both keys of the delete come from the editor boxes.
            If MessageBox.Show("ต้องการลบข้อมูล Product : " & txt_code.Text & " ใช่หรือไม่ ?", _
                                "Warning!!!", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                Dim Sqlstr As String = "delete from tblProduct where ProductID = '" & txt_code.Text.Replace("'", "''") & _
                                        "' and TaxNo = '" & txt_taxno.Text.Replace("'", "''") & "'"
                Try
                    SqlConn = Conn.OpenConnection("")
                    flagupdate = Conn.Update_Insert_Delete_Data(Sqlstr, SqlConn)
                    If flagupdate = True Then
                        MessageBox.Show("Delete Success", "RestrictedGoodsPermit")
                    Else
                        MessageBox.Show("Delete Unsuccess", "RestrictedGoodsPermit")
                    End If
                    txt_code.Enabled = False
                    StrSql = "select * from tblProduct "
                    Call Set_DataGrid()
                    Call btn_add_Click(sender, e)
                    Conn.CloseConnection(SqlConn)
                Catch ex As Exception
                    Conn.CloseConnection(SqlConn)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the Thai description, the English description and the product code, in that order,
    ''' and reports only the first one missing. Empty _old boxes mean a new entry, which is inserted
    ''' only if no row has the same code and tax number. Otherwise the Else branch decides between
    ''' insert and update. Both paths reload the list without touching the editor, and goItemno then
    ''' reselects the saved code.
    ''' </summary>
    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click
        ' This unfiltered query is replaced only in the new-entry branch; the Else branch counts
        ' with it as written here.
        Dim sql = "select * from tblProduct"
        Dim nC As Integer

        If txtGoodsDescriptionThai_Inv.Text = "" Or txtGoodsDescriptionThai_Inv.Text = Nothing Then
            MessageBox.Show("ยังไม่ได้ป้อนค่า Goods Desc.(T) กรุณาป้อนค่า Goods Desc.(T)", "RestrictedGoodsPermit")
        ElseIf txtGoodsDescriptionEnglish_Inv.Text = "" Or txtGoodsDescriptionEnglish_Inv.Text = Nothing Then
            MessageBox.Show("ยังไม่ได้ป้อนค่า Goods Desc.(E) กรุณาป้อนค่า Goods Desc.(E)", "RestrictedGoodsPermit")
        ElseIf txt_code.Text = "" Or txt_code.Text = Nothing Then
            MessageBox.Show("ยังไม่ได้ป้อนค่า Product Code กรุณาป้อนค่า Product Code", "RestrictedGoodsPermit")
        ElseIf txt_code_old.Text = "" And txt_taxno_old.Text = "" Then
            Dim Sqlstr As String
            sql = "select * from tblProduct where ProductID = '" & txt_code.Text.Replace("'", "''") & _
                   "' and TaxNo = '" & txt_taxno.Text.Replace("'", "''") & "'"

            Try
                SqlConn = Conn.OpenConnection("")
                ' nC is treated as the number of rows with this ProductID and TaxNo. Zero allows
                ' the insert; any other value shows the duplicate message and writes nothing.
                nC = Conn.SelectData(sql, "tblCustomer_cnt", SqlConn)

                If nC = 0 Then

                    ' The column list and the value list must stay in the same order, 19 of each.
                    ' Every value, seqProduct included, is written as a quoted string with its
                    ' quotes doubled.
                    Sqlstr = "Insert INTO tblProduct(" & _
                          "TaxNo, ProductID, RestrictedGoodsCode, TariffCode, StatisticalCode, DescTH, DescEN, DGDescTH, DGDescEN, BrandName, DGGoodsInform,Characteristic,OriginCN,LicenseIssue,LicenseNo,MakerName,seqProduct,PermitNo,RecvNo" & _
                          ")" & _
                          "values('" & txt_taxno.Text.Replace("'", "''") & "','" & txt_code.Text.Replace("'", "''") & _
                          "','" & cbResGoods_Inv.Text.Replace("'", "''") & _
                          "','" & txTariff_Inv.Text.Replace("'", "''") & _
                          "','" & txStatCode_Inv.Text.Replace("'", "''") & _
                          "','" & txtGoodsDescriptionThai_Inv.Text.Replace("'", "''") & _
                          "','" & txtGoodsDescriptionEnglish_Inv.Text.Replace("'", "''") & _
                          "','" & txDGGoodsTH_Inv.Text.Replace("'", "''") & _
                          "','" & txDGGoodsEN_Inv.Text.Replace("'", "''") & _
                          "','" & txBrand_Inv.Text.Replace("'", "''") & _
                          "','" & txDGGoodsINform_Inv.Text.Replace("'", "''") & _
                          "','" & txCharacteristic.Text.Replace("'", "''") & _
                          "','" & cbOriginCountry_Inv.Text.Replace("'", "''") & _
                          "','" & txIssue.Text.Replace("'", "''") & _
                          "','" & txLicenseNo.Text.Replace("'", "''") & _
                          "','" & txMaker.Text.Replace("'", "''") & _
                          "','" & txSeq.Text.Replace("'", "''") & _
                          "','" & txPermit.Text.Replace("'", "''") & _
                          "','" & txRecv.Text.Replace("'", "''") & "')"

                    flagupdate = Conn.Update_Insert_Delete_Data(Sqlstr, SqlConn)
                    If flagupdate = True Then
                        MessageBox.Show("Update Success", "RestrictedGoodsPermit")
                    Else
                        MessageBox.Show("Update Unsuccess", "RestrictedGoodsPermit")
                    End If
                Else
                    MsgBox("Duplicate Data in Product Code : " & txt_code.Text & " and Tax No : " & txt_taxno.Text)
                End If
                ' Set_DataGridUpdate opens its own connection, so this one is closed before the
                ' reload.
                Conn.CloseConnection(SqlConn)
                txt_code.Enabled = False
                StrSql = "select * from tblProduct "
                Call Set_DataGridUpdate()
                ' Finds the saved product code in the reloaded list and selects it. That fires
                ' lst_Customer_ItemSelectionChanged, which refills the editor from the listed row.
                Call goItemno(txt_code.Text)
            Catch ex As Exception
                ' Any exception in the lookup, insert or reload ends here and is reported with
                ' this mismatch message.
                MessageBox.Show("Update Failed Data Not Match", "RestrictedGoodsPermit")
                Conn.CloseConnection(SqlConn)
            End Try
        Else
            Dim Sqlstr As String
            Try
                SqlConn = Conn.OpenConnection("")
                ' sql still holds the unfiltered query from the top of the method, so nC comes
                ' from the whole table. The insert is built only when that yields zero; otherwise
                ' the update below is built.
                nC = Conn.SelectData(sql, "tblCustomer_cnt", SqlConn)
                If nC = 0 Then
                    Sqlstr = "Insert INTO tblProduct(" & _
                          "TaxNo, ProductID, RestrictedGoodsCode, TariffCode, StatisticalCode, DescTH, DescEN, DGDescTH, DGDescEN, BrandName, DGGoodsInform,Characteristic,OriginCN,LicenseIssue,LicenseNo,MakerName,seqProduct,PermitNo,RecvNo" & _
                          ")" & _
                          "values('" & txt_taxno.Text.Replace("'", "''") & "','" & txt_code.Text.Replace("'", "''") & _
                          "','" & cbResGoods_Inv.Text.Replace("'", "''") & _
                          "','" & txTariff_Inv.Text.Replace("'", "''") & _
                          "','" & txStatCode_Inv.Text.Replace("'", "''") & _
                          "','" & txtGoodsDescriptionThai_Inv.Text.Replace("'", "''") & _
                          "','" & txtGoodsDescriptionEnglish_Inv.Text.Replace("'", "''") & _
                          "','" & txDGGoodsTH_Inv.Text.Replace("'", "''") & _
                          "','" & txDGGoodsEN_Inv.Text.Replace("'", "''") & _
                          "','" & txBrand_Inv.Text.Replace("'", "''") & _
                          "','" & txDGGoodsINform_Inv.Text.Replace("'", "''") & _
                          "','" & txCharacteristic.Text.Replace("'", "''") & _
                          "','" & cbOriginCountry_Inv.Text.Replace("'", "''") & _
                          "','" & txIssue.Text.Replace("'", "''") & _
                          "','" & txLicenseNo.Text.Replace("'", "''") & _
                          "','" & txMaker.Text.Replace("'", "''") & _
                          "','" & txSeq.Text.Replace("'", "''") & _
                          "','" & txPermit.Text.Replace("'", "''") & _
                          "','" & txRecv.Text.Replace("'", "''") & "')"
                Else
                    ' Keyed on the current code and tax number. Both boxes are disabled once a row
                    ' is picked, so they still equal the _old values, and the statement never
                    ' changes the key columns themselves.
                    Sqlstr = "Update tblProduct Set " & _
                             "RestrictedGoodsCode = '" & cbResGoods_Inv.Text.Replace("'", "''") & _
                             "', TariffCode = '" & txTariff_Inv.Text.Replace("'", "''") & _
                             "', StatisticalCode = '" & txStatCode_Inv.Text.Replace("'", "''") & _
                             "', DescTH = '" & txtGoodsDescriptionThai_Inv.Text.Replace("'", "''") & _
                             "', DescEN = '" & txtGoodsDescriptionEnglish_Inv.Text.Replace("'", "''") & _
                             "', DGDescTH = '" & txDGGoodsTH_Inv.Text.Replace("'", "''") & _
                             "', DGDescEN = '" & txDGGoodsEN_Inv.Text.Replace("'", "''") & _
                             "', BrandName = '" & txBrand_Inv.Text.Replace("'", "''") & _
                             "', DGGoodsInform = '" & txDGGoodsINform_Inv.Text.Replace("'", "''") & _
                             "',Characteristic = '" & txCharacteristic.Text.Replace("'", "''") & _
                             "',OriginCN = '" & cbOriginCountry_Inv.Text.Replace("'", "''") & _
                             "',LicenseIssue = '" & txIssue.Text.Replace("'", "''") & _
                             "',LicenseNo = '" & txLicenseNo.Text.Replace("'", "''") & _
                             "',MakerName = '" & txMaker.Text.Replace("'", "''") & _
                             "',seqProduct = '" & txSeq.Text.Replace("'", "''") & _
                             "',PermitNo = '" & txPermit.Text.Replace("'", "''") & _
                             "',RecvNo = '" & txRecv.Text.Replace("'", "''") & _
                             "' where ProductID = '" & txt_code.Text.Replace("'", "''") & _
                             "' and TaxNo = '" & txt_taxno.Text.Replace("'", "''") & "'"
                End If
                flagupdate = Conn.Update_Insert_Delete_Data(Sqlstr, SqlConn)
                If flagupdate = True Then
                    MessageBox.Show("Update Success", "RestrictedGoodsPermit")
                Else
                    MessageBox.Show("Update Unsuccess", "RestrictedGoodsPermit")
                End If
                Conn.CloseConnection(SqlConn)
                txt_code.Enabled = False
                StrSql = "select * from tblProduct "
                Call Set_DataGridUpdate()
                Call goItemno(txt_code.Text)
            Catch ex As Exception
                MessageBox.Show("Update Failed Data Not Match", "RestrictedGoodsPermit")
                Conn.CloseConnection(SqlConn)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected row into the editor by fixed SubItems index (1 tax number, 2 product
    ''' code, through 19 receive number) and fetches the customer, restricted-goods and country
    ''' names from their tables. lst_Customer_ItemSelectionChanged repeats this work, so both
    ''' handlers must change together if the columns change.
    ''' </summary>
    Private Sub lst_Customer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Customer.Click
        If lst_Customer.Items.Count > 0 Then
            Dim ds As New DataSet
            Dim strsql1 As String
            If lst_Customer.SelectedItems.Count > 0 Then
                With lst_Customer
                    ' The tax number is stored both in the editable box and in its _old copy; the
                    ' box is then locked so the save keeps the same key.
                    txt_taxno.Text = .SelectedItems(0).SubItems(1).Text
                    txt_taxno_old.Text = .SelectedItems(0).SubItems(1).Text
                    txt_taxno.Enabled = False

                    SqlConn = Conn.OpenConnection("")
                    strsql1 = " Select * from tblCustomer where Company_tax_no = '" & txt_taxno.Text.Replace("'", "''") & "'"
                    sSQLrec = Conn.SelectDataset(strsql1, "tblCustomer", SqlConn)
                    dt = sSQLrec.Tables("tblCustomer")
                    For Each drs In dt.Rows
                        txComName.Text = drs("CustomerName").ToString
                    Next
                    Conn.CloseConnection(SqlConn)

                    txt_code.Text = .SelectedItems(0).SubItems(2).Text
                    txt_code_old.Text = .SelectedItems(0).SubItems(2).Text
                    txt_code.Enabled = False
                    txBrand_Inv.Text = .SelectedItems(0).SubItems(3).Text
                    txTariff_Inv.Text = .SelectedItems(0).SubItems(4).Text
                    txStatCode_Inv.Text = .SelectedItems(0).SubItems(5).Text
                    txtGoodsDescriptionThai_Inv.Text = .SelectedItems(0).SubItems(6).Text
                    txtGoodsDescriptionEnglish_Inv.Text = .SelectedItems(0).SubItems(7).Text
                    ' The code cell is placed into the combo's Text as-is, without the " |
                    ' description" suffix that the dropdown list shows.
                    cbResGoods_Inv.Text = .SelectedItems(0).SubItems(8).Text
                    ds = Conn.SelectDataset("Select * from tblRestrictedGoods Where " & _
                                            "RestrictedGoodsCode = '" & cbResGoods_Inv.Text.Replace("'", "''") & "'", "tblRestrictedGoods", SqlConn)
                    dt = ds.Tables("tblRestrictedGoods")
                    If dt.Rows.Count > 0 Then
                        txResGoods_Inv.Text = dt.Rows(0)("RestrictedGoodsDesc").ToString
                    Else
                        txResGoods_Inv.Text = ""
                    End If

                    txDGGoodsTH_Inv.Text = .SelectedItems(0).SubItems(9).Text
                    txDGGoodsEN_Inv.Text = .SelectedItems(0).SubItems(10).Text
                    txDGGoodsINform_Inv.Text = .SelectedItems(0).SubItems(11).Text
                    txCharacteristic.Text = .SelectedItems(0).SubItems(12).Text
                    cbOriginCountry_Inv.Text = .SelectedItems(0).SubItems(13).Text
                    ds = Conn.SelectDataset("Select * from tblCountry Where " & _
                                            "CountryCode = '" & cbOriginCountry_Inv.Text.Replace("'", "''") & "'", "tblCountry", SqlConn)
                    dt = ds.Tables("tblCountry")
                    If dt.Rows.Count > 0 Then
                        txOriginCountry_Inv.Text = dt.Rows(0)("CountryName").ToString
                    Else
                        txOriginCountry_Inv.Text = ""
                    End If

                    txIssue.Text = .SelectedItems(0).SubItems(14).Text
                    txLicenseNo.Text = .SelectedItems(0).SubItems(15).Text
                    txMaker.Text = .SelectedItems(0).SubItems(16).Text
                    txSeq.Text = .SelectedItems(0).SubItems(17).Text
                    txPermit.Text = .SelectedItems(0).SubItems(18).Text
                    txRecv.Text = .SelectedItems(0).SubItems(19).Text
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a WHERE clause from up to four filters joined with and; the first filter present
    ''' supplies the Where keyword. For example, code P1 and tax 123 give " Select * from tblProduct
    ''' Where ProductID like '%P1%'  and TaxNo = '123' ".
    ''' </summary>
    Private Sub btn_list_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_list.Click
        StrSql = " Select * from tblProduct "
        Dim SqlWhere As String
        Dim strCarCode As String = txt_carCode.Text
        Dim strCarName As String = txt_carName.Text
        Dim strLic As String = txLicen.Text
        Dim strTax As String = txTaxno.Text
        SqlWhere = ""

        ' The product code filter matches anywhere in ProductID: P1 becomes like '%P1%', so P10
        ' and AP1 also match. Trim drops surrounding spaces before the value is quoted.
        If Not Trim(strCarCode) = "" Then
            If Trim(SqlWhere) = "" Then
                SqlWhere = " Where ProductID like '%" & Trim(strCarCode).Replace("'", "''") & "%' "
            Else
                SqlWhere = SqlWhere & " and ProductID like '%" & Trim(strCarCode).Replace("'", "''") & "%' "
            End If
        End If
        If Not Trim(strCarName) = "" Then
            If Trim(SqlWhere) = "" Then
                ' The parentheses keep the or between the Thai and English descriptions from
                ' binding to the other and conditions.
                SqlWhere = " Where (DescTH like '%" & _
                            Trim(strCarName).Replace("'", "''") & _
                            "%' or DescEN like '%" & _
                            Trim(strCarName).Replace("'", "''") & "%')"
            Else
                SqlWhere = SqlWhere & " and (DescTH like '%" & _
                            Trim(strCarName).Replace("'", "''") & _
                            "%' or DescEN like '%" & _
                            Trim(strCarName).Replace("'", "''") & "%')"
            End If
        End If
        If Not Trim(strLic) = "" Then
            If Trim(SqlWhere) = "" Then
                SqlWhere = " Where LicenseNo like '%" & Trim(strLic).Replace("'", "''") & "%' "
            Else
                SqlWhere = SqlWhere & " and LicenseNo like '%" & Trim(strLic).Replace("'", "''") & "%' "
            End If
        End If
        ' The tax number filter is an exact match, unlike the substring filters above.
        If Not Trim(strTax) = "" Then
            If Trim(SqlWhere) = "" Then
                SqlWhere = " Where TaxNo = '" & Trim(strTax).Replace("'", "''") & "' "
            Else
                SqlWhere = SqlWhere & " and TaxNo = '" & Trim(strTax).Replace("'", "''") & "' "
            End If
        End If
        ' With every filter blank, SqlWhere stays empty and the whole table is listed.
        StrSql = StrSql & SqlWhere
        Call Set_DataGrid()
    End Sub

    ''' <summary>
    ''' When sFlagshp is set, Select_shipper runs before the form closes; sEntryToCus is cleared
    ''' either way.
    ''' </summary>
    Private Sub btn_select_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_select.Click
        If sFlagshp = True Then
            Call Select_shipper()
        End If
        sEntryToCus = False
        Me.Close()
    End Sub

    Private Sub Select_shipper()
        ' New String(15) {} gives 16 empty slots, indices 0 to 15, replacing any earlier
        ' shp_array.
        shp_array = New String(15) {}
    End Sub

    ''' <summary>
    ''' Clears both shared flags so that the next opening of the form starts outside entry mode.
    ''' </summary>
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        sEntryToCus = False
        sFlagshp = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' In entry mode the form simply closes. Otherwise mainscreen is first opened as an MDI child
    ''' of MainMenu, any failure is shown as a message, and this form closes regardless.
    ''' </summary>
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        If sEntryToCus = True Then
            sEntryToCus = False
            sFlagshp = False
            Me.Close()
        Else
            Dim frm_child As New mainscreen
            Try
                frm_child.MdiParent = My.Forms.MainMenu
                frm_child.Show()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens a combo's list as soon as a printable key is pressed and closes it for control keys.
    ''' Key codes below 32 include Backspace (8), Tab (9), Enter (13) and Escape (27), so those
    ''' close the list, while Space (32) and letters open it. ShiftKey is 16, so without the first
    ''' test every Shift press would close the list.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        With cbo
            If e.KeyCode = Keys.ShiftKey Then ' Shift, held for a capital, leaves the list as it is
            ElseIf e.KeyCode < 32 Then
                .DroppedDown = False
            Else
                If Not .DroppedDown Then
                    .DroppedDown = True
                End If
            End If
        End With
    End Function

    ''' <summary>
    ''' Left-pads str_running with zeros to lens characters. For example, "42" with lens 5 gives
    ''' Space(3), turned into "000", and the result "00042". A string already lens long gets no
    ''' padding; a longer one makes the count negative, which Space rejects with an exception.
    ''' </summary>
    Private Function FullZeroRunning(ByVal str_running As String, ByVal lens As Integer) As String
        Dim len_running As Integer
        Dim retvalue As String = ""
        len_running = Len(str_running)
        retvalue = Space(lens - len_running).Replace(" ", "0") & str_running
        Return retvalue
    End Function

    ''' <summary>
    ''' Binds the tax-number combo to all customers, showing CustomerName and using Company_tax_no
    ''' as the value. When text is present, SetCursorDDL first looks up the name for that tax
    ''' number; the full list is bound in both cases.
    ''' </summary>
    Private Sub txt_taxno_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_taxno.DropDown
        Dim str_sql As String = ""
        If txt_taxno.Text = "" Then
            str_sql = " Select CustomerName as Show,Company_tax_no  from tblCustomer "
            Set_Dropdown(str_sql, "tblCustomer", txt_taxno, "Show", "Company_tax_no")
        Else
            str_sql = " Select CustomerName as Show,Company_tax_no  from tblCustomer"
            Dim strShow As String = ""
            strShow = CStr(SetCursorDDL(str_sql, "tblCustomer", " Where Company_tax_no = '" & txt_taxno.Text.Replace("'", "''") & "'"))
            Set_Dropdown(str_sql, "shipagent", txt_taxno, "Show", "Company_tax_no")
        End If
    End Sub

    ''' <summary>
    ''' Typing opens or closes the customer list by the rules in DDLshowlist.
    ''' </summary>
    Private Sub txt_taxno_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_taxno.KeyDown
        DDLshowlist(txt_taxno, e)
    End Sub

    ''' <summary>
    ''' After a customer is picked the combo displays the name, so this puts the tax number from
    ''' SelectedValue back into Text through Set_Dropdown2. Or does not short-circuit: when
    ''' SelectedValue is Nothing, the ToString call throws and the empty Catch leaves the text
    ''' unchanged.
    ''' </summary>
    Private Sub txt_taxno_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_taxno.Leave
        If txt_taxno.Text <> "" Then
            Try
                If IsDBNull(txt_taxno.SelectedValue) Or txt_taxno.SelectedValue.ToString = Nothing Then
                Else
                    Dim str_sql As String = ""
                    str_sql = " Select Company_tax_no from tblCustomer where Company_tax_no = '" & txt_taxno.SelectedValue.ToString.Replace("'", "''") & "'"
                    Set_Dropdown2(str_sql, "tblCustomer", txt_taxno, "Company_tax_no")
                End If
            Catch ex As Exception
            End Try
        Else
            ' A blank tax number means no customer, so the company name is cleared as well.
            txt_taxno.Text = ""
            txComName.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Repeats txt_taxno_Leave. Both events fire as focus moves away, so the same lookup runs twice
    ''' on each exit.
    ''' </summary>
    Private Sub txt_taxno_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_taxno.LostFocus
        If txt_taxno.Text <> "" Then
            Try
                If IsDBNull(txt_taxno.SelectedValue) Or txt_taxno.SelectedValue.ToString = Nothing Then
                Else
                    Dim str_sql As String = ""
                    str_sql = " Select Company_tax_no from tblCustomer where Company_tax_no = '" & txt_taxno.SelectedValue.ToString.Replace("'", "''") & "'"
                    Set_Dropdown2(str_sql, "tblCustomer", txt_taxno, "Company_tax_no")
                End If
            Catch ex As Exception
            End Try
        Else
            txt_taxno.Text = ""
            txComName.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Handles both index and commit events. OrElse checks for Nothing and DBNull before ToString
    ''' is called, so an empty selection exits quietly here. The text and company name come from the
    ''' customer row found by the selected tax number.
    ''' </summary>
    Private Sub txt_taxno_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_taxno.SelectedIndexChanged, txt_taxno.SelectionChangeCommitted
        Dim str_sql As String = ""
        Dim ds As New DataSet
        Dim dt As New DataTable
        If txt_taxno.Text <> "" Then
            If txt_taxno.SelectedValue Is Nothing OrElse IsDBNull(txt_taxno.SelectedValue) OrElse txt_taxno.SelectedValue.ToString = Nothing Then
            Else
                str_sql = " Select *  from tblCustomer Where Company_tax_no = '" & txt_taxno.SelectedValue.ToString.Replace("'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(str_sql, "Type", SqlConn)
                dt = ds.Tables("Type")
                For Each dr In dt.Rows
                    ' Setting Text replaces the displayed customer name with the tax number
                    ' itself.
                    txt_taxno.Text = dr("Company_tax_no").ToString
                    txComName.Text = dr("CustomerName").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebinds the restricted-goods list each time it opens, in code order. The list shows "code |
    ''' description" and exposes the bare code as SelectedValue; tblFac is only the DataSet key.
    ''' </summary>
    Private Sub cbResGoods_Inv_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbResGoods_Inv.DropDown
        Dim str_sql As String = " Select RestrictedGoodsCode,RestrictedGoodsCode +' | '+ RestrictedGoodsDesc as show from tblRestrictedGoods order by RestrictedGoodsCode"
        Set_Dropdown(str_sql, "tblFac", cbResGoods_Inv, "show", "RestrictedGoodsCode")
    End Sub

    Private Sub cbResGoods_Inv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbResGoods_Inv.KeyDown
        DDLshowlist(cbResGoods_Inv, e)
    End Sub

    ''' <summary>
    ''' Reduces a "code | description" entry to its code. Split always yields at least one element,
    ''' and an empty text gives one empty element that leads to the Else branch. For "A01 | Fuel",
    ''' arrText(0) is "A01 " with a trailing space, which SQL Server's = comparison ignores.
    ''' Set_Dropdown2 then writes the stored code into Text, and the description box is filled from
    ''' the same row.
    ''' </summary>
    Private Sub cbResGoods_Inv_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbResGoods_Inv.Leave
        Dim arrText() As String
        Dim str_sql As String = ""
        arrText = Split(cbResGoods_Inv.Text, "|")
        If arrText.Length > 0 Then
            Dim strsql1 As String
            If Not arrText(0) = "" Then
                str_sql = " Select * from tblRestrictedGoods where RestrictedGoodsCode = '" & arrText(0).Replace("'", "''") & "'"
                Set_Dropdown2(str_sql, "tblRestrictedGoods", cbResGoods_Inv, "RestrictedGoodsCode")
                SqlConn = Conn.OpenConnection("")
                strsql1 = " Select * from tblRestrictedGoods where RestrictedGoodsCode = '" & arrText(0).Replace("'", "''") & "' "
                sSQLrec = Conn.SelectDataset(strsql1, "tblRestrictedGoods", SqlConn)
                dt = sSQLrec.Tables("tblRestrictedGoods")
                For Each dr In dt.Rows
                    txResGoods_Inv.Text = dr("RestrictedGoodsDesc").ToString
                Next
                Conn.CloseConnection(SqlConn)
            Else
                txResGoods_Inv.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as cbResGoods_Inv_Leave; both events fire when focus leaves the combo.
    ''' </summary>
    Private Sub cbResGoods_Inv_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbResGoods_Inv.LostFocus
        Dim arrText() As String
        Dim str_sql As String = ""
        arrText = Split(cbResGoods_Inv.Text, "|")
        If arrText.Length > 0 Then
            Dim strsql1 As String
            If Not arrText(0) = "" Then
                str_sql = " Select * from tblRestrictedGoods where RestrictedGoodsCode = '" & arrText(0).Replace("'", "''") & "' "
                Set_Dropdown2(str_sql, "tblRestrictedGoods", cbResGoods_Inv, "RestrictedGoodsCode")
                SqlConn = Conn.OpenConnection("")
                strsql1 = " Select * from tblRestrictedGoods where RestrictedGoodsCode = '" & arrText(0).Replace("'", "''") & "'"
                sSQLrec = Conn.SelectDataset(strsql1, "tblRestrictedGoods", SqlConn)
                dt = sSQLrec.Tables("tblRestrictedGoods")
                For Each dr In dt.Rows
                    txResGoods_Inv.Text = dr("RestrictedGoodsDesc").ToString
                Next
                Conn.CloseConnection(SqlConn)
            Else
                txResGoods_Inv.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' UBound above 0 means Text still contains a "|", as it does right after a list pick. "A01 |
    ''' Fuel" splits into two parts (UBound 1) and triggers the lookup, while a bare code (UBound 0)
    ''' does not, so the Leave handler's rewrite to a plain code causes no second query here.
    ''' </summary>
    Private Sub cbResGoods_Inv_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbResGoods_Inv.SelectedValueChanged
        Dim arrText() As String
        arrText = Split(cbResGoods_Inv.Text, "|")
        Dim strsql1 As String
        If UBound(arrText) > 0 Then
            SqlConn = Conn.OpenConnection("")
            strsql1 = " Select * from tblRestrictedGoods where RestrictedGoodsCode = '" & arrText(0).Replace("'", "''") & "' "
            sSQLrec = Conn.SelectDataset(strsql1, "tblRestrictedGoods", SqlConn)
            dt = sSQLrec.Tables("tblRestrictedGoods")
            For Each dr In dt.Rows
                txResGoods_Inv.Text = dr("RestrictedGoodsDesc").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub

    ''' <summary>
    ''' Same description lookup as cbResGoods_Inv_SelectedValueChanged, run when the user commits a
    ''' pick from the list.
    ''' </summary>
    Private Sub cbResGoods_Inv_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbResGoods_Inv.SelectionChangeCommitted
        Dim arrText() As String
        arrText = Split(cbResGoods_Inv.Text, "|")
        Dim strsql1 As String
        If UBound(arrText) > 0 Then
            SqlConn = Conn.OpenConnection("")
            strsql1 = " Select * from tblRestrictedGoods where RestrictedGoodsCode = '" & arrText(0).Replace("'", "''") & "' "
            sSQLrec = Conn.SelectDataset(strsql1, "tblRestrictedGoods", SqlConn)
            dt = sSQLrec.Tables("tblRestrictedGoods")
            For Each dr In dt.Rows
                txResGoods_Inv.Text = dr("RestrictedGoodsDesc").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub

    ''' <summary>
    ''' Exchanges values with the tariff dialog through the shared sTariff and sStat. Clearing them
    ''' first means a dialog closed without a choice leaves sTariff empty, and the two boxes keep
    ''' their contents.
    ''' </summary>
    Private Sub bttariff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttariff.Click
        sTariff = ""
        sStat = ""
        My.Forms.select_tariff.ShowDialog()
        If sTariff <> "" Then
            txTariff_Inv.Text = sTariff
            txStatCode_Inv.Text = sStat
        End If
    End Sub

    ''' <summary>
    ''' Rebinds the country list each time it opens, showing "code | name" in code order and
    ''' exposing the bare CountryCode as SelectedValue.
    ''' </summary>
    Private Sub cbOriginCountry_Inv_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOriginCountry_Inv.DropDown
        Dim str_sql As String = " Select CountryCode,CountryCode +' | '+CountryName as show from tblCountry order by CountryCode"
        Set_Dropdown(str_sql, "tblFac", cbOriginCountry_Inv, "show", "CountryCode")
    End Sub

    Private Sub cbOriginCountry_Inv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbOriginCountry_Inv.KeyDown
        DDLshowlist(cbOriginCountry_Inv, e)
    End Sub

    ''' <summary>
    ''' An empty code clears the country name. Otherwise Set_Dropdown2 rewrites the text to the
    ''' stored CountryCode and the name box is filled from tblCountry; when no row matches, the name
    ''' box keeps its earlier text.
    ''' </summary>
    Private Sub cbOriginCountry_Inv_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOriginCountry_Inv.Leave
        Dim arrText() As String
        Dim str_sql As String = ""
        arrText = Split(cbOriginCountry_Inv.Text, "|")
        If arrText.Length > 0 Then
            Dim strsql1 As String
            If arrText(0) = "" Then
                txOriginCountry_Inv.Text = ""
            Else
                str_sql = " Select * from tblCountry where CountryCode = '" & arrText(0).Replace("'", "''") & "'"
                Set_Dropdown2(str_sql, "CountryCode", cbOriginCountry_Inv, "CountryCode")
                SqlConn = Conn.OpenConnection("")
                strsql1 = " Select * from tblCountry where CountryCode = '" & arrText(0).Replace("'", "''") & "'"
                sSQLrec = Conn.SelectDataset(strsql1, "tblCountry", SqlConn)
                dt = sSQLrec.Tables("tblCountry")
                For Each dr In dt.Rows
                    txOriginCountry_Inv.Text = dr("CountryName").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as cbOriginCountry_Inv_Leave, run again because LostFocus also fires on exit.
    ''' </summary>
    Private Sub cbOriginCountry_Inv_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOriginCountry_Inv.LostFocus
        Dim arrText() As String
        Dim str_sql As String = ""
        arrText = Split(cbOriginCountry_Inv.Text, "|")
        If arrText.Length > 0 Then
            Dim strsql1 As String
            If arrText(0) = "" Then
                txOriginCountry_Inv.Text = ""
            Else
                str_sql = " Select * from tblCountry where CountryCode = '" & arrText(0).Replace("'", "''") & "'"
                Set_Dropdown2(str_sql, "CountryCode", cbOriginCountry_Inv, "CountryCode")
                SqlConn = Conn.OpenConnection("")
                strsql1 = " Select * from tblCountry where CountryCode = '" & arrText(0).Replace("'", "''") & "'"
                sSQLrec = Conn.SelectDataset(strsql1, "tblCountry", SqlConn)
                dt = sSQLrec.Tables("tblCountry")
                For Each dr In dt.Rows
                    txOriginCountry_Inv.Text = dr("CountryName").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the country name lookup only while Text still has the "code | name" form (UBound above
    ''' 0), so a bare code written by the Leave handler does not query again.
    ''' </summary>
    Private Sub cbOriginCountry_Inv_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOriginCountry_Inv.SelectedValueChanged
        Dim arrText() As String
        arrText = Split(cbOriginCountry_Inv.Text, "|")
        Dim strsql1 As String
        If UBound(arrText) > 0 Then
            SqlConn = Conn.OpenConnection("")
            strsql1 = " Select * from tblCountry where CountryCode = '" & arrText(0).Replace("'", "''") & "'"
            sSQLrec = Conn.SelectDataset(strsql1, "tblCountry", SqlConn)
            dt = sSQLrec.Tables("tblCountry")
            For Each dr In dt.Rows
                txOriginCountry_Inv.Text = dr("CountryName").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub

    ''' <summary>
    ''' Same country lookup as cbOriginCountry_Inv_SelectedValueChanged, run when a list pick is
    ''' committed.
    ''' </summary>
    Private Sub cbOriginCountry_Inv_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOriginCountry_Inv.SelectionChangeCommitted
        Dim arrText() As String
        arrText = Split(cbOriginCountry_Inv.Text, "|")
        Dim strsql1 As String
        If UBound(arrText) > 0 Then
            SqlConn = Conn.OpenConnection("")
            strsql1 = " Select * from tblCountry where CountryCode = '" & arrText(0).Replace("'", "''") & "'"
            sSQLrec = Conn.SelectDataset(strsql1, "tblCountry", SqlConn)
            dt = sSQLrec.Tables("tblCountry")
            For Each dr In dt.Rows
                txOriginCountry_Inv.Text = dr("CountryName").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub

    ''' <summary>
    ''' Lists authorities for the tax number currently in txt_taxno as "LicenseIssue | LicenseNo".
    ''' With no tax number entered, only rows whose TaxNo is an empty string are listed.
    ''' </summary>
    Private Sub txIssue_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txIssue_cb.DropDown
        Dim str_sql As String = " Select LicenseIssue,LicenseIssue+' | '+LicenseNo as show from tblAuthority Where TaxNo = '" & txt_taxno.Text.Replace("'", "''") & "' order by LicenseIssue"
        Set_Dropdown(str_sql, "tblFac", txIssue_cb, "show", "LicenseIssue")
    End Sub

    Private Sub txIssue_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txIssue_cb.KeyDown
        DDLshowlist(txIssue_cb, e)
    End Sub

    ''' <summary>
    ''' Leave does nothing for this combo; the licence lookup happens in txIssue_LostFocus.
    ''' </summary>
    Private Sub txIssue_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txIssue_cb.Leave
    End Sub

    ''' <summary>
    ''' Fills txLicenseNo from an "issue | licence" entry. When text follows the bar it is used
    ''' directly after trimming; when it is blank or there is no bar, the licence number is read
    ''' from tblAuthority for the issue and current tax number. arrText is split before
    ''' Set_Dropdown2 rewrites the text, so both parts come from the entry as the user left it. This
    ''' combo is txIssue_cb, separate from txIssue, the box that btn_save_Click writes.
    ''' </summary>
    Private Sub txIssue_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txIssue_cb.LostFocus
        Dim arrText() As String
        Dim str_sql As String = ""
        arrText = Split(txIssue_cb.Text, "|")
        Dim strsql1 As String
        Dim strsql2 As String
        If arrText.Length > 0 Then
            If arrText(0) = "" Then
            Else
                str_sql = " Select * from tblAuthority where LicenseIssue = '" & arrText(0).Replace("'", "''") & "' and TaxNo = '" & txt_taxno.Text.Replace("'", "''") & "'"
                Set_Dropdown2(str_sql, "tblAuthority", txIssue_cb, "LicenseIssue")
                If arrText.Length > 1 Then
                    If arrText(1) = "" Then
                        SqlConn = Conn.OpenConnection("")
                        strsql1 = " Select * from tblAuthority where LicenseIssue = '" & arrText(0).Replace("'", "''") & "' and TaxNo = '" & txt_taxno.Text.Replace("'", "''") & "'"
                        sSQLrec = Conn.SelectDataset(strsql1, "tblAuthority", SqlConn)
                        dt = sSQLrec.Tables("tblAuthority")
                        For Each dr In dt.Rows
                            txLicenseNo.Text = dr("LicenseNo").ToString
                        Next
                        Conn.CloseConnection(SqlConn)
                    Else
                        ' For example, "DEPT | L-55" splits into "DEPT " and " L-55", and Trim
                        ' gives "L-55".
                        txLicenseNo.Text = Trim(arrText(1))
                    End If
                Else
                    SqlConn = Conn.OpenConnection("")
                    strsql2 = " Select * from tblAuthority where LicenseIssue = '" & arrText(0).Replace("'", "''") & "' and TaxNo = '" & txt_taxno.Text.Replace("'", "''") & "'"
                    sSQLrec = Conn.SelectDataset(strsql2, "tblAuthority", SqlConn)
                    dt = sSQLrec.Tables("tblAuthority")
                    ' With no matching authority row, the licence box keeps whatever it already
                    ' held.
                    If dt.Rows.Count > 0 Then
                        For Each dr In dt.Rows
                            txLicenseNo.Text = dr("LicenseNo").ToString
                        Next
                    End If
                    Conn.CloseConnection(SqlConn)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up the licence only while Text still holds the "issue | licence" form (UBound above
    ''' 0), keyed on the issue part and the current tax number.
    ''' </summary>
    Private Sub txIssue_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txIssue_cb.SelectedValueChanged
        Dim arrText() As String
        arrText = Split(txIssue_cb.Text, "|")
        Dim strsql1 As String
        If UBound(arrText) > 0 Then
            SqlConn = Conn.OpenConnection("")
            strsql1 = " Select * from tblAuthority where LicenseIssue = '" & arrText(0).Replace("'", "''") & "' and TaxNo = '" & txt_taxno.Text.Replace("'", "''") & "'"
            sSQLrec = Conn.SelectDataset(strsql1, "tblAuthority", SqlConn)
            dt = sSQLrec.Tables("tblAuthority")
            For Each dr In dt.Rows
                txLicenseNo.Text = dr("LicenseNo").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub

    ''' <summary>
    ''' Same licence lookup as txIssue_SelectedValueChanged, run when a list pick is committed.
    ''' </summary>
    Private Sub txIssue_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles txIssue_cb.SelectionChangeCommitted
        Dim arrText() As String
        arrText = Split(txIssue_cb.Text, "|")
        Dim strsql1 As String
        If UBound(arrText) > 0 Then
            SqlConn = Conn.OpenConnection("")
            strsql1 = " Select * from tblAuthority where LicenseIssue = '" & arrText(0).Replace("'", "''") & "' and TaxNo = '" & txt_taxno.Text.Replace("'", "''") & "'"
            sSQLrec = Conn.SelectDataset(strsql1, "tblAuthority", SqlConn)
            dt = sSQLrec.Tables("tblAuthority")
            For Each dr In dt.Rows
                txLicenseNo.Text = dr("LicenseNo").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub

    ''' <summary>
    ''' Shows the import dialog modally, then reloads the full list, which also loads the first
    ''' product into the editor.
    ''' </summary>
    Private Sub btImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImport.Click
        My.Forms.Import_Product.ShowDialog()
        StrSql = "select * from tblProduct "
        Call Set_DataGrid()
    End Sub

    ''' <summary>
    ''' Clicking the checkbox column header toggles every row: if all rows are checked they are all
    ''' cleared, otherwise all are checked. An empty list counts as all checked, and the loop then
    ''' runs zero times.
    ''' </summary>
    Private Sub lst_Customer_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lst_Customer.ColumnClick
        If e.Column = 0 Then
            Dim i As Integer
            If lst_Customer.CheckedItems.Count = lst_Customer.Items.Count Then
                For i = 0 To lst_Customer.Items.Count - 1
                    lst_Customer.Items(i).Checked = False
                Next
            Else
                For i = 0 To lst_Customer.Items.Count - 1
                    lst_Customer.Items(i).Checked = True
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fires on deselection as well as selection; the SelectedItems check skips the moment when
    ''' nothing is selected. Otherwise it copies the row into the editor exactly as
    ''' lst_Customer_Click does, and it also runs when goItemno selects a row after a save.
    ''' </summary>
    Private Sub lst_Customer_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lst_Customer.ItemSelectionChanged
        Dim ds As New DataSet
        Dim strsql1 As String
        If lst_Customer.SelectedItems.Count > 0 Then
            With lst_Customer
                txt_taxno.Text = .SelectedItems(0).SubItems(1).Text
                txt_taxno_old.Text = .SelectedItems(0).SubItems(1).Text
                txt_taxno.Enabled = False

                SqlConn = Conn.OpenConnection("")
                strsql1 = " Select * from tblCustomer where Company_tax_no = '" & txt_taxno.Text.Replace("'", "''") & "'"
                sSQLrec = Conn.SelectDataset(strsql1, "tblCustomer", SqlConn)
                dt = sSQLrec.Tables("tblCustomer")
                For Each drs In dt.Rows
                    txComName.Text = drs("CustomerName").ToString
                Next
                Conn.CloseConnection(SqlConn)

                txt_code.Text = .SelectedItems(0).SubItems(2).Text
                txt_code_old.Text = .SelectedItems(0).SubItems(2).Text
                txt_code.Enabled = False
                txBrand_Inv.Text = .SelectedItems(0).SubItems(3).Text
                txTariff_Inv.Text = .SelectedItems(0).SubItems(4).Text
                txStatCode_Inv.Text = .SelectedItems(0).SubItems(5).Text
                txtGoodsDescriptionThai_Inv.Text = .SelectedItems(0).SubItems(6).Text
                txtGoodsDescriptionEnglish_Inv.Text = .SelectedItems(0).SubItems(7).Text
                cbResGoods_Inv.Text = .SelectedItems(0).SubItems(8).Text
                ds = Conn.SelectDataset("Select * from tblRestrictedGoods Where " & _
                                        "RestrictedGoodsCode = '" & cbResGoods_Inv.Text.Replace("'", "''") & "'", "tblRestrictedGoods", SqlConn)
                dt = ds.Tables("tblRestrictedGoods")
                If dt.Rows.Count > 0 Then
                    txResGoods_Inv.Text = dt.Rows(0)("RestrictedGoodsDesc").ToString
                Else
                    txResGoods_Inv.Text = ""
                End If

                txDGGoodsTH_Inv.Text = .SelectedItems(0).SubItems(9).Text
                txDGGoodsEN_Inv.Text = .SelectedItems(0).SubItems(10).Text
                txDGGoodsINform_Inv.Text = .SelectedItems(0).SubItems(11).Text
                txCharacteristic.Text = .SelectedItems(0).SubItems(12).Text
                cbOriginCountry_Inv.Text = .SelectedItems(0).SubItems(13).Text
                ds = Conn.SelectDataset("Select * from tblCountry Where " & _
                                        "CountryCode = '" & cbOriginCountry_Inv.Text.Replace("'", "''") & "'", "tblCountry", SqlConn)
                dt = ds.Tables("tblCountry")
                If dt.Rows.Count > 0 Then
                    txOriginCountry_Inv.Text = dt.Rows(0)("CountryName").ToString
                Else
                    txOriginCountry_Inv.Text = ""
                End If

                txIssue.Text = .SelectedItems(0).SubItems(14).Text
                txLicenseNo.Text = .SelectedItems(0).SubItems(15).Text
                txMaker.Text = .SelectedItems(0).SubItems(16).Text
                txSeq.Text = .SelectedItems(0).SubItems(17).Text
                txPermit.Text = .SelectedItems(0).SubItems(18).Text
                txRecv.Text = .SelectedItems(0).SubItems(19).Text
            End With
        End If
    End Sub

    ''' <summary>
    ''' Filter combo for btn_list, bound the same way as txt_taxno. After the user leaves it, its
    ''' text becomes the tax number that btn_list matches exactly.
    ''' </summary>
    Private Sub txTaxno_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txTaxno.DropDown
        Dim str_sql As String = ""
        If txTaxno.Text = "" Then
            str_sql = " Select CustomerName as Show,Company_tax_no  from tblCustomer "
            Set_Dropdown(str_sql, "tblCustomer", txTaxno, "Show", "Company_tax_no")
        Else
            str_sql = " Select CustomerName as Show,Company_tax_no  from tblCustomer"
            Dim strShow As String = ""
            strShow = CStr(SetCursorDDL(str_sql, "tblCustomer", " Where Company_tax_no = '" & txTaxno.Text.Replace("'", "''") & "'"))
            Set_Dropdown(str_sql, "shipagent", txTaxno, "Show", "Company_tax_no")
        End If
    End Sub

    Private Sub txTaxno_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txTaxno.KeyDown
        DDLshowlist(txTaxno, e)
    End Sub

    ''' <summary>
    ''' Works like txt_taxno_Leave, but there is no company name box to update here.
    ''' </summary>
    Private Sub txTaxno_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txTaxno.Leave
        If txTaxno.Text <> "" Then
            Try
                If IsDBNull(txTaxno.SelectedValue) Or txTaxno.SelectedValue.ToString = Nothing Then
                Else
                    Dim str_sql As String = ""
                    str_sql = " Select Company_tax_no from tblCustomer where Company_tax_no = '" & txTaxno.SelectedValue.ToString.Replace("'", "''") & "'"
                    Set_Dropdown2(str_sql, "tblCustomer", txTaxno, "Company_tax_no")
                End If
            Catch ex As Exception
            End Try
        Else
            txTaxno.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Repeats txTaxno_Leave, because LostFocus also fires when focus moves away.
    ''' </summary>
    Private Sub txTaxno_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txTaxno.LostFocus
        If txTaxno.Text <> "" Then
            Try
                If IsDBNull(txTaxno.SelectedValue) Or txTaxno.SelectedValue.ToString = Nothing Then
                Else
                    Dim str_sql As String = ""
                    str_sql = " Select Company_tax_no from tblCustomer where Company_tax_no = '" & txTaxno.SelectedValue.ToString.Replace("'", "''") & "'"
                    Set_Dropdown2(str_sql, "tblCustomer", txTaxno, "Company_tax_no")
                End If
            Catch ex As Exception
            End Try
        Else
            txTaxno.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Hands the current issue, licence and tax number to Search_Authority through shared
    ''' variables. After the dialog closes it copies sIssue and sLicense back unconditionally, so
    ''' whatever the dialog leaves in them, including the values passed in, ends up in the boxes.
    ''' </summary>
    Private Sub btAut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAut.Click
        sIssue = txIssue.Text
        sLicense = txLicenseNo.Text
        sTaxNo = txt_taxno.Text
        My.Forms.Search_Authority.ShowDialog()
        txIssue.Text = sIssue
        txLicenseNo.Text = sLicense
    End Sub

    ''' <summary>
    ''' Selects the list row whose text begins with bl. The search covers subitems too, so a product
    ''' code in column 2 is found. FindItemWithText returns Nothing when no row matches; reading
    ''' Index then throws, and the empty Catch leaves the list as it was.
    ''' </summary>
    Private Sub goItemno(ByVal bl As String)
        Try
            Dim idx As Integer = lst_Customer.FindItemWithText(bl).Index
            If idx >= 0 Then
                If Trim(bl) <> "" Then
                    ' Deselecting the row first makes the Selected = True below always a change,
                    ' so ItemSelectionChanged fires and refills the editor even when the row was
                    ' already selected.
                    Dim idxOld As Integer = lst_Customer.FindItemWithText(Trim(bl)).Index
                    lst_Customer.Items(idxOld).Selected = False
                End If
                ' A ListView hides its selection while unfocused by default, so the list is
                ' refreshed and focused before the row is selected.
                lst_Customer.Refresh()
                lst_Customer.Focus()
                lst_Customer.Items(idx).Selected = True
                ' Scrolls the list so the selected row is on screen.
                lst_Customer.EnsureVisible(idx)
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
