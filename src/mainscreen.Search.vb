' Search and maintenance handlers for the main form: two list buttons build SQL WHERE clauses from
' the date pickers and text boxes, store the finished query in the shared fields StrSqlControl or
' StrSql3Control, and call Setdata_byRef or Setdata_3Party to fill the list views. The resend
' button marks the selected reference's control and detail rows with Status 'Y' and then reloads
' the list. The cbGov and cbGOV_inv combo boxes list tblGOVTax entries as "code | name". Their
' leave and selection events split that text and copy FNameTH into the matching text box. Every
' database step opens the shared SqlConn through Conn and closes it before the handler ends.
Imports System.Data.OleDb

Partial Public Class mainscreen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The old header rows are cleared before validation, so an early exit from a date check leaves
    ''' the list empty.
    ''' </summary>
    Private Sub btn_list_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_list.Click
        lsIMHeader.Items.Clear()
        Dim sFilter As String = ""
        ' Start and end dates must both be filled or both be blank. Each filled text box adds one
        ' clause, and the first clause added gets " where " while later ones get " and ".
        If txt_sdate.Text <> "" Then
            If txt_edate.Text = "" Then
                ' Without an end date the message shows and the list is not run.
                MsgBox("กรุณา ป้อนข้อมูล End date")
                Exit Sub
            Else
                ' The filter is still empty here, so the ArrivalDate range always becomes the
                ' first clause. The range runs from 00:00:00 on the start day to 23:59:59 on the
                ' end day, so the whole end day is included.
                If sFilter = "" Then
                    sFilter = " where ArrivalDate >= '" & txt_sdate.Value.Date.ToString("yyyy-MM-dd") & " 00:00:00' and ArrivalDate <= '" & txt_edate.Value.Date.ToString("yyyy-MM-dd") & " 23:59:59'"
                Else
                    sFilter = sFilter & " and ArrivalDate >= '" & txt_sdate.Value.Date.ToString("yyyy-MM-dd") & " 00:00:00' and ArrivalDate <= '" & txt_edate.Value.Date.ToString("yyyy-MM-dd") & " 23:59:59'"
                End If
            End If
        Else
            If txt_edate.Text = "" Then
            Else
                ' Same as above: the warning shows and the list is not run.
                MsgBox("กรุณา ป้อนข้อมูล Start date")
                Exit Sub
            End If
        End If

        If txRef.Text <> "" Then
            If sFilter = "" Then
                ' The text is matched anywhere in RefNo, and each single quote is doubled. For
                ' example, A'B becomes '%A''B%'.
                sFilter = " where RefNo like '%" & Replace(txRef.Text, "'", "''") & "%'"
            Else
                sFilter = sFilter & " and RefNo like '%" & Replace(txRef.Text, "'", "''") & "%'"
            End If
        End If
        If txInv.Text <> "" Then
            If sFilter = "" Then
                sFilter = " where INVNO like '%" & Replace(txInv.Text, "'", "''") & "%'"
            Else
                sFilter = sFilter & " and INVNO like '%" & Replace(txInv.Text, "'", "''") & "%'"
            End If
        End If
        ' Only the code before the first "|" is kept, trimmed. "ABC | name" gives "ABC". An empty
        ' box gives "", so no GOVCode clause is added. The clause uses the placeholder @GovCode,
        ' and the code itself is left in the shared field sGovCode.
        sGovCode = Trim(Split(cbGov.Text, "|")(0))
        If sGovCode <> "" Then
            If sFilter = "" Then
                sFilter = " where GOVCode = @GovCode"
            Else
                sFilter = sFilter & " and GOVCode = @GovCode"
            End If
        End If
        ' Setdata_byRef runs the query left in this shared field, with the newest invoice numbers
        ' first.
        StrSqlControl = "Select * from tblResGoodsControl " & sFilter
        StrSqlControl = StrSqlControl & " Order By INVNO desc"

        Call Setdata_byRef()
    End Sub
    Private Sub btn_resend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_resend.Click
        ' Nothing happens unless the list has rows and a row is selected. Sub-item 2 of that row
        ' is used as the RefNo for both updates.
        If lsIMHeader.Items.Count > 0 AndAlso lsIMHeader.SelectedItems.Count > 0 Then
            Dim sRefNo As String = lsIMHeader.SelectedItems(0).SubItems(2).Text
            If MessageBox.Show("คุณต้องการ Resend ข้อมูล Reference No : " & sRefNo & " เพื่อทำการส่งใหม่?[Y/N]", "Warning !!! ", MessageBoxButtons.YesNo) = vbYes Then
                SqlConn = Conn.OpenConnection("")
                Try
                    ' The control row and the detail rows are updated as two separate statements
                    ' on the same connection. If the second one fails, the first has already run,
                    ' and the Catch shows the error and closes the connection.
                    Dim sSQL As String = "Update tblResGoodsControl set Status = 'Y' Where RefNo = '" & Replace(sRefNo, "'", "''") & "'"
                    Call Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
                    Dim sSQLd As String = "Update tblResGoodsDetail set status = 'Y' Where RefNo = '" & Replace(sRefNo, "'", "''") & "'"
                    Call Conn.Update_Insert_Delete_Data(sSQLd, SqlConn)
                    MessageBox.Show("Resend Status Completed", "Success!!")
                    Call Conn.CloseConnection(SqlConn)
                    ' After a resend, the list is reloaded with every control row, sorted by
                    ' RefNo, and any search filter is dropped.
                    StrSqlControl = "Select * from tblResGoodsControl Order By RefNo desc"
                    Call Setdata_byRef()
                Catch Exp As Exception
                    MessageBox.Show("Resend Status Not Completed : " & Exp.ToString, "Warning!!")
                    Call Conn.CloseConnection(SqlConn)
                End Try
            End If
        Else
            MessageBox.Show("ไม่มี Reference ที่ทำการ Resend ", "Warning !!! ")
        End If
    End Sub

    Private Sub lsEXHeader_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsEXHeader.Click
        ' Sub-item 2 of the first selected row is passed as the key whose detail rows
        ' Setdata_3Detail loads. A click is expected to leave a row selected.
        Call Setdata_3Detail(lsEXHeader.SelectedItems(0).SubItems(2).Text)

    End Sub

    Private Sub lsEXHeader_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsEXHeader.DoubleClick


    End Sub

    Private Sub bt_list2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_list2.Click
        lsEXHeader.Items.Clear()
        Dim sFilter As String = ""
        ' sFilter starts empty, so this branch always runs and the INVDATE range is always the
        ' first clause. The invoice test below depends on that, because it always joins with " and
        ' ".
        If sFilter = "" Then
            sFilter = " where INVDATE >= '" & dtp_sdate2.Value.Date.ToString("yyyy-MM-dd") & " 00:00:00' and INVDATE <= '" & dtp_edate2.Value.Date.ToString("yyyy-MM-dd") & " 23:59:59'"
        Else
            sFilter = sFilter & " and INVDATE >= '" & dtp_sdate2.Value.Date.ToString("yyyy-MM-dd") & " 00:00:00' and INVDATE <= '" & dtp_edate2.Value.Date.ToString("yyyy-MM-dd") & " 23:59:59'"
        End If
        If Trim(txInvoiceSR.Text) <> "" Then
            ' Unlike btn_list, this is a prefix match. Input INV1 becomes like 'INV1%', so it
            ' matches INV100 but not XINV1.
            sFilter = sFilter & " and INVNO like '" & Replace(Trim(txInvoiceSR.Text), "'", "''") & "%' "
        End If

        StrSql3Control = "Select * from tblINV_HDR " & sFilter
        StrSql3Control = StrSql3Control & " Order By INVNO desc"
        Call Setdata_3Party()
    End Sub

    Private Sub cbGOV_inv_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGOV_inv.DropDown
        Dim sSql As String
        ' Each item shows as "SName | FNameTH", with SName as the value. The Leave and selection
        ' handlers depend on this "|" layout when they split the text.
        sSql = " Select SName,SName +' | '+FNameTH as show from tblGOVTax order by SName"
        Call Set_Dropdown(sSql, "tblFac", cbGOV_inv, "show", "SName")
    End Sub

    Private Sub cbGOV_inv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbGOV_inv.KeyDown
        Call DDLshowlist(cbGOV_inv, e)

    End Sub

    Private Sub cbGOV_inv_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGOV_inv.Leave
        Dim sSql, sWhere As String
        Dim result() As String
        sWhere = ""
        result = Split(cbGOV_inv.Text, "|")
        ' Split gives more than one part only when the text contains "|". So "ABC | name" runs the
        ' lookup, while plain "ABC" or an empty box does nothing.
        If UBound(result) > 0 Then
            sWhere = " Select * from tblGOVTax where SName = '" & Replace(result(0), "'", "''") & "'"
            ' Set_Dropdown2 is given only the row whose SName equals the typed code. The same row
            ' is then read again to fill txGov_Inv.
            Call Set_Dropdown2(sWhere, "SName", cbGOV_inv, "SName")
            SqlConn = Conn.OpenConnection("")
            sSql = " Select * from tblGOVTax where SName = '" & Replace(result(0), "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSql, "tblGOVTax", SqlConn)
            dt = sSQLrec.Tables("tblGOVTax")
            ' If several rows match, the last one's FNameTH is kept. If none match, txGov_Inv
            ' keeps its earlier text.
            For Each dr In dt.Rows
                txGov_Inv.Text = dr("FNameTH").ToString
            Next
            Call Conn.CloseConnection(SqlConn)

        End If
    End Sub

    Private Sub cbGOV_inv_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGOV_inv.LostFocus
        Dim sSql, sWhere As String
        Dim result() As String
        sWhere = ""
        result = Split(cbGOV_inv.Text, "|")
        If UBound(result) > 0 Then
            sWhere = " Select * from tblGOVTax where SName = '" & Replace(result(0), "'", "''") & "'"
            Call Set_Dropdown2(sWhere, "SName", cbGOV_inv, "SName")
            SqlConn = Conn.OpenConnection("")
            sSql = " Select * from tblGOVTax where SName = '" & Replace(result(0), "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSql, "tblGOVTax", SqlConn)
            dt = sSQLrec.Tables("tblGOVTax")
            For Each dr In dt.Rows
                txGov_Inv.Text = dr("FNameTH").ToString
            Next
            Call Conn.CloseConnection(SqlConn)

        End If
    End Sub

    Private Sub cbGOV_inv_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGOV_inv.SelectedValueChanged
        Dim sSql, sWhere As String
        Dim result() As String
        sWhere = ""
        result = Split(cbGOV_inv.Text, "|")
        If UBound(result) > 0 Then
            Try

                ' Unlike the Leave and LostFocus handlers, this lookup sits in a Try. Any error is
                ' discarded after the connection is closed, and txGov_Inv may stay unchanged.
                SqlConn = Conn.OpenConnection("")
                sSql = " Select * from tblGOVTax where SName = '" & Replace(result(0), "'", "''") & "'"
                sSQLrec = Conn.SelectDataset(sSql, "tblGOVTax", SqlConn)
                dt = sSQLrec.Tables("tblGOVTax")
                For Each dr In dt.Rows
                    txGov_Inv.Text = dr("FNameTH").ToString
                Next
                Call Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                Call Conn.CloseConnection(SqlConn)
            End Try
        End If
    End Sub

    Private Sub cbGOV_inv_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGOV_inv.SelectionChangeCommitted
        Dim sSql, sWhere As String
        Dim result() As String
        sWhere = ""
        result = Split(cbGOV_inv.Text, "|")
        If UBound(result) > 0 Then
            Try

                ' This does the same lookup as SelectedValueChanged. It fires when the user
                ' commits a choice from the list, so the name box is updated through both events.
                SqlConn = Conn.OpenConnection("")
                sSql = " Select * from tblGOVTax where SName = '" & Replace(result(0), "'", "''") & "'"
                sSQLrec = Conn.SelectDataset(sSql, "tblGOVTax", SqlConn)
                dt = sSQLrec.Tables("tblGOVTax")
                For Each dr In dt.Rows
                    txGov_Inv.Text = dr("FNameTH").ToString
                Next
                Call Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                Call Conn.CloseConnection(SqlConn)
            End Try
        End If
    End Sub

    Private Sub lstEXDecDetail_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstEXDecDetail.ColumnClick
        ' Each header click flips all checkboxes, driven by the shared field sNCase. A value of 1
        ' clears every item and moves to 2, and 2 checks every item and moves back to 1. Any other
        ' value leaves the items as they are.
        If sNCase = 1 Then
            For m As Integer = 0 To lstEXDecDetail.Items.Count - 1
                lstEXDecDetail.Items(m).Checked = False
            Next
            sNCase = 2
        Else
            If sNCase = 2 Then
                For m As Integer = 0 To lstEXDecDetail.Items.Count - 1
                    lstEXDecDetail.Items(m).Checked = True
                Next
                sNCase = 1
            End If
        End If
    End Sub

    Private Sub cbGov_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.DropDown
        Dim sSql As String
        ' This builds the same "SName | FNameTH" list as cbGOV_inv. The search filter in btn_list
        ' reads the code before "|".
        sSql = " Select SName,SName +' | '+FNameTH as show from tblGOVTax order by SName"
        Call Set_Dropdown(sSql, "tblFac", cbGov, "show", "SName")
    End Sub

    Private Sub cbGov_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbGov.KeyDown
        Call DDLshowlist(cbGov, e)

    End Sub


    Private Sub cbGov_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.Leave
        Dim sSql, sWhere As String
        Dim result() As String
        sWhere = ""
        result = Split(cbGov.Text, "|")
        ' The same split rule applies as for cbGOV_inv. Only text containing "|" leads to a
        ' lookup, and the result fills txGov instead of txGov_Inv.
        If UBound(result) > 0 Then
            sWhere = " Select * from tblGOVTax where SName = '" & Replace(result(0), "'", "''") & "'"
            Call Set_Dropdown2(sWhere, "SName", cbGov, "SName")
            SqlConn = Conn.OpenConnection("")
            sSql = " Select * from tblGOVTax where SName = '" & Replace(result(0), "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSql, "tblGOVTax", SqlConn)
            dt = sSQLrec.Tables("tblGOVTax")
            ' When no row matches, txGov keeps its old text. With several matches, the last row's
            ' name wins.
            For Each dr In dt.Rows
                txGov.Text = dr("FNameTH").ToString
            Next
            Call Conn.CloseConnection(SqlConn)

        End If
    End Sub

    Private Sub cbGov_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.LostFocus
        Dim sSql, sWhere As String
        Dim result() As String
        sWhere = ""
        result = Split(cbGov.Text, "|")

        ' This repeats the Leave lookup. A focus change can raise both Leave and LostFocus, so the
        ' lookup may run twice.
        If UBound(result) > 0 Then
            sWhere = " Select * from tblGOVTax where SName = '" & Replace(result(0), "'", "''") & "'"
            Call Set_Dropdown2(sWhere, "SName", cbGov, "SName")
            SqlConn = Conn.OpenConnection("")
            sSql = " Select * from tblGOVTax where SName = '" & Replace(result(0), "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSql, "tblGOVTax", SqlConn)
            dt = sSQLrec.Tables("tblGOVTax")
            For Each dr In dt.Rows
                txGov.Text = dr("FNameTH").ToString
            Next
            Call Conn.CloseConnection(SqlConn)

        End If
    End Sub

    Private Sub cbGov_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.SelectedValueChanged
        Dim sSql, sWhere As String
        Dim result() As String
        sWhere = ""
        result = Split(cbGov.Text, "|")

        If UBound(result) > 0 Then
            Try

                ' Errors are swallowed after the connection is closed. This is unlike the Leave
                ' and LostFocus handlers, which have no Try.
                SqlConn = Conn.OpenConnection("")
                sSql = " Select * from tblGOVTax where SName = '" & Replace(result(0), "'", "''") & "'"
                sSQLrec = Conn.SelectDataset(sSql, "tblGOVTax", SqlConn)
                dt = sSQLrec.Tables("tblGOVTax")
                For Each dr In dt.Rows
                    txGov.Text = dr("FNameTH").ToString
                Next
                Call Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                Call Conn.CloseConnection(SqlConn)
            End Try
        End If
    End Sub

    Private Sub cbGov_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGov.SelectionChangeCommitted
        Dim sSql, sWhere As String
        Dim result() As String
        sWhere = ""
        result = Split(cbGov.Text, "|")
        If UBound(result) > 0 Then
            Try

                ' This runs when a list choice is committed. The combo text at that point decides
                ' the code that is looked up.
                SqlConn = Conn.OpenConnection("")
                sSql = " Select * from tblGOVTax where SName = '" & Replace(result(0), "'", "''") & "'"
                sSQLrec = Conn.SelectDataset(sSql, "tblGOVTax", SqlConn)
                dt = sSQLrec.Tables("tblGOVTax")
                For Each dr In dt.Rows
                    txGov.Text = dr("FNameTH").ToString
                Next
                Call Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                Call Conn.CloseConnection(SqlConn)
            End Try
        End If
    End Sub

End Class
