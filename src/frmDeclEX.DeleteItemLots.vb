' Event handlers for the declaration form cover several jobs: looking up loading-port names,
' deleting invoice detail items, opening the product-detail and source dialogs, and maintaining
' authority licence rows for the current item. The handlers share form-level fields (SqlConn,
' sSQLrec, dt, dr, AnyData, wItem) and reach the database through Conn. Most of them open a
' connection with Conn.OpenConnection("") and close it with Conn.CloseConnection. Every query is
' keyed by the reference number in txRefNo and, for item data, by the item number in txItemNo_Inv
' or in the list's third column. Deleting an item touches four tables: tblResGoodsDetail,
' tblResGoodsAuthority, tblResGoodsProductDetail and tblResGoodsSource. The surviving item numbers
' are then rewritten so they run 1, 2, 3 without gaps.
Imports System.Data.SqlClient

Partial Public Class frmDeclEX
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' When focus leaves the loading combo, its text is split on "|" and the first part is taken as
    ''' the lodgement code. An empty first part clears txLoading. Otherwise Set_Dropdown2 is given a
    ''' query for that code, and the matching lodgement_name is then read into txLoading.
    ''' </summary>
    Private Sub cbLoading_LostFocus(sender As Object, e As System.EventArgs) Handles cbLoading.LostFocus

        Dim AnyData() As String
        Dim strSQL As String = ""
        AnyData = Split(cbLoading.Text, "|")
        Dim i As Integer = UBound(AnyData)
        If AnyData.Length > 0 Then
            If AnyData(0) = "" Then
                txLoading.Text = ""
            Else
                ' Single quotes are doubled so a code such as O'K becomes O''K inside the SQL
                ' literal. Text "P01|Port One" splits into "P01" and "Port One", and "P01" is the
                ' value looked up.
                strSQL = " Select * from port_lodgement where lodgement_code = '" & Replace(AnyData(0), "'", "''") & "'"
                Set_Dropdown2(strSQL, "port_lodgement", cbLoading, "lodgement_code")

                SqlConn = Conn.OpenConnection("")

                Dim sSQL As String
                sSQL = " Select * from port_lodgement where lodgement_code = '" & Replace(AnyData(0), "'", "''") & "'"
                sSQLrec = Conn.SelectDataset(sSQL, "port_lodgement", SqlConn)
                dt = sSQLrec.Tables("port_lodgement")

                ' If several rows match, the last row's name is what remains in txLoading. If no
                ' row matches, txLoading keeps whatever it held before.
                For Each dr In dt.Rows
                    txLoading.Text = dr("lodgement_name").ToString
                Next

                Conn.CloseConnection(SqlConn)
            End If
        End If

    End Sub

    ''' <summary>
    ''' This handler runs only when the text contains at least one "|", because UBound must be above
    ''' 0. A bare code such as "P01" gives UBound 0 and skips the lookup. The handler fills
    ''' txLoading without calling Set_Dropdown2.
    ''' </summary>
    Private Sub cbLoading_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles cbLoading.SelectedValueChanged

        Dim AnyData() As String
        Dim strSQL As String = ""
        AnyData = Split(cbLoading.Text, "|")
        Dim i As Integer = UBound(AnyData)
        If UBound(AnyData) > 0 Then
            SqlConn = Conn.OpenConnection("")

            Dim sSQL As String
            sSQL = " Select * from port_lodgement where lodgement_code = '" & Replace(AnyData(0), "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSQL, "port_lodgement", SqlConn)
            dt = sSQLrec.Tables("port_lodgement")

            For Each dr In dt.Rows
                txLoading.Text = dr("lodgement_name").ToString
            Next

            Conn.CloseConnection(SqlConn)
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as SelectedValueChanged, but it is raised only when the user commits a choice
    ''' from the list.
    ''' </summary>
    Private Sub cbLoading_SelectionChangeCommitted(sender As Object, e As System.EventArgs) Handles cbLoading.SelectionChangeCommitted

        Dim AnyData() As String
        Dim strSQL As String = ""
        AnyData = Split(cbLoading.Text, "|")
        Dim i As Integer = UBound(AnyData)
        If UBound(AnyData) > 0 Then
            SqlConn = Conn.OpenConnection("")

            Dim sSQL As String
            sSQL = " Select * from port_lodgement where lodgement_code = '" & Replace(AnyData(0), "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSQL, "port_lodgement", SqlConn)
            dt = sSQLrec.Tables("port_lodgement")

            For Each dr In dt.Rows
                txLoading.Text = dr("lodgement_name").ToString
            Next

            Conn.CloseConnection(SqlConn)
        End If
    End Sub

    ''' <summary>
    ''' The handler works in two modes. If any rows in lvInvDet are checked, every checked item is
    ''' deleted. Otherwise the single item whose number is in txItemNo_Inv is deleted. Both modes
    ''' then reload the grid and renumber the remaining items in all four item tables.
    ''' </summary>
    Private Sub btDeleteD_Click(sender As Object, e As System.EventArgs) Handles btDeleteD.Click
        Dim ans As Integer
        Dim sSQL, sMessage, sSQLUpdate, sSQLAct As String
        If lvInvDet.CheckedItems.Count > 0 Then
            ans = MessageBox.Show("Do you want to Delete All Check Detail ? [Yes/No]", "Warning!!!", MessageBoxButtons.YesNo)
            If ans = vbYes Then
                '---------- Delete Sub --------
                Dim sWk As Integer = 0, sTk As Integer = lvInvDet.Items.Count - 1
                ' Every row is visited, and only checked ones are acted on. The item number comes
                ' from SubItems(2) through Val, so "3" gives 3 and non-numeric text gives 0.
                For i = sWk To sTk
                    If lvInvDet.Items(i).Checked = True Then
                        ' Each checked row gets its own connection. Its four child-table rows are
                        ' removed by RefNo and ItemNo in a fixed order: detail, authority, product
                        ' detail, source.
                        SqlConn = Conn.OpenConnection("")
                        sSQL = " Delete from tblResGoodsDetail where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = " & Val(lvInvDet.Items(i).SubItems(2).Text)
                        Conn.Update_Insert_Delete_Data(sSQL, SqlConn)

                        sSQL = " Delete from tblResGoodsAuthority where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = " & Val(lvInvDet.Items(i).SubItems(2).Text)
                        Conn.Update_Insert_Delete_Data(sSQL, SqlConn)

                        sSQL = " Delete from tblResGoodsProductDetail where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = " & Val(lvInvDet.Items(i).SubItems(2).Text)
                        Conn.Update_Insert_Delete_Data(sSQL, SqlConn)

                        sSQL = " Delete from tblResGoodsSource where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = " & Val(lvInvDet.Items(i).SubItems(2).Text)
                        Conn.Update_Insert_Delete_Data(sSQL, SqlConn)

                        Conn.CloseConnection(SqlConn)
                    End If
                Next

                ' The grid is reloaded before renumbering so that the loop below walks only the
                ' items still in the database. The positions of those rows become the new item
                ' numbers.
                Call setGrid_Detail()

                sSQLUpdate = ""
                SqlConn = Conn.OpenConnection("")

                sMessage = "Delete Detail Success"

                ' The log row uses ITEM 'Muti' to mark a delete of several items at once. An
                ' SqlException from the insert is ignored, so a logging failure does not stop the
                ' renumbering.
                sSQLAct = "Insert Into tblActivityLog(REFNO, INDICATOR, ITEM, DESCRIPT, USERNAME, LSTUpdate) "
                sSQLAct = sSQLAct + "values('" & Replace(txRefNo.Text, "'", "''") & "','DET','Muti','" & sMessage & "','" & Replace(sUserName, "'", "''") & "',getdate())"

                Try
                    Conn.Update_Insert_Delete_Data(sSQLAct, SqlConn)
                Catch ex As SqlClient.SqlException

                End Try

                '---------- Update sub --------
                Dim uWk As Integer = 0, uTk As Integer = lvInvDet.Items.Count - 1
                ' Row u of the reloaded list gets ItemNo u+1. Example: items 1,2,3,4 with 2
                ' deleted reload as 1,3,4, and the updates map 1→1, 3→2, 4→3. When the list is in
                ' ascending ItemNo order, each target number is never above the old one and is
                ' already free when it is written.
                Dim uNp As Integer
                For u = uWk To uTk
                    uNp = u + 1
                    sSQLUpdate = "Update tblResGoodsDetail Set ItemNo = " & uNp.ToString & " Where Refno = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = '" & Replace(lvInvDet.Items(u).SubItems(2).Text, "'", "''") & "'"
                    Conn.Update_Insert_Delete_Data(sSQLUpdate, SqlConn)
                    sSQLUpdate = "Update tblResGoodsAuthority Set ItemNo = " & uNp.ToString & " Where Refno = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = '" & Replace(lvInvDet.Items(u).SubItems(2).Text, "'", "''") & "'"
                    Conn.Update_Insert_Delete_Data(sSQLUpdate, SqlConn)
                    sSQLUpdate = "Update tblResGoodsProductDetail Set ItemNo = " & uNp.ToString & " Where Refno = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = '" & Replace(lvInvDet.Items(u).SubItems(2).Text, "'", "''") & "'"
                    Conn.Update_Insert_Delete_Data(sSQLUpdate, SqlConn)
                    sSQLUpdate = "Update tblResGoodsSource Set ItemNo = " & uNp.ToString & " Where Refno = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = '" & Replace(lvInvDet.Items(u).SubItems(2).Text, "'", "''") & "'"
                    Conn.Update_Insert_Delete_Data(sSQLUpdate, SqlConn)
                Next

                ' The second reload shows the new numbers, and ClearDetail empties the detail
                ' entry fields so no stale item number stays selected.
                Call setGrid_Detail()
                Call ClearDetail()
            End If
        Else
            ' Without checked rows, an item must already be loaded into txItemNo_Inv. This is
            ' normally done by selecting it in the grid.
            If txItemNo_Inv.Text = "" Then
                MsgBox("Please Choose Item To Delete !!!")
            Else
                ans = MessageBox.Show("Do you want to Delete Item No : " & txItemNo_Inv.Text & " ? [Yes/No]", "Warning!!!", MessageBoxButtons.YesNo)
                If ans = vbYes Then
                    SqlConn = Conn.OpenConnection("")
                    sSQL = " Delete from tblResGoodsDetail where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = " & Val(txItemNo_Inv.Text)
                    Conn.Update_Insert_Delete_Data(sSQL, SqlConn)

                    sSQL = " Delete from tblResGoodsAuthority where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = " & Val(txItemNo_Inv.Text)
                    Conn.Update_Insert_Delete_Data(sSQL, SqlConn)

                    sSQL = " Delete from tblResGoodsProductDetail where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = " & Val(txItemNo_Inv.Text)
                    Conn.Update_Insert_Delete_Data(sSQL, SqlConn)

                    sSQL = " Delete from tblResGoodsSource where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = " & Val(txItemNo_Inv.Text)
                    Conn.Update_Insert_Delete_Data(sSQL, SqlConn)

                    sMessage = "Delete Detail Success"

                    sSQLAct = "Insert Into tblActivityLog(REFNO, INDICATOR, ITEM, DESCRIPT, USERNAME, LSTUpdate) "
                    ' Unlike the multi-item log, the ITEM column here holds the actual item number
                    ' text.
                    sSQLAct = sSQLAct + "values('" & Replace(txRefNo.Text, "'", "''") & "','DET','" & Replace(txItemNo_Inv.Text, "'", "''") & "','" & sMessage & "','" & Replace(sUserName, "'", "''") & "',getdate())"

                    Try
                        Conn.Update_Insert_Delete_Data(sSQLAct, SqlConn)
                    Catch ex As SqlClient.SqlException

                    End Try
                    ' The connection is closed and the grid reloaded before renumbering, for the
                    ' same reason as in the checked-items path. The loop must see only surviving
                    ' items.
                    Conn.CloseConnection(SqlConn)
                    setGrid_Detail()

                    sSQLUpdate = ""
                    SqlConn = Conn.OpenConnection("")
                    Dim uWk As Integer = 0, uTk As Integer = lvInvDet.Items.Count - 1
                    Dim uNp As Integer

                    ' This is the same u → u+1 renumbering as above, applied across all four
                    ' tables for the current reference number.
                    For u = uWk To uTk
                        uNp = u + 1
                        sSQLUpdate = "Update tblResGoodsDetail Set ItemNo = " & uNp.ToString & " Where Refno = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = '" & Replace(lvInvDet.Items(u).SubItems(2).Text, "'", "''") & "'"
                        Conn.Update_Insert_Delete_Data(sSQLUpdate, SqlConn)
                        sSQLUpdate = "Update tblResGoodsAuthority Set ItemNo = " & uNp.ToString & " Where Refno = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = '" & Replace(lvInvDet.Items(u).SubItems(2).Text, "'", "''") & "'"
                        Conn.Update_Insert_Delete_Data(sSQLUpdate, SqlConn)
                        sSQLUpdate = "Update tblResGoodsProductDetail Set ItemNo = " & uNp.ToString & " Where Refno = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = '" & Replace(lvInvDet.Items(u).SubItems(2).Text, "'", "''") & "'"
                        Conn.Update_Insert_Delete_Data(sSQLUpdate, SqlConn)
                        sSQLUpdate = "Update tblResGoodsSource Set ItemNo = " & uNp.ToString & " Where Refno = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = '" & Replace(lvInvDet.Items(u).SubItems(2).Text, "'", "''") & "'"
                        Conn.Update_Insert_Delete_Data(sSQLUpdate, SqlConn)
                    Next
                    Call setGrid_Detail()
                    Call ClearDetail()

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The handler requires a saved reference number and item number. It copies the item's
    ''' quantity, units, weight and invoice date into shared variables before opening
    ''' Entry_ProductDetail modally, so that dialog can read them. After the dialog closes, it
    ''' refreshes the product-detail counter.
    ''' </summary>
    Private Sub btFDA_Click(sender As Object, e As System.EventArgs) Handles btFDA.Click
        If Trim(txRefNo.Text) = "" Then
            MsgBox(" Please Save Control Before Entry Product Detail")
        Else
            If Trim(txItemNo_Inv.Text) = "" Then
                MsgBox(" Please Save Detail Before Entry Product Detail")
            Else
                sReferenceNo = txRefNo.Text
                sItem = txItemNo_Inv.Text
                sQty = txInvoiceQuantity_Inv.Text
                sQtyU = cbInvoiceQuantityUnit_Inv.Text
                swt = txWeight_Inv.Text
                swtU = cbWeightUnit.Text
                sInvDate = dtpInvoiceDate.Text
                Entry_ProductDetail.ShowDialog()

                Dim sSQL As String
                Dim cnt As Integer
                cnt = 0

                ' txSD_cnt is set to "0" at this point. The integer that Conn.SelectData returns
                ' for the product-detail query is then shown in txPD_cnt.
                txSD_cnt.Text = cnt.ToString

                sSQL = "Select * from tblResGoodsProductDetail Where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = " & Val(txItemNo_Inv.Text)
                cnt = Conn.SelectData(sSQL, "cnt", SqlConn)

                txPD_cnt.Text = cnt.ToString
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors btFDA for the source dialog. Only the reference and item numbers are passed through
    ''' the shared variables, and the value returned for the tblResGoodsSource query goes to
    ''' txSD_cnt.
    ''' </summary>
    Private Sub btSource_Click(sender As Object, e As System.EventArgs) Handles btSource.Click
        If Trim(txRefNo.Text) = "" Then
            MsgBox(" Please Save Control Before Entry Source")
        Else
            If Trim(txItemNo_Inv.Text) = "" Then
                MsgBox(" Please Save Detail Before Entry Source")
            Else
                sReferenceNo = txRefNo.Text
                sItem = txItemNo_Inv.Text
                Entry_Source.ShowDialog()

                Dim sSQL As String
                Dim cnt As Integer
                cnt = 0

                txPD_cnt.Text = cnt.ToString

                sSQL = "Select * from tblResGoodsSource Where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = " & Val(txItemNo_Inv.Text)
                cnt = Conn.SelectData(sSQL, "cnt", SqlConn)

                txSD_cnt.Text = cnt.ToString

            End If
        End If
    End Sub

    ''' <summary>
    ''' Empties the authority entry fields so a new issue/licence pair can be typed.
    ''' </summary>
    Private Sub btn_addH_Click(sender As Object, e As System.EventArgs) Handles btn_addH.Click
        txIssue.Text = ""
        txLicenseNo.Text = ""
    End Sub


    ''' <summary>
    ''' The checks run in order: reference number, item number, authority issue, licence number. The
    ''' handler exits on the first empty one, before any connection is opened. The save then takes
    ''' one of three paths, depending on whether lst_detail already shows licence rows.
    ''' </summary>
    Private Sub btn_saveDetail_Click(sender As Object, e As System.EventArgs) Handles btn_saveDetail.Click
        Dim sSQL As String = ""
        Dim ans As Boolean = False

        Try
            If txRefNo.Text = "" Then
                MessageBox.Show("Please Save Control Before Save", "Warning!!")
                Exit Sub
            Else
                If txItemNo_Inv.Text = "" Then
                    MessageBox.Show("Please Save Detail Before Save", "Warning!!")
                    Exit Sub
                Else
                    If txIssue.Text = "" Then
                        MsgBox("Please Input Authority Issue Before Save")
                        Exit Sub
                    Else
                        If txLicenseNo.Text = "" Then
                            MsgBox("Please Input Authority License No. Before Save")
                            Exit Sub
                        End If
                    End If
                End If
            End If

            SqlConn = Conn.OpenConnection("")


            ' cnn counts existing rows matching all four values: reference, item, trimmed issue
            ' and trimmed licence. Zero means this pair is new and will be inserted. Anything else
            ' sends the save to the update branch.
            If lst_detail.Items.Count > 0 Then
                Dim cnn As Integer = Conn.SelectData("Select * From tblResGoodsAuthority Where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = " & Val(txItemNo_Inv.Text) & " and LicenseIssue = '" & Replace(Trim(txIssue.Text), "'", "''") & "' and LicenseNo = '" & Replace(Trim(txLicenseNo.Text), "'", "''") & "'", "cnn", SqlConn)
                If cnn = 0 Then

                    ' When the agency is FDA, an item may hold only one authority row. If any row
                    ' already exists for this reference and item, a message is shown and nothing
                    ' is inserted.
                    If Trim(cbGov.Text) = "FDA" Then

                        Dim cnnFDA As Integer = Conn.SelectData("Select * From tblResGoodsAuthority Where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = " & Val(txItemNo_Inv.Text), "cnnFDA", SqlConn)
                        If cnnFDA > 0 Then
                            MsgBox("หน่วยงาน อย. ไม่สามารถบันทึก Authority Detail ได้มากกว่า 1 ใบอนุญาต")
                            Exit Sub
                        Else
                            sSQL = "Insert INTO tblResGoodsAuthority(RefNo,ItemNo,LicenseIssue,LicenseNo)values"
                            sSQL = sSQL + "('" & Replace(txRefNo.Text, "'", "''") & "'," & Val(txItemNo_Inv.Text) & ",'" & Replace(txIssue.Text, "'", "''") & "','" & Replace(txLicenseNo.Text, "'", "''") & "')"
                            ans = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)

                        End If
                    Else
                        sSQL = "Insert INTO tblResGoodsAuthority(RefNo,ItemNo,LicenseIssue,LicenseNo)values"
                        sSQL = sSQL + "('" & Replace(txRefNo.Text, "'", "''") & "'," & Val(txItemNo_Inv.Text) & ",'" & Replace(txIssue.Text, "'", "''") & "','" & Replace(txLicenseNo.Text, "'", "''") & "')"
                        ans = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)

                    End If

                Else

                    ' Every authority row of this item with the entered LicenseIssue gets its
                    ' LicenseNo set to the entered value.
                    sSQL = "Update tblResGoodsAuthority set LicenseNo = '" & Replace(txLicenseNo.Text, "'", "''") & "' Where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = " & Val(txItemNo_Inv.Text) & " and LicenseIssue = '" & Replace(txIssue.Text, "'", "''") & "'"
                    ans = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)

                End If

            Else

                ' An empty list is treated as the item having no authority rows. Any rows for the
                ' item are deleted first, so after the insert the table holds exactly the one
                ' entered pair.
                sSQL = "Delete from tblResGoodsAuthority Where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = " & Val(txItemNo_Inv.Text)
                ans = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)

                sSQL = "Insert INTO tblResGoodsAuthority(RefNo,ItemNo,LicenseIssue,LicenseNo)values"
                sSQL = sSQL + "('" & Replace(txRefNo.Text, "'", "''") & "'," & Val(txItemNo_Inv.Text) & ",'" & Replace(txIssue.Text, "'", "''") & "','" & Replace(txLicenseNo.Text, "'", "''") & "')"
                ans = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)

            End If


            ' ans holds the result of the last statement run on the chosen path. On success the
            ' list is rebuilt from the table. The columns are blank, reference, item, issue,
            ' licence, and lst_detail_Click depends on that order, reading columns 3 and 4.
            If ans = True Then

                MsgBox("Update Authority Success")
                Dim LicenseIssue, LicenseNo, msSQL As String

                LicenseIssue = ""
                LicenseNo = ""

                msSQL = "select * from tblResGoodsAuthority Where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = " & Val(txItemNo_Inv.Text)
                sSQLrec = Conn.SelectDataset(msSQL, "tblResGoodsAuthority", SqlConn)
                dt = sSQLrec.Tables("tblResGoodsAuthority")
                lst_detail.Items.Clear()
                For Each dr In dt.Rows
                    LicenseIssue = dr("LicenseIssue").ToString
                    LicenseNo = dr("LicenseNo").ToString
                    AnyData = {"", txRefNo.Text, txItemNo_Inv.Text, LicenseIssue, LicenseNo}
                    wItem = New ListViewItem(AnyData)
                    lst_detail.Items.Add(wItem)
                Next

                txIssue.Text = ""
                txLicenseNo.Text = ""

            Else
                MsgBox("Update Authority Not success")
            End If

            Conn.CloseConnection(SqlConn)
            ' The authority group is locked again and the edit button re-enabled, whether the save
            ' reported success or not.
            GroupBox4.Enabled = False
            btEditAuth.Enabled = True
        Catch ex As Exception

            ' Any exception is shown in full, including its stack trace, and the connection is
            ' closed.
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)

        End Try

    End Sub


    ''' <summary>
    ''' Deletes only the authority row matching all four of reference, item, issue and licence,
    ''' after the user confirms. An issue must be chosen first, usually by clicking a row in
    ''' lst_detail.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As System.EventArgs) Handles Button1.Click
        Dim sSQL As String = ""
        Dim ans As Boolean = False
        Dim LicenseIssue, LicenseNo, msSQL As String

        If txIssue.Text = "" Then
            MsgBox("Please Choose Authority Issue Before Delete")
            Exit Sub
        Else
            If MessageBox.Show("คุณต้องการลบข้อมูล Authority Issue : " & txIssue.Text & " และ Authority License No : " & txLicenseNo.Text, "Warning !!!!", MessageBoxButtons.YesNo) = vbYes Then

                Try

                    SqlConn = Conn.OpenConnection("")

                    sSQL = "Delete From tblResGoodsAuthority Where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = " & Val(txItemNo_Inv.Text) & " and LicenseIssue = '" & Replace(txIssue.Text, "'", "''") & "' and LicenseNo = '" & Replace(txLicenseNo.Text, "'", "''") & "'"
                    ans = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)

                    ' The list is rebuilt only when the delete reports success. The entry fields
                    ' are cleared and the group locked in either case.
                    If ans Then

                        MsgBox("Delete Authority Issue : " & txIssue.Text & " และ Authority License No : " & txLicenseNo.Text & " Completed")

                        LicenseIssue = ""
                        LicenseNo = ""

                        msSQL = "select * from tblResGoodsAuthority Where RefNo = '" & Replace(txRefNo.Text, "'", "''") & "' and ItemNo = " & Val(txItemNo_Inv.Text)
                        sSQLrec = Conn.SelectDataset(msSQL, "tblResGoodsAuthority", SqlConn)
                        dt = sSQLrec.Tables("tblResGoodsAuthority")
                        lst_detail.Items.Clear()
                        For Each dr In dt.Rows
                            LicenseIssue = dr("LicenseIssue").ToString
                            LicenseNo = dr("LicenseNo").ToString
                            AnyData = {"", txRefNo.Text, txItemNo_Inv.Text, LicenseIssue, LicenseNo}
                            wItem = New ListViewItem(AnyData)
                            lst_detail.Items.Add(wItem)
                        Next

                    End If

                    Conn.CloseConnection(SqlConn)

                    txIssue.Text = ""
                    txLicenseNo.Text = ""
                    GroupBox4.Enabled = False
                    btEditAuth.Enabled = True

                Catch ex As Exception

                    ' An exception closes the connection without showing any message, and the
                    ' fields are left as they were.
                    Conn.CloseConnection(SqlConn)

                End Try

            End If
        End If

    End Sub


    ''' <summary>
    ''' Each time the list opens, it is refilled from tblPersonal with display text "ID | Name" and
    ''' PersonalID as the value.
    ''' </summary>
    Private Sub txAttorneyIDCard_DropDown(sender As Object, e As EventArgs) Handles txAttorneyIDCard.DropDown
        Dim strSQL As String
        strSQL = " Select PersonalID,PersonalID+' | '+PersonalName as show from tblPersonal"
        Set_Dropdown(strSQL, "tblPersonal", txAttorneyIDCard, "show", "PersonalID")
    End Sub
    Private Sub txAttorneyIDCard_KeyDown(sender As Object, e As KeyEventArgs) Handles txAttorneyIDCard.KeyDown
        DDLshowlist(txAttorneyIDCard, e)
    End Sub
    Private Sub txAttorneyIDCard_KeyUp(sender As Object, e As KeyEventArgs) Handles txAttorneyIDCard.KeyUp
        ' Enter is turned into a Tab keystroke, so focus moves to the next control as it would on
        ' a data-entry sheet.
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If

    End Sub
    Private Sub txAttorneyIDCard_Leave(sender As Object, e As EventArgs) Handles txAttorneyIDCard.Leave
        Dim AnyData() As String
        Dim strSQL As String = ""

        ' Text "123 | Some Name" splits into "123 " and " Some Name", so UBound is 1 and the ID
        ' part is passed to Set_Dropdown2. A bare ID without "|" gives UBound 0, and the combo is
        ' left untouched.
        AnyData = Split(txAttorneyIDCard.Text, "|")
        Dim i As Integer = UBound(AnyData)

        If UBound(AnyData) > 0 Then
            strSQL = " Select * from tblPersonal where PersonalID = '" & Replace(AnyData(0), "'", "''") & "'"
            Set_Dropdown2(strSQL, "tblPersonal", txAttorneyIDCard, "PersonalID")
        End If
    End Sub

    ''' <summary>
    ''' Runs the same lookup as Leave, because both events fire when focus goes elsewhere.
    ''' </summary>
    Private Sub txAttorneyIDCard_LostFocus(sender As Object, e As EventArgs) Handles txAttorneyIDCard.LostFocus

        Dim AnyData() As String
        Dim strSQL As String = ""

        AnyData = Split(txAttorneyIDCard.Text, "|")
        Dim i As Integer = UBound(AnyData)

        If UBound(AnyData) > 0 Then
            strSQL = " Select * from tblPersonal where PersonalID = '" & Replace(AnyData(0), "'", "''") & "'"
            Set_Dropdown2(strSQL, "tblPersonal", txAttorneyIDCard, "PersonalID")
        End If

    End Sub

    ''' <summary>
    ''' Copies the issue and licence of the first selected row into the entry fields, where Button1
    ''' and btn_saveDetail read them. SelectedItems(0) requires at least one row to be selected.
    ''' </summary>
    Private Sub lst_detail_Click(sender As Object, e As EventArgs) Handles lst_detail.Click
        txIssue.Text = lst_detail.SelectedItems(0).SubItems(3).Text
        txLicenseNo.Text = lst_detail.SelectedItems(0).SubItems(4).Text
    End Sub
End Class
