' Renumbers items of one reference (sInsRef) across tblResGoodsDetail, tblResGoodsAuthority,
' tblResGoodsProductDetail and tblResGoodsSource, so that the item in sInsItem can take the
' position typed in txItem. Input and output pass through module state: sInsRef and sInsItem come
' in, and sInsItem goes back as the typed position on update or as an empty string on cancel.
' btUpdate_Click opens the shared SqlConn. It runs the concatenated statements through Conn and
' the parameterised ones through UpdateSource on that same connection, then closes it, so
' UpdateSource only works between that open and close.
Imports System.Data.SqlClient

Public Class PopupInsert

#Region " Variable Declaration "
    Dim Conn As New Cls_connection(StrConn) '-- Cls_connection --
    Dim ds As New DataSet
    Dim dt As New DataTable '-- Data Tables --
    Dim dr As DataRow '-- Data Row --
#End Region

#Region " Button OnClick "

#Region " - withdraw Cancel - "
    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        ' Clearing sInsItem gives the caller an empty value instead of a position when the popup
        ' is dismissed.
        sInsItem = ""
        Me.Close()
    End Sub
#End Region

#Region " - Button Update Click - "
    Private Sub btUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUpdate.Click
        Dim sSql As String
        If txItem.Text = "" Then
            MsgBox("กรุณาป้อน แทรกเป็นรายการที่ ก่อนทำการ Update")
        Else
            sSql = ""

            ' The connection goes into the module-level SqlConn because UpdateSource builds its
            ' command on that variable rather than receiving a connection.
            SqlConn = Conn.OpenConnection("")

            ' The moved item is parked at ItemNo 0 in all four tables first. That takes it out of
            ' the shift ranges below, so it is not renumbered together with its neighbours.
            If Trim(sInsItem) <> "" Then
                ' RefNo is quoted with single quotes doubled, while the item number is
                ' concatenated exactly as held in sInsItem.
                sSql = "Update tblResGoodsDetail Set ItemNo = 0 Where RefNo = '" & Replace(Trim(sInsRef), "'", "''") & "' and ItemNo = " & Trim(sInsItem)
                Conn.Update_Insert_Delete_Data(sSql, SqlConn)
                sSql = "Update tblResGoodsAuthority Set ItemNo = 0 Where RefNo = '" & Replace(Trim(sInsRef), "'", "''") & "' and ItemNo = " & Trim(sInsItem)
                Conn.Update_Insert_Delete_Data(sSql, SqlConn)
                sSql = "Update tblResGoodsProductDetail Set ItemNo = 0 Where RefNo = '" & Replace(Trim(sInsRef), "'", "''") & "' and ItemNo = " & Trim(sInsItem)
                Conn.Update_Insert_Delete_Data(sSql, SqlConn)
                UpdateSource("Update tblResGoodsSource Set ItemNo = 0 Where RefNo = @RefNo and ItemNo = @Old")
            End If

            ' Moving up, for example item 5 to 2: items 2 to 4 become 3 to 5, which leaves 2 free.
            ' The same range is shifted in all four tables so their item numbers stay aligned.
            If CInt(sInsItem) > CInt(txItem.Text) Then
                sSql = "Update tblResGoodsDetail Set ItemNo = ItemNo + 1 Where RefNo = '" & Replace(Trim(sInsRef), "'", "''") & "' and ItemNo >= " & CInt(txItem.Text) & " and ItemNo < " & Trim(sInsItem)
                Conn.Update_Insert_Delete_Data(sSql, SqlConn)
                sSql = "Update tblResGoodsAuthority Set ItemNo = ItemNo + 1 Where RefNo = '" & Replace(Trim(sInsRef), "'", "''") & "' and ItemNo >= " & CInt(txItem.Text) & " and ItemNo < " & Trim(sInsItem)
                Conn.Update_Insert_Delete_Data(sSql, SqlConn)
                sSql = "Update tblResGoodsProductDetail Set ItemNo = ItemNo + 1 Where RefNo = '" & Replace(Trim(sInsRef), "'", "''") & "' and ItemNo >= " & CInt(txItem.Text) & " and ItemNo < " & Trim(sInsItem)
                Conn.Update_Insert_Delete_Data(sSql, SqlConn)
                UpdateSource("Update tblResGoodsSource Set ItemNo = ItemNo + 1 Where RefNo = @RefNo and ItemNo >= @New and ItemNo < @Old")
            ElseIf CInt(sInsItem) < CInt(txItem.Text) AndAlso CInt(sInsItem) <> 0 Then
                ' Moving down, for example item 2 to 5, turns items 3 to 5 into 2 to 4, which
                ' leaves 5 free.
                sSql = "Update tblResGoodsDetail Set ItemNo = ItemNo - 1 Where RefNo = '" & Replace(Trim(sInsRef), "'", "''") & "' and ItemNo <= " & CInt(txItem.Text) & " and ItemNo > " & Trim(sInsItem)
                Conn.Update_Insert_Delete_Data(sSql, SqlConn)
                sSql = "Update tblResGoodsAuthority Set ItemNo = ItemNo - 1 Where RefNo = '" & Replace(Trim(sInsRef), "'", "''") & "' and ItemNo <= " & CInt(txItem.Text) & " and ItemNo > " & Trim(sInsItem)
                Conn.Update_Insert_Delete_Data(sSql, SqlConn)
                sSql = "Update tblResGoodsProductDetail Set ItemNo = ItemNo - 1 Where RefNo = '" & Replace(Trim(sInsRef), "'", "''") & "' and ItemNo <= " & CInt(txItem.Text) & " and ItemNo > " & Trim(sInsItem)
                Conn.Update_Insert_Delete_Data(sSql, SqlConn)
                UpdateSource("Update tblResGoodsSource Set ItemNo = ItemNo - 1 Where RefNo = @RefNo and ItemNo <= @New and ItemNo > @Old")
            ElseIf CInt(sInsItem) = 0 Then
                sSql = "Update tblResGoodsDetail Set ItemNo = ItemNo + 1 Where RefNo = '" & Replace(Trim(sInsRef), "'", "''") & "' and ItemNo >= " & CInt(txItem.Text)
                Conn.Update_Insert_Delete_Data(sSql, SqlConn)
                sSql = "Update tblResGoodsAuthority Set ItemNo = ItemNo + 1 Where RefNo = '" & Replace(Trim(sInsRef), "'", "''") & "' and ItemNo >= " & CInt(txItem.Text)
                Conn.Update_Insert_Delete_Data(sSql, SqlConn)
                sSql = "Update tblResGoodsProductDetail Set ItemNo = ItemNo + 1 Where RefNo = '" & Replace(Trim(sInsRef), "'", "''") & "' and ItemNo >= " & CInt(txItem.Text)
                Conn.Update_Insert_Delete_Data(sSql, SqlConn)
                UpdateSource("Update tblResGoodsSource Set ItemNo = ItemNo + 1 Where RefNo = @RefNo and ItemNo >= @New")
            End If

            Conn.CloseConnection(SqlConn)
            ' sInsItem now carries the typed position back to the caller, after the connection has
            ' been closed.
            sInsItem = txItem.Text
            Me.Close()
        End If
    End Sub

    ''' <summary>Moves the item's source rows (tblResGoodsSource) along with the other three tables.</summary>
    Private Sub UpdateSource(ByVal sSql As String)
        ' Using disposes only the command, and the shared SqlConn stays open for the remaining
        ' statements. Each statement receives @RefNo, @Old and @New, whether or not its text uses
        ' them.
        Using cmd As New SqlCommand(sSql, SqlConn)
            cmd.Parameters.AddWithValue("@RefNo", Trim(sInsRef))
            cmd.Parameters.AddWithValue("@Old", CInt(sInsItem))
            cmd.Parameters.AddWithValue("@New", CInt(txItem.Text))
            cmd.ExecuteNonQuery()
        End Using
    End Sub
#End Region
#End Region

#Region " Forms Load "
    Private Sub PopupInsert_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clearing the box means the update check on empty input applies to each new showing of
        ' the form.
        txItem.Text = ""
    End Sub
#End Region
End Class
