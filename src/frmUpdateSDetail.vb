' Lists the goods-detail rows for the current reference number that have no product-detail record
' yet, lets the user tick rows, and inserts a default product-detail record for each ticked row.
' On load the form shows the shared reference number, fills the list through SetGrid and ticks
' every row. The update button inserts the ticked rows, writes one activity-log entry, then runs
' SetGrid again so inserted rows drop out of the list. Each database step opens the shared SqlConn
' through Conn and closes it again when done.
Imports System.Data.SqlClient

Public Class frmUpdateSDetail

    ''' <summary>
    ''' Every query here gets SqlConn from Conn.OpenConnection("") and hands it back to
    ''' Conn.CloseConnection.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Each query reassigns this, so it holds only the most recent result set.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    ''' <summary>
    ''' Column order for each list row is a blank check column, ItemNo, ProductID, Qty, QtyUnit,
    ''' NetWt, NetWtUnit, InvDate. btUpdate_Click reads SubItems 1 to 7 by these same positions.
    ''' </summary>
    Dim AnyData As String()
    Dim wItem As ListViewItem

    Dim sCaseSelect As String = ""
    Dim sStr As String = ""

    ''' <summary>
    ''' Keys.ShiftKey (16) is below Keys.Space (32), so it needs its own branch to avoid closing the
    ''' list. Enter (13) or Escape (27) closes the list, and a letter such as A (65) opens it.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As System.Windows.Forms.ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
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
    ''' Binds the whole queried table to the combo. If the query fails, the connection is closed and
    ''' the combo keeps its old binding.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, _
                                  ByVal cb_name As System.Windows.Forms.ComboBox, _
                                  ByVal display_name As String, _
                                  ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 300
            End With
            Call Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Call Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Each row overwrites Text, so only the last row's value remains. An empty result leaves Text
    ''' unchanged.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, _
                                      ByVal cb_name As System.Windows.Forms.ComboBox, _
                                      ByVal display_name As String)

        Try
            Dim Table As New DataTable

            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)

            Table = sSQLrec.Tables(table_name)

            For Each rs As DataRow In Table.Rows
                cb_name.Text = rs.Item(display_name).ToString
            Next

            With cb_name
                .ValueMember = display_name
            End With
            Call Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Call Conn.CloseConnection(SqlConn)
        End Try

    End Function

    ''' <summary>
    ''' Like Set_Dropdown2, the combo and text box end up holding the last row's values.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, _
                                     ByVal cb_name As System.Windows.Forms.ComboBox, _
                                     ByVal display_name As String, _
                                     ByVal txt_name As System.Windows.Forms.TextBox, _
                                     ByVal value_name As String)
        Try
            Dim Table As New DataTable

            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)

            Table = sSQLrec.Tables(table_name)

            For Each rs As DataRow In Table.Rows
                cb_name.Text = rs.Item(display_name).ToString
                txt_name.Text = rs.Item(value_name).ToString
            Next
            Call Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Call Conn.CloseConnection(SqlConn)
        End Try
    End Function

    Private Sub frmUpdateBL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txRefNo.Text = sReferenceNo
        Call SetGrid()
        ' Rows start ticked, so pressing update with no changes inserts every listed item.
        For i As Integer = 0 To lsUpdate.Items.Count - 1
            lsUpdate.Items(i).Checked = True
        Next
    End Sub

    Private Sub SetGrid()
        Dim ItemNo As String = ""
        Dim ProductID As String = ""
        Dim Qty As String = ""
        Dim QtyUnt As String = ""
        Dim Nwt As String = ""
        Dim Nwtunt As String = ""
        Dim invdate As String = ""

        ' Single quotes in the reference number are doubled so they stay inside the SQL string
        ' literal.
        sStr = "Select * from tblResGoodsDetail where RefNo = '" & Replace(sReferenceNo, "'", "''") & "'"
        SqlConn = Conn.OpenConnection("")
        ' Finally closes the connection even if the select or a count fails. The open call sits
        ' before the Try.
        Try

        sSQLrec = Conn.SelectDataset(sStr, "t", SqlConn)
        dt = sSQLrec.Tables("t")

        ' The list is cleared first, so the refresh after an update does not duplicate rows.
        lsUpdate.Items.Clear()
        For Each dr In dt.Rows
            ItemNo = dr("ItemNo").ToString
            ProductID = dr("ProductID").ToString
            Qty = dr("Qty").ToString
            QtyUnt = dr("QtyUnit").ToString
            Nwt = dr("NetWt").ToString
            Nwtunt = dr("NetWtUnit").ToString
            ' Dates are kept as eight-digit year-month-day text in the hidden column for the
            ' insert. An empty InvDate leaves the column empty.
            invdate = If(dr("InvDate").ToString.Trim = "", "", CDate(dr("InvDate").ToString).ToString("yyyyMMdd"))

            ' The count runs on the same open connection, once per goods row. Only items with zero
            ' product-detail rows are listed.
            Dim rowcnt As Integer = 0
            Using cmdCnt As New SqlCommand("Select Count(*) From tblResGoodsProductDetail Where RefNo = @RefNo and ItemNo = @ItemNo", SqlConn)
                ' A Nothing reference number is sent as an empty string.
                cmdCnt.Parameters.AddWithValue("@RefNo", If(sReferenceNo, ""))
                cmdCnt.Parameters.AddWithValue("@ItemNo", ItemNo)
                rowcnt = CInt(cmdCnt.ExecuteScalar())
            End Using

            If rowcnt = 0 Then
                AnyData = New String() {"", ItemNo, ProductID, Qty, QtyUnt, Nwt, Nwtunt, invdate}
                wItem = New ListViewItem(AnyData)
                lsUpdate.Items.Add(wItem)
            End If

        Next
        Finally
        Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub btUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUpdate.Click
        ' With an empty list, nothing is inserted or logged and the grid is only refreshed.
        If lsUpdate.Items.Count > 0 Then
            Dim cnt As Integer = 0
            Dim Desc As String
            For i As Integer = 0 To lsUpdate.Items.Count - 1
                Dim sqlStr As String = ""
                Dim ItemNo As String = ""
                Dim ProductID As String = ""
                Dim NetWtUnit As String = ""
                Dim NetWt As String = ""
                Dim Qty As String = ""
                Dim QtyUnt As String = ""
                Dim invdate As String = ""
                Dim ExpDate As String = ""

                ' Only ticked rows are inserted, and cnt counts them for the log text.
                If lsUpdate.Items(i).Checked = True Then
                    cnt = cnt + 1
                    ItemNo = lsUpdate.Items(i).SubItems(1).Text
                    ProductID = lsUpdate.Items(i).SubItems(2).Text
                    Qty = lsUpdate.Items(i).SubItems(3).Text
                    QtyUnt = lsUpdate.Items(i).SubItems(4).Text
                    NetWt = lsUpdate.Items(i).SubItems(5).Text
                    NetWtUnit = lsUpdate.Items(i).SubItems(6).Text
                    ' This is either eight-digit yyyyMMdd text or empty, as SetGrid wrote it.
                    invdate = lsUpdate.Items(i).SubItems(7).Text

                    ' A connection is opened and closed for each inserted row.
                    SqlConn = Conn.OpenConnection("")

                    sqlStr = "Insert INTO tblResGoodsProductDetail(" & _
                                "RefNo,ItemNo,LotNo,ManufactureDate,ExpiryDate,Measurement,MeasurementUnit,Qty,QtyUnit,seqSort,NoLot" & _
                                ") "

                    ' LotNo 'N/A', ExpiryDate '99991231', seqSort 1 and NoLot 'Y' are fixed.
                    ' ManufactureDate takes the invoice date.
                    sqlStr = sqlStr & "Values(@RefNo,@ItemNo,'N/A',@InvDate,'99991231',@Measurement,@MeasurementUnit,@Qty,@QtyUnit,1,'Y')"

                    Using cmdIns As New SqlCommand(sqlStr, SqlConn)
                        cmdIns.Parameters.AddWithValue("@RefNo", If(sReferenceNo, ""))
                        cmdIns.Parameters.AddWithValue("@ItemNo", ItemNo)
                        cmdIns.Parameters.AddWithValue("@InvDate", invdate)
                        cmdIns.Parameters.AddWithValue("@Measurement", NetWt)
                        cmdIns.Parameters.AddWithValue("@MeasurementUnit", NetWtUnit)
                        cmdIns.Parameters.AddWithValue("@Qty", Qty)
                        cmdIns.Parameters.AddWithValue("@QtyUnit", QtyUnt)
                        cmdIns.ExecuteNonQuery()
                    End Using

                    Call Conn.CloseConnection(SqlConn)
                End If
            Next
            ' With three ticked rows, this gives "Auto Insert Product Detail Success : 3 Record".
            Desc = "Auto Insert Product Detail Success : " & cnt.ToString & " Record"

            Dim sqlLog As String = "Insert Into tblActivityLog(REFNO, INDICATOR, ITEM, DESCRIPT, USERNAME, LSTUpdate) "
            ' Desc is fixed text plus a number, so it holds no quote. The reference comes from
            ' txRefNo, which the load handler filled from sReferenceNo.
            sqlLog = sqlLog & "values('" & Replace(txRefNo.Text, "'", "''") & "','UPD','Muti','" & Desc & "','" & Replace(sUserName, "'", "''") & "',getdate())"
            SqlConn = Conn.OpenConnection("")
            ' A failed log insert is swallowed, so the success message still appears.
            Try
                Call Conn.Update_Insert_Delete_Data(sqlLog, SqlConn)
            Catch ex As Exception

            End Try
            Call Conn.CloseConnection(SqlConn)

            MsgBox("Update Successful")
        End If
        ' Runs in every case. Items just inserted now count above zero and disappear from the
        ' list.
        Call SetGrid()


    End Sub

    ''' <summary>
    ''' Ticks every listed row.
    ''' </summary>
    Private Sub btAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAll.Click
        For i As Integer = 0 To lsUpdate.Items.Count - 1
            lsUpdate.Items(i).Checked = True
        Next
    End Sub

    ''' <summary>
    ''' Unticks every listed row, so an update then inserts nothing.
    ''' </summary>
    Private Sub btDeall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDeall.Click
        For i As Integer = 0 To lsUpdate.Items.Count - 1
            lsUpdate.Items(i).Checked = False
        Next
    End Sub
End Class
