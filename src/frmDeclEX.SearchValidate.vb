' Handles keyboard navigation, list search and detail validation for the declaration form. Enter
' in each input moves focus to the next control. btSearch and goItem step the selection in
' lvInvDet through rows whose column 2 (with txSearch) or column 7 (with txTariffS) matches the
' text, wrapping back to the top. ValidateAllDetail reads the reference's rows from
' tblResGoodsDetail, tblResGoodsAuthority and tblResGoodsProductDetail and shows every problem in
' one message box. btInsert hands sInsRef and sInsItem to PopupInsert, then renumbers the rows
' left at ItemNo 0.
Imports System.Data.SqlClient
Imports RestrictedGoodsPermit.Cls_connection
Imports System.Data.OleDb
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Math

Partial Public Class frmDeclEX
    Inherits System.Windows.Forms.Form

#Region "KeyUp for Enter Key"
    ''' <summary>
    ''' Enter is turned into a Tab keystroke so the user can move through the address fields with
    ''' Enter; marking the event handled stops other KeyUp handling of that Enter. The same pattern
    ''' repeats for each control in this region.
    ''' </summary>
    Private Sub txt_address_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_address.KeyUp
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If

    End Sub

    Private Sub txt_district_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_district.KeyUp
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If

    End Sub

    Private Sub txt_Fax_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Fax.KeyUp
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If

    End Sub

    Private Sub txt_postcode_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_postcode.KeyUp
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If

    End Sub

    Private Sub txt_province_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_province.KeyUp
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If

    End Sub

    Private Sub txt_subprovince_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_subprovince.KeyUp
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If

    End Sub

    Private Sub txt_Tel_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tel.KeyUp
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If

    End Sub

    Private Sub txTariff_Inv_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txTariff_Inv.KeyUp
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub


    Private Sub txtGoodsDescriptionEnglish_Inv_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGoodsDescriptionEnglish_Inv.KeyDown

    End Sub
    ''' <summary>
    ''' Dropping the carriage return at KeyPress keeps the box from inserting or reacting to Enter
    ''' itself, so the KeyUp handler below only has to move focus.
    ''' </summary>
    Private Sub txtGoodsDescriptionEnglish_Inv_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGoodsDescriptionEnglish_Inv.KeyPress
        If e.KeyChar = vbCr Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtGoodsDescriptionEnglish_Inv_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGoodsDescriptionEnglish_Inv.KeyUp
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub

    Private Sub txtGoodsDescriptionThai_Inv_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGoodsDescriptionThai_Inv.KeyDown

    End Sub
    Private Sub txtGoodsDescriptionThai_Inv_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGoodsDescriptionThai_Inv.KeyPress
        If e.KeyChar = vbCr Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtGoodsDescriptionThai_Inv_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGoodsDescriptionThai_Inv.KeyUp
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub

    Private Sub txtItemNo_Inv_old_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtItemNo_Inv_old.KeyUp
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub



    Private Sub txVesselName_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txVesselName.KeyUp
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub

    ''' <summary>
    ''' The date pickers use the same Enter-to-Tab pattern, so Enter also moves past a date without
    ''' opening or changing it.
    ''' </summary>
    Private Sub dtpArrival_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpArrival.KeyUp
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub

    Private Sub dtpDeparture_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpDeparture.KeyUp
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub


    Private Sub dtpEDate_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpEDate.KeyUp
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub


    Private Sub dtpInvoiceDate_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpInvoiceDate.KeyUp
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub

    Private Sub dtpSDate_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpSDate.KeyUp
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub


#End Region

#Region "BUTTON PRESS"
    ''' <summary>
    ''' Each click selects the next matching row after the current selection, wrapping to the first
    ''' match. Item text in txSearch takes priority; the tariff box is used only when txSearch is
    ''' empty. If both are empty, the check below is skipped and neither branch runs, so nothing
    ''' happens.
    ''' </summary>
    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        ' Text that is in no row would make the repeated search below run forever.
        Dim col As Integer = If(txSearch.Text <> "", 2, 7), sText As String = If(txSearch.Text <> "", txSearch.Text, txTariffS.Text)
        ' The whole list is scanned once up front, so the not-found message shows before any
        ' selection changes and goItem can assume at least one match exists.
        If sText <> "" AndAlso Not lvInvDet.Items.Cast(Of ListViewItem)().Any(Function(i) i.SubItems(col).Text = sText) Then
            MsgBox("ไม่พบข้อมูลที่ค้นหา")
            Exit Sub
        End If
        ' If goItem leaves a non-matching row selected, the click is repeated until the selected
        ' row's column holds the text. The pre-check above guarantees such a row exists.
        If txSearch.Text <> "" Then
            goItem(txSearch.Text, 2)
            If lvInvDet.SelectedItems.Count > 0 AndAlso lvInvDet.SelectedItems(0).SubItems.Item(2).Text <> txSearch.Text Then
                Call btSearch_Click(sender, e)
            End If
        ElseIf txTariffS.Text <> "" Then

            goItem(txTariffS.Text, 7)
            If lvInvDet.SelectedItems.Count > 0 AndAlso lvInvDet.SelectedItems(0).SubItems.Item(7).Text <> txTariffS.Text Then
                Call btSearch_Click(sender, e)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Scans forward from curRow and returns the first row whose given column equals SearchString
    ''' exactly, case included. Example: column values A, B, A with curRow 1 and "A" gives 2. If
    ''' nothing matches, it returns 0, the same value as a match in row 0, so callers add their own
    ''' checks.
    ''' </summary>
    Private Function FindItem(ByVal ItemList As ListView, ByVal ColumnIndex As Integer, ByVal SearchString As String, ByVal curRow As Integer) As Integer
        Dim i As Integer = 0
        Dim sFound As String
        i = curRow
        While i <= ItemList.Items.Count - 1
            sFound = ItemList.Items.Item(i).SubItems(ColumnIndex).Text
            If sFound = SearchString Then
                Return i
            End If
            i = i + 1
        End While
        Return 0
    End Function
    ''' <summary>
    ''' The scan starts one past the selected row, so repeated searches step forward. Example: with
    ''' row 3 selected, FindItem starts at row 4. If no row is selected, the scan starts at row 0.
    ''' </summary>
    Private Sub goItem(ByVal bl As String, ByVal columnN As Integer)
        Dim curRow As Integer = 0
        Dim irow As Integer

        Dim cRow As Integer
        Dim srow As Integer
        If lvInvDet.SelectedItems.Count > 0 Then
            curRow = lvInvDet.SelectedItems.Item(0).Index + 1
        Else
            curRow = 0
        End If

        Try
            irow = FindItem(lvInvDet, columnN, bl, curRow)
            ' A result of 0 is treated as not found, because FindItem uses 0 for that, unless the scan
            ' started at row 0: btSearch has checked the text is in the list, so row 0 holds it.
            If irow > 0 OrElse curRow = 0 Then
                ' FindItemWithText returns the first item whose text begins with the trimmed
                ' value, and that item is deselected. If it finds none, reading Index throws, and
                ' the outer Catch handles the search instead.
                If Trim(bl) <> "" Then
                    cRow = lvInvDet.FindItemWithText(Trim(bl)).Index
                    lvInvDet.Items(cRow).Selected = False
                End If

                ' The list is refreshed and focused before the new row is selected and scrolled
                ' into view, so the match is shown as the active row.
                lvInvDet.Refresh()
                lvInvDet.Focus()
                lvInvDet.Items(irow).Selected = True
                lvInvDet.EnsureVisible(irow)
            Else
                ' Nothing was found after the selected row, so the old selection (row curRow - 1)
                ' is cleared and the scan restarts from row 0 to wrap around.
                If curRow > 0 Then
                    Try
                        lvInvDet.Items(curRow - 1).Selected = False
                        irow = FindItem(lvInvDet, columnN, bl, 0)
                        ' A result of 0 counts as a match only when row 0 really holds the text.
                        If irow > 0 OrElse lvInvDet.Items(0).SubItems(columnN).Text = bl Then
                            If Trim(bl) <> "" Then
                                srow = lvInvDet.FindItemWithText(Trim(bl)).Index
                                lvInvDet.Items(srow).Selected = False
                            End If
                            lvInvDet.Refresh()
                            lvInvDet.Focus()
                            lvInvDet.Items(irow).Selected = True
                            lvInvDet.EnsureVisible(irow)
                        Else
                            MsgBox("ไม่พบข้อมูลที่ค้นหา")
                        End If
                    Catch ex As Exception
                        MsgBox("ไม่พบข้อมูลที่ค้นหา")
                    End Try

                End If
            End If
        Catch ex As Exception
            ' Reached when a step above throws, for example when FindItemWithText finds no item.
            ' The scan is repeated from curRow, not from row 0, and a result of 0 leaves nothing
            ' selected.
            If curRow > 0 Then
                Try
                    lvInvDet.Items(curRow - 1).Selected = False
                    irow = FindItem(lvInvDet, columnN, bl, curRow)
                    If irow > 0 Then
                        If Trim(bl) <> "" Then
                            srow = lvInvDet.FindItemWithText(Trim(bl)).Index
                            lvInvDet.Items(srow).Selected = False
                        End If
                        lvInvDet.Refresh()
                        lvInvDet.Focus()
                        lvInvDet.Items(irow).Selected = True
                        lvInvDet.EnsureVisible(irow)
                    End If
                Catch ex1 As Exception
                    MsgBox("ไม่พบข้อมูลที่ค้นหา")
                End Try

            End If
        End Try
    End Sub
    ''' <summary>
    ''' Unlocks the controls in GroupBox4 for editing and disables the button itself so it cannot be
    ''' pressed again.
    ''' </summary>
    Private Sub btEditAuth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEditAuth.Click

        GroupBox4.Enabled = True
        btEditAuth.Enabled = False


    End Sub

    Private Sub btValid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btValid.Click
        Call ValidateAllDetail(txRefNo.Text)
    End Sub
    ''' <summary>
    ''' Problems are collected as lines in str_err, not stopped at the first one, so a single
    ''' message lists every item and lot at fault. If the reference has no detail rows, nothing is
    ''' checked and the completion message is shown.
    ''' </summary>
    Private Sub ValidateAllDetail(ByVal str_refno As String)
        Dim str_err As String = ""
        Dim iRow As DataRow
        Dim SqlDtSet As DataSet
        Dim SqlDt As DataTable

        Dim cRow As DataRow
        Dim cDS As DataSet
        Dim cDT As DataTable
        Dim b_Charac As Boolean
        Dim str_seqsort As String = ""
        Dim str_invitem As String = ""
        Dim str_measurement As String = ""
        Dim str_unitmea As String = ""
        Dim str_qty As String = ""
        Dim str_unit As String = ""

        ' SelectData's result is tested as a row count; the rows are then loaded again through
        ' SelectDataset to be walked one by one.
        If Conn.SelectData("Select * from tblResGoodsDetail Where RefNo = '" & Replace(str_refno, "'", "''") & "'", "tblResGoodsDetail", SqlConn) > 0 Then
            flag = -1
            SqlDtSet = New DataSet
            SqlDt = New DataTable
            SqlDtSet = Conn.SelectDataset("Select * from tblResGoodsDetail Where RefNo = '" & Replace(str_refno, "'", "''") & "'", "Detail", SqlConn)
            SqlDt = SqlDtSet.Tables("Detail")

            For Each iRow In SqlDt.Rows

                ' Only FDA declarations need these seven item fields filled. A database null turns
                ' into an empty string through ToString, so the Trim test catches both null and
                ' blank values.
                If Trim(cbGov.Text) = "FDA" Then
                    b_Charac = IsDBNull(iRow("Characteristic").ToString) Or Trim(iRow("Characteristic").ToString) = ""
                    If b_Charac = True Then
                        str_err = str_err & "ไม่พบข้อมูล Characteristic ที่ Item : " & iRow("ItemNo").ToString & vbNewLine
                    End If

                    b_Charac = IsDBNull(iRow("InvItem").ToString) Or Trim(iRow("InvItem").ToString) = ""
                    If b_Charac = True Then
                        str_err = str_err & "ไม่พบข้อมูล Invoice Item ที่ Item : " & iRow("ItemNo").ToString & vbNewLine
                    End If

                    b_Charac = IsDBNull(iRow("DescTH").ToString) Or Trim(iRow("DescTH").ToString) = ""
                    If b_Charac = True Then
                        str_err = str_err & "ไม่พบข้อมูล Goods Desc.(T) ที่ Item : " & iRow("ItemNo").ToString & vbNewLine
                    End If

                    b_Charac = IsDBNull(iRow("DescEN").ToString) Or Trim(iRow("DescEN").ToString) = ""
                    If b_Charac = True Then
                        str_err = str_err & "ไม่พบข้อมูล Goods Desc.(E) ที่ Item : " & iRow("ItemNo").ToString & vbNewLine
                    End If

                    b_Charac = IsDBNull(iRow("TariffCode").ToString) Or Trim(iRow("TariffCode").ToString) = ""
                    If b_Charac = True Then
                        str_err = str_err & "ไม่พบข้อมูล รหัสพิกัดศุลกากร ที่ Item : " & iRow("ItemNo").ToString & vbNewLine
                    End If

                    b_Charac = IsDBNull(iRow("StatisticalCode").ToString) Or Trim(iRow("StatisticalCode").ToString) = ""
                    If b_Charac = True Then
                        str_err = str_err & "ไม่พบข้อมูล รหัสสถิติ ที่ Item : " & iRow("ItemNo").ToString & vbNewLine
                    End If

                    b_Charac = IsDBNull(iRow("Qty").ToString) Or Trim(iRow("Qty").ToString) = ""
                    If b_Charac = True Then
                        str_err = str_err & "ไม่พบข้อมูล ปริมาณตาม Inv. ที่ Item : " & iRow("ItemNo").ToString & vbNewLine
                    End If

                End If

                ' Every detail item, whatever the agency, must have at least one authority row for
                ' the same RefNo and ItemNo; otherwise the Else branch reports it.
                If Conn.SelectData("Select * from tblResGoodsAuthority Where RefNo = '" & Replace(str_refno, "'", "''") & "' and ItemNo = " & iRow("ItemNo").ToString, "tblResGoodsAuthority", SqlConn) > 0 Then
                    flag = -1

                    ' For FDA, each item that has an authority row must also have lot rows in
                    ' tblResGoodsProductDetail.
                    If Trim(cbGov.Text) = "FDA" Then
                        If Conn.SelectData("Select * from tblResGoodsProductDetail Where RefNo = '" & Replace(str_refno, "'", "''") & "' and ItemNo = " & iRow("ItemNo").ToString, "cntProductDetail", SqlConn) > 0 Then
                            cDS = New DataSet
                            cDT = New DataTable
                            ' The lot fields are cleared for each item so values from the previous
                            ' item's lots cannot carry over.
                            str_seqsort = ""
                            str_invitem = ""
                            str_measurement = ""
                            str_qty = ""
                            str_unitmea = ""
                            str_unit = ""
                            Dim strSelect As String = "Select * from tblResGoodsProductDetail Where RefNo = '" & Replace(str_refno, "'", "''") & "' and ItemNo = " & iRow("ItemNo").ToString
                            cDS = Conn.SelectDataset(strSelect, "tblResGoodsProductDetail", SqlConn)
                            cDT = cDS.Tables("tblResGoodsProductDetail")
                            ' The checks below run for every lot row, in the order the query
                            ' returns rows.
                            For Each cRow In cDT.Rows
                                str_seqsort = cRow("seqSort").ToString
                                str_invitem = cRow("LotNo").ToString
                                str_measurement = cRow("Measurement").ToString
                                str_unitmea = cRow("MeasurementUnit").ToString
                                str_qty = cRow("Qty").ToString
                                str_unit = cRow("QtyUnit").ToString

                                Try
                                    ' CDec throws on empty or non-numeric text, and the Catch adds
                                    ' the same message, so "", "abc", "0" and "-1.5" all give the
                                    ' must-be-greater-than-0 error, while "2" passes.
                                    If CDec(str_measurement) <= 0 Then
                                        str_err = str_err & "ข้อมูล Measurement ที่ Item : " & iRow("ItemNo").ToString & " Lot ลำดับที่ : " & str_seqsort & " ต้องมีค่ามากกว่า 0" & vbNewLine
                                    End If
                                Catch ex As Exception
                                    str_err = str_err & "ข้อมูล Measurement ที่ Item : " & iRow("ItemNo").ToString & " Lot ลำดับที่ : " & str_seqsort & " ต้องมีค่ามากกว่า 0" & vbNewLine
                                End Try

                                If Trim(str_unitmea) = "" Then
                                    str_err = str_err & "ข้อมูล Measurement Unit ที่ Item : " & iRow("ItemNo").ToString & " Lot ลำดับที่ : " & str_seqsort & " ต้องไม่เป็นค่าว่าง " & vbNewLine
                                End If

                                ' Qty follows the same rule as Measurement: it must convert to a
                                ' decimal above 0, otherwise the same message is added.
                                Try
                                    If CDec(str_qty) <= 0 Then
                                        str_err = str_err & "ข้อมูล Qty ที่ Item : " & iRow("ItemNo").ToString & " Lot ลำดับที่ : " & str_seqsort & " ต้องมีค่ามากกว่า 0" & vbNewLine
                                    End If
                                Catch ex As Exception
                                    str_err = str_err & "ข้อมูล Qty ที่ Item : " & iRow("ItemNo").ToString & " Lot ลำดับที่ : " & str_seqsort & " ต้องมีค่ามากกว่า 0" & vbNewLine
                                End Try

                                If Trim(str_unit) = "" Then
                                    str_err = str_err & "ข้อมูล Qty Unit ที่ Item : " & iRow("ItemNo").ToString & " Lot ลำดับที่ : " & str_seqsort & " ต้องไม่เป็นค่าว่าง " & vbNewLine
                                End If
                            Next

                        Else
                            ' An FDA item with an authority row but no lot rows gets one message
                            ' instead of per-lot checks.
                            str_err = str_err & "ไม่พบข้อมูล Lot ที่ Item : " & iRow("ItemNo").ToString & vbNewLine
                        End If
                    End If

                Else
                    str_err = str_err & "ไม่พบข้อมูล Authority ที่ Item : " & iRow("ItemNo").ToString & vbNewLine
                End If
            Next
        Else


        End If

        ' Trim keeps a list of only line breaks from counting as errors; in practice any added
        ' message has text.
        If Trim(str_err) <> "" Then
            MsgBox(str_err)
        Else
            MsgBox("Validate Data Detail is Completed")
        End If



    End Sub
    ''' <summary>
    ''' sReferenceNo passes the reference to the update dialog. The detail grid is reloaded after
    ''' the modal dialog closes so it shows any changes made there.
    ''' </summary>
    Private Sub btUpPD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUpPD.Click
        sReferenceNo = txRefNo.Text
        frmUpdateSDetail.ShowDialog()
        Call setGrid_Detail()
    End Sub
    ''' <summary>
    ''' A row with no item number is saved first through saveInsert; if that save reports failure,
    ''' the insert is abandoned before the dialog opens.
    ''' </summary>
    Private Sub btInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btInsert.Click
        Dim bl As Boolean = True
        If Trim(txItemNo_Inv.Text) = "" Then
            bl = saveInsert(sender, e)
            If bl = False Then
                Exit Sub
            End If
        End If
        sInsRef = txRefNo.Text
        sInsItem = txItemNo_Inv.Text

        ' PopupInsert reads sInsRef and sInsItem and may change sInsItem. A blank sInsItem
        ' afterwards skips all database changes below.
        PopupInsert.ShowDialog()

        If Trim(sInsItem) <> "" Then
            Dim sql As String = ""
            ' One connection is opened for the three updates, the parameterised source update and
            ' the log insert, and it is closed at the end of this block.
            SqlConn = Conn.OpenConnection("")

            ' Rows held at ItemNo 0 for this reference take the chosen number. All four tables
            ' are updated so detail, authority, lot and source rows stay keyed alike. Val turns "5" into
            ' 5, but turns non-numeric text into 0, which leaves the rows at 0.
            sql = "Update tblResGoodsDetail Set ItemNo = " & Val(sInsItem) & " Where RefNo = '" & Replace(Trim(sInsRef), "'", "''") & "' and ItemNo = 0"
            Conn.Update_Insert_Delete_Data(sql, SqlConn)

            sql = "Update tblResGoodsAuthority Set ItemNo = " & Val(sInsItem) & " Where RefNo = '" & Replace(Trim(sInsRef), "'", "''") & "' and ItemNo = 0"
            Conn.Update_Insert_Delete_Data(sql, SqlConn)

            sql = "Update tblResGoodsProductDetail Set ItemNo = " & Val(sInsItem) & " Where RefNo = '" & Replace(Trim(sInsRef), "'", "''") & "' and ItemNo = 0"
            Conn.Update_Insert_Delete_Data(sql, SqlConn)
            ' The source table uses the same rule as the three updates above, with the values
            ' passed as command parameters instead of being built into the SQL text.
            Using cmd As New SqlCommand("Update tblResGoodsSource Set ItemNo = @ItemNo Where RefNo = @RefNo and ItemNo = 0", SqlConn)
                cmd.Parameters.AddWithValue("@ItemNo", Val(sInsItem))
                cmd.Parameters.AddWithValue("@RefNo", Trim(sInsRef))
                cmd.ExecuteNonQuery()
            End Using

            ' The message and log text use the item number from the form next to the number chosen
            ' in the dialog.
            MsgBox("แทรกรายการที่ " & txItemNo_Inv.Text & " ไปรายการที่ " & sInsItem & " เรียบร้อย")

            Dim msg As String = "แทรกรายการที่ " & txItemNo_Inv.Text & " ไปรายการที่ " & sInsItem & " เรียบร้อย"
            Dim SqlLog As String
            SqlLog = "Insert Into tblActivityLog(REFNO, INDICATOR, ITEM, DESCRIPT, USERNAME, LSTUpdate) "
            SqlLog = SqlLog & "values('" & Replace(txRefNo.Text, "'", "''") & "','DET','" & Replace(txItemNo_Inv.Text, "'", "''") & "','" & Replace(msg, "'", "''") & "','" & Replace(sUserName, "'", "''") & "',getdate())"
            ' A SqlException from writing the log is ignored, so a failed log entry does not undo
            ' or interrupt the renumbering already done.
            Try
                Conn.Update_Insert_Delete_Data(SqlLog, SqlConn)
            Catch ex As SqlException

            End Try


            Conn.CloseConnection(SqlConn)
        End If
        ' The grid is reloaded whether or not rows were renumbered, then goItemno moves to the
        ' chosen item. sInsItem is cleared afterwards so a later insert starts blank.
        Call setGrid_Detail()
        Call goItemno(sInsItem)
        sInsItem = ""
    End Sub

#End Region

    ''' <summary>
    ''' The change log is opened only when there is a reference number, and sReferenceNo passes that
    ''' reference to the log dialog.
    ''' </summary>
    Private Sub btLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLog.Click
        If txRefNo.Text = "" Then
            MsgBox("กรุณาบันทึกข้อมูลก่อน ดู Log")
            Exit Sub
        End If
        sReferenceNo = txRefNo.Text
        frmChangeData.ShowDialog()
    End Sub

End Class
