' Edits the lot-level detail rows of one reference/item pair held in tblResGoodsProductDetail. On
' load and after every save, delete or import, set_Datagrid reads the rows for the global
' sReferenceNo and sItem into lst_detail and copies the first list row into the edit controls;
' clicking a list row copies that row instead. btn_saveDetail checks the controls, looks for a row
' with the same reference, item, lot and sequence, and then either inserts a row at the next
' sequence or updates the one found, logging the action in tblActivityLog. btDel removes the
' checked rows and renumbers the rest from 1, or removes every row for the lot shown in the
' editor. Each database step opens the shared SqlConn through Conn and closes it on both the
' success and the Catch path.
Imports System.Data.SqlClient
Public Class Entry_ProductDetail

    ''' <summary>
    ''' Helper built from StrConn; every routine below opens SqlConn through it and closes it again,
    ''' including inside Catch blocks.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Replaced by every query in Set_Dropdown, Set_Dropdown2 and set_Datagrid, so a combo bound
    ''' earlier keeps the table object it was handed rather than following this field.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    Dim coSQLrec As New DataSet
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet

    ''' <summary>
    ''' Reused by set_Datagrid and by the max-sequence lookup in btn_saveDetail; each caller fills
    ''' them afresh before reading, and save calls set_Datagrid only after its own use.
    ''' </summary>
    Dim dt As DataTable
    Dim dr As DataRow

    Dim Pre_Running As Integer
    Dim Pre_carrier As String

    ''' <summary>
    ''' Column texts for one list row, and the SubItems indices every other method relies on: 0
    ''' blank checkbox column, 1 RefNo, 2 ItemNo, 3 LotNo, 4 manufacture date, 5 expiry date, 6
    ''' measurement, 7 measurement unit, 8 qty, 9 qty unit, 10 seqSort, 11 NoLot flag.
    ''' </summary>
    Private AnyData() As String
    Private wItem As ListViewItem
    Dim ds As New DataSet

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' SQL literal, e.g. A'B becomes
    ''' A''B.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Strips thousands commas, parses under the current culture and writes the number in invariant
    ''' form, e.g. "1,250.5" gives "1250.5"; blank or non-numeric text gives the bare word NULL,
    ''' which goes into the SQL unquoted.
    ''' </summary>
    Private Function SqlNumber(ByVal value As String) As String
        Dim n As Decimal
        If Decimal.TryParse(Trim(value).Replace(",", ""), System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.CurrentCulture, n) Then
            Return n.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
        Return "NULL"
    End Function

    ''' <summary>
    ''' Opens the combo's list as soon as a printable key (code 32 or above) is pressed and closes
    ''' it for control keys such as Tab, Enter or Escape. ShiftKey is 16, so it must be tested first
    ''' or it would close the list.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        With cbo
            If e.KeyCode = Keys.ShiftKey Then ' Shift, held for a capital, leaves the list as it is
            ElseIf e.KeyCode < 32 Then '31 's TAB key
                .DroppedDown = False
            Else
                If .DroppedDown <> True Then
                    .DroppedDown = True
                End If

            End If
        End With
    End Function

#Region " Set Drop-down List : Function Set_Dropdown "
    ''' <summary>
    ''' Runs the query and binds its table to the combo, showing display_name and returning
    ''' value_name; on any failure the combo keeps its old source and only the connection is closed.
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
#End Region

    ''' <summary>
    ''' Sets the combo text to the display_name value of each returned row in turn, so the last row
    ''' wins and an empty result leaves the text unchanged; the column also becomes the ValueMember.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, _
                                 ByVal display_name As String)
        Try
            Dim dt0 As New DataTable
            Dim dr0 As DataRow
            SqlConn = Conn.OpenConnection("")

            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt0 = sSQLrec.Tables(table_name)
            For Each dr0 In dt0.Rows
                cb_name.Text = dr0.Item(display_name).ToString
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
    ''' Clears the list before set_Datagrid fills it from the database.
    ''' </summary>
    Private Sub Entry_PreDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lst_detail.Items.Clear()
        set_Datagrid()

    End Sub

    ''' <summary>
    ''' Loads every detail row for the current reference and item, ordered by seqSort, into
    ''' lst_detail, then fills the editor from the first list item or resets it to defaults when
    ''' there are no rows.
    ''' </summary>
    Private Sub set_Datagrid()
        Try
            Dim strsql As String
            SqlConn = Conn.OpenConnection("")

            strsql = "Select * from tblResGoodsProductDetail where RefNo = '" & SqlText(sReferenceNo) & "' and ItemNo = '" & SqlText(sItem) & "' order by seqSort "
            Dim refno As String = ""
            Dim Item As String = ""
            Dim lotNo As String = ""
            Dim mdate As String = ""
            Dim edate As String = ""
            Dim expDate As String = ""
            Dim measure As String = ""
            Dim measureunit As String = ""
            Dim qty As String = ""
            Dim qtyunit As String = ""
            Dim seq As String = ""
            Dim nolot As String = ""

            Dim i As Integer = 0
            ' "tblControl" is only the table's name inside the returned dataset; the rows come
            ' from tblResGoodsProductDetail.
            sSQLrec = Conn.SelectDataset(strsql, "tblControl", SqlConn)
            dt = sSQLrec.Tables("tblControl")
            lst_detail.Items.Clear()
            If dt.Rows.Count > 0 Then
                For Each dr In dt.Rows
                    i = i + 1
                    refno = dr.Item("RefNo").ToString
                    Item = dr.Item("ItemNo").ToString
                    lotNo = dr.Item("LotNo").ToString
                    ' Dates are stored as yyyyMMdd text and shown as dd/MM/yyyy by taking
                    ' characters 7-8, 5-6 and 1-4; the no-expiry value "99991231" becomes
                    ' "31/12/9999".
                    mdate = Mid(dr.Item("ManufactureDate").ToString, 7, 2) + "/" + _
                            Mid(dr.Item("ManufactureDate").ToString, 5, 2) + "/" + _
                            Mid(dr.Item("ManufactureDate").ToString, 1, 4)
                    edate = Mid(dr.Item("ExpiryDate").ToString, 7, 2) + "/" + _
                            Mid(dr.Item("ExpiryDate").ToString, 5, 2) + "/" + _
                            Mid(dr.Item("ExpiryDate").ToString, 1, 4)
                    ' expDate holds the Measurement column and lands at index 6, which txMesure
                    ' reads.
                    expDate = dr.Item("Measurement").ToString
                    measureunit = dr.Item("MeasurementUnit").ToString
                    qty = dr.Item("Qty").ToString
                    qtyunit = dr.Item("QtyUnit").ToString
                    seq = dr.Item("seqSort").ToString
                    nolot = dr.Item("NoLot").ToString
                    Dim sser As String = ""

                    AnyData = New String() {"", refno, Item, lotNo, mdate, edate, expDate, measureunit, qty, qtyunit, seq, nolot}
                    wItem = New ListViewItem(AnyData)
                    lst_detail.Items.Add(wItem)
                    lst_detail.Sort()
                Next
                txRefNo.Text = sReferenceNo
                txItemNo.Text = sItem
                ' The editor mirrors the first list item, so a save right after loading targets
                ' that row unless another row is clicked.
                txLicenseNo.Text = lst_detail.Items(0).SubItems(3).Text
                txManuDate.Text = lst_detail.Items(0).SubItems(4).Text
                ' "31/12/9999" is how the 99991231 sentinel written by save comes back; it ticks
                ' chkExpire and disables the expiry picker.
                If Trim(lst_detail.Items(0).SubItems(5).Text) = "31/12/9999" Then
                    txExpireDate.Enabled = False
                    chkExpire.Checked = True
                Else
                    txExpireDate.Enabled = True
                    chkExpire.Checked = False
                    txExpireDate.Text = lst_detail.Items(0).SubItems(5).Text
                End If
                txMesure.Text = lst_detail.Items(0).SubItems(6).Text
                txMUnit.Text = lst_detail.Items(0).SubItems(7).Text
                txQty.Text = lst_detail.Items(0).SubItems(8).Text
                txQUnit.Text = lst_detail.Items(0).SubItems(9).Text
                txSeq.Text = lst_detail.Items(0).SubItems(10).Text
                Dim xnlot As String = lst_detail.Items(0).SubItems(11).Text
                ' Ticking chkNoLot fires chkNoLot_CheckedChanged, which overwrites the lot with
                ' "N/A", resets both dates and ticks chkExpire, so those controls no longer show
                ' this row's stored values.
                If Trim(xnlot) = "Y" Then
                    chkNoLot.Checked = True
                Else
                    chkNoLot.Checked = False
                End If
            Else
                ' No rows yet: the editor is reset for a first entry, with both dates set to today
                ' in dd/MM/yyyy form.
                txRefNo.Text = sReferenceNo
                txItemNo.Text = sItem
                chkExpire.Checked = False
                chkNoLot.Checked = False
                txLicenseNo.Text = ""
                txManuDate.Text = Today.Date.ToString("dd/MM/yyyy")
                txExpireDate.Text = Today.Date.ToString("dd/MM/yyyy")
                txMesure.Text = ""
                txMUnit.Text = ""
                txQty.Text = ""
                txQUnit.Text = ""
                txSeq.Text = ""
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the editor, both unit combos' selections and the list before closing the form.
    ''' </summary>
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        txRefNo.Text = ""
        txItemNo.Text = ""
        txLicenseNo.Text = ""
        txMUnit.Text = ""
        txMUnit.SelectedValue = ""
        txQty.Text = ""
        txQUnit.Text = ""
        txQUnit.SelectedValue = ""
        txSeq.Text = ""
        txMesure.Text = ""
        lst_detail.Items.Clear()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Prepares the editor for a new row. txSeq is left blank so that save searches with seqSort 0,
    ''' normally finds nothing, and inserts at the next sequence.
    ''' </summary>
    Private Sub btn_addH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_addH.Click
        txRefNo.Text = sReferenceNo
        txItemNo.Text = sItem
        txLicenseNo.Text = ""
        chkExpire.Checked = False
        ' Unticking fires chkNoLot_CheckedChanged, which re-enables the lot and date controls if
        ' they were locked.
        chkNoLot.Checked = False
        txManuDate.Value = Today.Date
        txExpireDate.Value = Today.Date
        txMesure.Text = ""
        txMUnit.Text = ""
        txMUnit.SelectedValue = ""
        txQty.Text = ""
        txQUnit.Text = ""
        txQUnit.SelectedValue = ""
        txSeq.Text = ""
    End Sub

    ''' <summary>
    ''' Checks the editor, then inserts or updates one detail row and writes an activity-log entry.
    ''' Only the main statement's result decides the success message and whether the list is
    ''' reloaded.
    ''' </summary>
    Private Sub btn_saveDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_saveDetail.Click
        Dim numrows As String = ""
        Dim strsql As String
        Dim SaveStatus As Boolean = False
        Dim cnn As Integer
        Dim LUpdate As String
        Dim mgstr As String
        Dim mgstp As String
        Dim newDB As String
        Dim nowDate As String
        Dim nDate As String
        Try
            ' Checks run in this order: measurement, measurement unit, qty, qty unit, lot number;
            ' the first failure shows a warning and stops. CDec throws on non-numeric text, and
            ' the outer Catch reports that.
            If txMesure.Text = "" Then
                MessageBox.Show("Please Input Measurement Before Save", "Warning!!")
                Exit Sub
            ElseIf CDec(txMesure.Text) <= 0 Then
                MessageBox.Show("Please Input Measurement Before Save", "Warning!!")
                Exit Sub
            End If

            If txMUnit.Text = "" Then
                MessageBox.Show("Please Input Measurement Unit Before Save", "Warning!!")
                Exit Sub
            End If

            If txQty.Text = "" Then
                MessageBox.Show("Please Input Qty Before Save", "Warning!!")
                Exit Sub
            ElseIf CDec(txQty.Text) <= 0 Then
                MessageBox.Show("Please Input Qty Before Save", "Warning!!")
                Exit Sub
            End If

            If txQUnit.Text = "" Then
                MessageBox.Show("Please Input Qty Unit Before Save", "Warning!!")
                Exit Sub
            End If

            If txLicenseNo.Text = "" Then
                MessageBox.Show("Please Input Lot No. Before Save", "Warning!!")
                Exit Sub

            End If
            Dim seqid As String = ""
            ' A blank sequence becomes 0, so the lookup matches no saved row unless one is stored
            ' with sequence 0.
            If Trim(txSeq.Text) = "" Then
                seqid = 0
            Else
                seqid = txSeq.Text
            End If
            SqlConn = Conn.OpenConnection("")
            ' A zero result sends the save down the insert path; any other result sends it down
            ' the update path.
            cnn = Conn.SelectData("Select * From tblResGoodsProductDetail Where RefNo = '" & SqlText(txRefNo.Text) & "' and ItemNo = " & SqlNumber(txItemNo.Text) & " and LotNo = '" & SqlText(Trim(txLicenseNo.Text)) & "' and SeqSort = " & SqlNumber(seqid), "cnn", SqlConn)

            If Trim(txQty.Text) = "" Then
                txQty.Text = "0"
            End If

            ' Dates go to the database as yyyyMMdd text; a ticked chkExpire stores 99991231 in
            ' place of the picker's value.
            Dim mDate As String = txManuDate.Value.ToString("yyyyMMdd")
            Dim mExpire As String = ""
            Dim chkExp As String = ""
            If chkExpire.Checked Then
                mExpire = "99991231"
            Else
                mExpire = txExpireDate.Value.ToString("yyyyMMdd")
            End If
            Dim nchkLot As String = ""
            ' NoLot is stored as "Y" or "N"; set_Datagrid and lst_detail_Click tick chkNoLot only
            ' for "Y".
            If chkNoLot.Checked = True Then
                nchkLot = "Y"
            Else
                nchkLot = "N"
            End If

            If cnn = 0 Then
                ' Next sequence is the current maximum plus 1, e.g. existing 1, 2, 5 gives 6. With
                ' no rows MAX yields NULL, ToString gives "", CInt throws, and the Catch starts
                ' the item at 1.
                strsql = "select max(seqSort) as maxit from tblResGoodsProductDetail where refno = '" & SqlText(txRefNo.Text) & "' and ItemNo = " & SqlNumber(txItemNo.Text)
                Dim sequ As Integer = 0
                ds = Conn.SelectDataset(strsql, "tblResGoodsProductDetail", SqlConn)
                dt = ds.Tables("tblResGoodsProductDetail")
                If dt.Rows.Count > 0 Then
                    For Each dr In dt.Rows
                        Try
                            sequ = CInt(dr.Item("maxit").ToString) + 1
                        Catch ex As Exception
                            sequ = 1
                        End Try
                    Next
                End If
                strsql = "Insert INTO tblResGoodsProductDetail(RefNo,ItemNo,LotNo,ManufactureDate,ExpiryDate,Measurement,MeasurementUnit,Qty,QtyUnit,seqSort,NoLot)values"

                strsql = strsql & "('" & SqlText(txRefNo.Text) & "'," & SqlNumber(txItemNo.Text) & ",'" & SqlText(txLicenseNo.Text) & "','" & _
                         mDate & "','" & mExpire & "'," & _
                         SqlNumber(txMesure.Text) & ",'" & SqlText(txMUnit.Text) & "'," & SqlNumber(txQty.Text) & ",'" & SqlText(txQUnit.Text) & "'," & sequ.ToString & _
                         ",'" & nchkLot & "')"
                ' SaveStatus holds the insert result and decides which message is shown.
                SaveStatus = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                mgstr = "Insert Product Data Success"
                LUpdate = "Insert Into tblActivityLog(REFNO, INDICATOR, ITEM, DESCRIPT, USERNAME, LSTUpdate) "
                LUpdate = LUpdate & "values('" & SqlText(txRefNo.Text) & "','PDD','" & SqlText(txItemNo.Text) & "','" & mgstr & "','" & SqlText(sUserName) & "',getdate())"
                ' A failed log write is ignored and does not change SaveStatus.
                Try
                    Conn.Update_Insert_Delete_Data(LUpdate, SqlConn)
                Catch ex As Exception

                End Try
            Else
                ' Only non-key columns are changed. Editing the lot number or sequence in the
                ' editor changes the lookup key, so the save takes the insert path and the old row
                ' stays.
                strsql = "Update tblResGoodsProductDetail set ManufactureDate = '" & mDate & "', ExpiryDate = '" & mExpire & "',Qty = " & SqlNumber(txQty.Text) & ",QtyUnit = '" & SqlText(txQUnit.Text) & _
                "',Measurement = " & SqlNumber(txMesure.Text) & ",MeasurementUnit = '" & SqlText(txMUnit.Text) & "',NoLot = '" & nchkLot & "' "
                strsql = strsql & " Where RefNo = '" & SqlText(txRefNo.Text) & "' and ItemNo = " & SqlNumber(txItemNo.Text) & " and LotNo = '" & SqlText(txLicenseNo.Text) & "' and seqSort = " & SqlNumber(txSeq.Text)

                SaveStatus = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                mgstp = "Update Product Data Success"
                newDB = "Insert Into tblActivityLog(REFNO, INDICATOR, ITEM, DESCRIPT, USERNAME, LSTUpdate) "
                newDB = newDB & "values('" & SqlText(txRefNo.Text) & "','PDD','" & SqlText(txItemNo.Text) & "','" & mgstp & "','" & SqlText(sUserName) & "',getdate())"
                Try
                    Conn.Update_Insert_Delete_Data(newDB, SqlConn)
                Catch ex As Exception

                End Try
            End If

            ' Success reloads the list, which also puts the editor back on the first list item.
            If SaveStatus = True Then
                MsgBox("Update Success")
                set_Datagrid()
            Else
                MsgBox("Update Not success")
            End If

            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            ' Any exception, including a failed CDec above, shows the full exception text and
            ' closes the connection.
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the clicked row's columns into the editor, using the AnyData index layout, so a
    ''' following save updates that row.
    ''' </summary>
    Private Sub lst_detail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_detail.Click
        If lst_detail.SelectedItems.Count > 0 Then
            txLicenseNo.Text = lst_detail.SelectedItems(0).SubItems(3).Text
            txManuDate.Text = lst_detail.SelectedItems(0).SubItems(4).Text
            If Trim(lst_detail.SelectedItems(0).SubItems(5).Text) = "31/12/9999" Then
                txExpireDate.Enabled = False
                chkExpire.Checked = True
            Else
                txExpireDate.Enabled = True
                chkExpire.Checked = False
                ' CDate parses the displayed dd/MM/yyyy text under the current culture.
                txExpireDate.Value = CDate(lst_detail.SelectedItems(0).SubItems(5).Text)
            End If
            txMesure.Text = lst_detail.SelectedItems(0).SubItems(6).Text
            txMUnit.Text = lst_detail.SelectedItems(0).SubItems(7).Text
            txQty.Text = lst_detail.SelectedItems(0).SubItems(8).Text
            txQUnit.Text = lst_detail.SelectedItems(0).SubItems(9).Text
            txSeq.Text = lst_detail.SelectedItems(0).SubItems(10).Text

            ' Compared without Trim here, unlike in set_Datagrid.
            Dim xnolot As String = lst_detail.SelectedItems(0).SubItems(11).Text
            If xnolot = "Y" Then
                chkNoLot.Checked = True
            Else
                chkNoLot.Checked = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Re-queries tblUnit each time the list opens. Items show "code | name", and the Leave and
    ''' LostFocus handlers cut the text back to the code.
    ''' </summary>
    Private Sub txMUnit_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txMUnit.DropDown
        Dim str_sql As String
        str_sql = " Select UnitCode,UnitCode+' | '+UnitName as show from tblUnit order by UnitCode"
        Call Set_Dropdown(str_sql, "tblFac", txMUnit, "show", "UnitCode")
    End Sub

    ''' <summary>
    ''' Opens or closes the list while the user types, through DDLshowlist.
    ''' </summary>
    Private Sub txMUnit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txMUnit.KeyDown
        Call DDLshowlist(txMUnit, e)
    End Sub

    Private Sub txQUnit_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txQUnit.DropDown
        Dim str_sql As String
        str_sql = " Select UnitCode,UnitCode+' | '+UnitName as show from tblUnit order by UnitCode"
        Call Set_Dropdown(str_sql, "tblFac", txQUnit, "show", "UnitCode")
    End Sub

    ''' <summary>
    ''' Handles txQUnit despite its name.
    ''' </summary>
    Private Sub cbInvoiceQuantityUnit_Inv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txQUnit.KeyDown
        Call DDLshowlist(txQUnit, e)
    End Sub

    ''' <summary>
    ''' Enter moves focus to the next control by sending a Tab keystroke.
    ''' </summary>
    Private Sub txQUnit_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txQUnit.KeyUp

        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub

    ''' <summary>
    ''' Keeps only the code from a "code | name" choice, e.g. "KG | Kilogram" becomes "KG"; text
    ''' with no '|' has UBound 0 and is left unchanged.
    ''' </summary>
    Private Sub txQUnit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txQUnit.Leave
        Dim s As String = ""
        Dim sa() As String = Split(txQUnit.Text, "|")
        Dim n As Integer = UBound(sa)
        If UBound(sa) > 0 Then
            txQUnit.Text = Trim(sa(0))
        End If
    End Sub

    ''' <summary>
    ''' Same trimming as Leave; whichever runs second finds no '|' and changes nothing.
    ''' </summary>
    Private Sub txQUnit_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txQUnit.LostFocus
        Dim s As String = ""
        Dim sa() As String = Split(txQUnit.Text, "|")
        Dim n As Integer = UBound(sa)
        If UBound(sa) > 0 Then
            txQUnit.Text = Trim(sa(0))
        End If
    End Sub

   
    Private Sub txMUnit_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txMUnit.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub
    ''' <summary>
    ''' Same code-only trimming for the measurement unit as txQUnit_Leave.
    ''' </summary>
    Private Sub txMUnit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txMUnit.Leave
        Dim s As String = ""
        Dim sa() As String = Split(txMUnit.Text, "|")
        Dim n As Integer = UBound(sa)
        If UBound(sa) > 0 Then
            txMUnit.Text = Trim(sa(0))
        End If
    End Sub

    Private Sub txMUnit_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txMUnit.LostFocus
        Dim s As String = ""
        Dim sa() As String = Split(txMUnit.Text, "|")
        Dim n As Integer = UBound(sa)
        If UBound(sa) > 0 Then
            txMUnit.Text = Trim(sa(0))
        End If
    End Sub

    ''' <summary>
    ''' A ticked box means no expiry, so the date picker is disabled and save writes 99991231.
    ''' </summary>
    Private Sub chkExpire_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkExpire.CheckedChanged
        If chkExpire.Checked Then
            txExpireDate.Enabled = False
        Else
            txExpireDate.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' With rows checked, deletes each checked row by reference, item, lot and sequence, then
    ''' renumbers the rest. With none checked, deletes every row for the lot shown in the editor.
    ''' </summary>
    Private Sub btDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDel.Click
        Dim editSeq As String = ""
        Dim j, i As Integer
        Dim sql() As String
        Dim seq As Integer
        If lst_detail.CheckedItems.Count > 0 Then
            If MessageBox.Show("Do you want to Delete All Check box ? [Yes/No]", "Warning!!!", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                For i = 0 To lst_detail.Items.Count - 1
                    If lst_detail.Items(i).Checked Then

                        SqlConn = Conn.OpenConnection("")
                        ' The key comes from list columns 1, 2, 3 and 10, not from the editor.
                        sql = New String() {" Delete from tblResGoodsProductDetail where RefNo = '" & SqlText(lst_detail.Items(i).SubItems(1).Text) & "' and ItemNo = " & SqlNumber(lst_detail.Items(i).SubItems(2).Text) & _
                                            " and LotNo = '" & SqlText(lst_detail.Items(i).SubItems(3).Text) & "' and seqSort = " & SqlNumber(lst_detail.Items(i).SubItems(10).Text)}
                        strsql = String.Concat(sql)
                        Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        Conn.CloseConnection(SqlConn)
                    End If

                Next

                editSeq = ""
                ' Renumbering reads keys from a fresh reload and matches each row by its old
                ' seqSort, e.g. sequences 1, 3, 4 left after deleting 2 become 1, 2, 3.
                set_Datagrid()
                SqlConn = Conn.OpenConnection("")
                For j = 0 To lst_detail.Items.Count - 1
                    seq = j + 1
                    sql = New String() {"Update tblResGoodsProductDetail Set seqSort = " & seq.ToString & " where RefNo = '" & SqlText(lst_detail.Items(j).SubItems(1).Text) & _
                    "' and ItemNo = " & SqlNumber(lst_detail.Items(j).SubItems(2).Text) & _
                    " and LotNo = '" & SqlText(lst_detail.Items(j).SubItems(3).Text) & "' and seqSort = " & _
                    SqlNumber(lst_detail.Items(j).SubItems(10).Text)}
                    editSeq = String.Concat(sql)
                    Conn.Update_Insert_Delete_Data(editSeq, SqlConn)
                Next
                set_Datagrid()
               
            End If
        Else
            If txLicenseNo.Text = "" Then
                MsgBox("Please Choose Item To Delete !!!")
                Exit Sub
            Else
                If MessageBox.Show("Do you want to Delete Lot No : " & txLicenseNo.Text & " ? [Yes/No]", "Warning!!!", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    SqlConn = Conn.OpenConnection("")
                    ' No sequence in the key, so every row with this lot under the reference and
                    ' item is removed, and no renumbering follows.
                    sql = New String() {" Delete from tblResGoodsProductDetail where RefNo = '" & SqlText(txRefNo.Text) & "' and ItemNo = " & SqlNumber(txItemNo.Text) & _
                                        " and LotNo = '" & SqlText(txLicenseNo.Text) & "'"}
                    strsql = String.Concat(sql)
                    Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                    Conn.CloseConnection(SqlConn)

                    set_Datagrid()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ticked: the lot becomes "N/A", the manufacture date comes from sInvDate, expiry is set to
    ''' none, empty quantity fields take the swt, swtU, sQty and sQtyU values, and the lot and date
    ''' controls lock. Unticked: they unlock but keep their values.
    ''' </summary>
    Private Sub chkNoLot_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNoLot.CheckedChanged
        If chkNoLot.Checked Then
            txLicenseNo.Text = "N/A"
           
            txManuDate.Value = CDate(sInvDate)
            txExpireDate.Value = Today.Date
            chkExpire.Checked = True
            If txMesure.Text = "" Then
                txMesure.Text = swt
            End If
            If txMUnit.Text = "" Then
                txMUnit.Text = swtU
            End If
            If txQty.Text = "" Then
                txQty.Text = sQty
            End If
            If txQUnit.Text = "" Then
                txQUnit.Text = sQtyU
            End If
            txLicenseNo.Enabled = False
            txManuDate.Enabled = False
            txExpireDate.Enabled = False
        Else
            txLicenseNo.Enabled = True
            
            txManuDate.Enabled = True
            txExpireDate.Enabled = True
        End If
    End Sub

    Private Sub btImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btImport.Click
        ' The import dialog is modal, so the reload runs only after it closes.
        Import_ProductDetail.ShowDialog()
        lst_detail.Items.Clear()
        set_Datagrid()
    End Sub

    ''' <summary>
    ''' Clicking the checkbox column header unchecks all rows when every row is checked and checks
    ''' all rows otherwise; on an empty list both counts are 0 and nothing changes.
    ''' </summary>
    Private Sub lst_detail_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lst_detail.ColumnClick
        If e.Column = 0 Then
            If lst_detail.CheckedItems.Count = lst_detail.Items.Count Then


                Dim i As Integer
                For i = 0 To lst_detail.Items.Count - 1
                    lst_detail.Items(i).Checked = False
                Next
            Else
                Dim j As Integer
                For j = 0 To lst_detail.Items.Count - 1
                    lst_detail.Items(j).Checked = True
                Next
            End If

        End If
    End Sub

    ''' <summary>
    ''' Enter moves on from the expiry picker as it does in the combo handlers.
    ''' </summary>
    Private Sub txExpireDate_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txExpireDate.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub

    ''' <summary>
    ''' Enter-to-Tab for the item number; the field's text forms part of every save and delete key.
    ''' </summary>
    Private Sub txItemNo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txItemNo.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub

    ''' <summary>
    ''' Enter-to-Tab for the lot number, which save checks for blank before anything else is
    ''' written.
    ''' </summary>
    Private Sub txLicenseNo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txLicenseNo.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub

    ''' <summary>
    ''' Enter-to-Tab for the manufacture date picker.
    ''' </summary>
    Private Sub txManuDate_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txManuDate.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub

    ''' <summary>
    ''' Enter-to-Tab for the measurement, which save requires to be a number above zero.
    ''' </summary>
    Private Sub txMesure_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txMesure.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub

    ''' <summary>
    ''' Enter-to-Tab for the quantity, which save requires to be a number above zero.
    ''' </summary>
    Private Sub txQty_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txQty.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub

    ''' <summary>
    ''' Enter-to-Tab for the reference number, which save and delete use as the first key column.
    ''' </summary>
    Private Sub txRefNo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txRefNo.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub

    ''' <summary>
    ''' Enter-to-Tab for the sequence. The value here chooses which row an update matches; blank
    ''' means a new row.
    ''' </summary>
    Private Sub txSeq_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txSeq.KeyUp
        If System.Windows.Forms.Keys.Return = e.KeyCode Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub
End Class
