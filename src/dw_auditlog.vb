' Reads today's audit log, turns each new colon-separated entry that names an active carrier code
' into a row of ls_transaction, and updates the transaction tables to match that entry's outcome.
' Loading the form calls read_Audilog with c_lineAudilog, and read_Audilog leaves c_lineAudilog at
' the count of lines it has read, so each load handles only lines added since the previous pass. A
' failed action other than a receive puts its reference back to unsent, while a successful send
' marks its tblTrans_Cnt rows as sent. The OK button replaces all child windows with a new
' mainscreen.
Imports System.IO
Imports System.IO.File
Imports System.IO.StreamReader
Imports System.IO.StreamWriter
Public Class dw_auditlog
    ''' <summary>
    ''' Conn runs the queries on SqlConn and also opens and closes SqlConn around each batch of
    ''' updates.
    ''' </summary>
    Private Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' ds, dt and dr are refilled for every processed log line; the Send File branch declares its
    ''' own ds and dt, which hide these.
    ''' </summary>
    Private ds As New DataSet
    Private dt As DataTable
    Private dr As DataRow

    Private AnyData() As String
    Private StrSqlControl As String = ""
    Private wItem As ListViewItem

    ''' <summary>
    ''' The line argument is how many lines are already handled; it counts from the top of the file,
    ''' and lines up to and including it are read but skipped.
    ''' </summary>
    Private Function read_Audilog(ByVal line As Integer)
        Dim line_Aud As Integer = 0
        Dim idx As Integer
        Dim Str As String
        Dim strAull() As String

        Dim actionName As String = ""
        Dim referenNo As String

        Dim tmpFileLogName As String = ""
        Dim tmpStManual As String
        Dim botCode As String = ""
        Dim stdate, msg, transTime As String
        Dim intfile As Short
        Try
            ' The name is the folder path, today's date as yyyyMMdd and .log, so only the current
            ' day's file is read; if it is missing, nothing runs and c_lineAudilog is unchanged.
            tmpFileLogName = pathaudilog & Today.ToString("yyyyMMdd") & ".log"
            If System.IO.File.Exists(tmpFileLogName) Then
                ' FreeFile gives an unused file number, which FileOpen, EOF, LineInput and
                ' FileClose all share.
                intfile = FreeFile()
                FileOpen(intfile, tmpFileLogName, OpenMode.Input, OpenAccess.Read)
                While Not EOF(intfile)
                    line_Aud = line_Aud + 1
                    Str = LineInput(intfile)
                    ' The next opening reads on from the line after this one.
                    c_lineAudilog = line_Aud
                    ' A line with fewer than five fields, such as a blank one, is skipped.
                    If line_Aud > line And UBound(Split(Str, ":")) >= 4 Then
                        Dim strrunning As String = "Select * from tblConfig where active = '1' "
                        ' tblConfig is queried again for each processed line, so carrier changes
                        ' take effect from the next line on.
                        ds = Conn.SelectDataset(strrunning, "tblRunning", SqlConn)
                        dt = ds.Tables("tblRunning")
                        ' The first active config row whose carrier code is in the message
                        ' decides the entry.
                        For Each dr In dt.Rows
                            botCode = dr("CarrierCode").ToString
                            ' The time itself holds colons, so fields 0-2 rebuild it, field 3 is
                            ' the message and field 4 the status.
                            strAull = Split(Str, ":")
                            stdate = strAull(0) & ":" & strAull(1) & ":" & strAull(2)
                            transTime = strAull(4)
                            msg = strAull(3)
                            ' With code ABC and message "SendFile ABC_01 ABC1234567890", the code
                            ' is found at 10 and the 13 characters taken are "ABC_01 ABC123".
                            idx = InStr(1, msg, botCode)
                            If idx > 0 Then
                                referenNo = Mid(msg, idx, 13)
                                ' A code followed by an underscore is not a reference; the search
                                ' restarts five characters on and in the example finds ABC at 17,
                                ' giving ABC1234567890.
                                If InStr(1, referenNo, botCode & "_") > 0 Then
                                    idx = InStr(idx + 5, msg, botCode)
                                    referenNo = Mid(msg, idx, 13)
                                End If

                            Else
                                referenNo = ""
                            End If

                            ' Keywords are checked in this order, so a message with both "Sign
                            ' file" and "Compress" counts as Sign file, and one with no keyword
                            ' counts as Receive File.
                            If InStr(1, msg, "Sign file") > 0 Then
                                actionName = "Sign file"
                            ElseIf InStr(1, msg, "Compress") > 0 Then
                                actionName = "Compress"
                            ElseIf InStr(1, msg, "SendFile") > 0 Then
                                actionName = "Send File"
                            ElseIf InStr(1, msg, "move file") > 0 Then
                                actionName = "Move File"
                            Else
                                actionName = "Receive File"
                            End If
                            ' Leaving at the first match keeps that row's reference and action;
                            ' without it, a later row with no match would reset referenNo to
                            ' empty.
                            If referenNo <> "" Then Exit For
                        Next
                        If referenNo <> "" Then
                            ' The list columns are an empty first cell, action, reference, time,
                            ' status and message.
                            AnyData = New String() {"", actionName, referenNo, stdate, transTime, msg}
                            wItem = New ListViewItem(AnyData)
                            ls_transaction.Items.Add(wItem)
                            Dim lineNo As Integer = 0
                            Dim dsHouse As New DataSet
                            Dim dtHouse As New DataTable
                            Dim ResponseCode As String = ""
                            ' Doubling single quotes keeps the reference intact inside the quoted
                            ' literals of the concatenated statements below.
                            Dim sqlRefNo As String = Microsoft.VisualBasic.Strings.Replace(referenNo, "'", "''")
                            ' Only the status "Failed", after spaces are trimmed, takes the
                            ' failure path; any other status counts as success.
                            If Trim(transTime) = "Failed" Then
                                ' A failed receive changes no table.
                                If actionName = "Receive File" Then
                                Else
                                    ' The reference returns to unsent: control and detail rows go
                                    ' back to status N with no send date, and its sent responses
                                    ' and unsent count rows are deleted.
                                    SqlConn = Conn.OpenConnection("")
                                    Dim strTemp As String = ""
                                    Dim StrSqlTR2 As String = "Update tblResGoodsControl set Status = 'N',SendDate = null Where RefNo = '" & sqlRefNo & "'"
                                    Conn.Update_Insert_Delete_Data(StrSqlTR2, SqlConn)

                                    Dim StrSqlTR3 As String = "Update tblResGoodsDetail set status = 'N' Where RefNo = '" & sqlRefNo & "'"
                                    Conn.Update_Insert_Delete_Data(StrSqlTR3, SqlConn)

                                    Dim strsql_Response As String = "delete from tblResponse Where status = 'S' and RefNo = '" & sqlRefNo & "' "
                                    Conn.Update_Insert_Delete_Data(strsql_Response, SqlConn)

                                    Dim strsql_trans_cnt As String = "delete from tblTrans_Cnt Where SendFlg = '0' and RefNo = '" & sqlRefNo & "' "
                                    Conn.Update_Insert_Delete_Data(strsql_trans_cnt, SqlConn)
                                    Conn.CloseConnection(SqlConn)
                                End If
                            Else
                                ' Successful actions other than Send File are only listed.
                                If actionName = "Send File" Then
                                    SqlConn = Conn.OpenConnection("")
                                    Dim tmpRate As String = ""
                                    Dim tmpvoypno As String = ""
                                    Dim TMPregisno As String = ""
                                    Dim TmpGovCode As String = ""
                                    Dim Strsql As String = ""
                                    Dim ds As New DataSet
                                    Dim dt As New DataTable

                                    Strsql = "Select * from tblOwnerFreeZone"
                                    ds = Conn.SelectDataset(Strsql, "tblOwnerFreeZone", SqlConn)
                                    dt = ds.Tables("tblOwnerFreeZone")
                                    For Each drRow As Object In dt.Rows
                                        tmpRate = drRow("RATE").ToString
                                    Next

                                    Strsql = "Select * from tblResGoodsControl Where RefNo = '" & sqlRefNo & "'"
                                    ds = Conn.SelectDataset(Strsql, "tblResGoodsControl", SqlConn)
                                    dt = ds.Tables("tblResGoodsControl")
                                    For Each drRow As Object In dt.Rows
                                        tmpvoypno = drRow("INVNO").ToString
                                        TMPregisno = drRow("CompanyTaxNo").ToString
                                        TmpGovCode = drRow("GOVCODE").ToString
                                    Next

                                    Dim strsq As String = ""

                                    ' The raw reference is passed as a parameter here, so the
                                    ' escaped copy is not needed.
                                    strsq = "Update tblTrans_Cnt Set SendFlg = '1' Where RefNo = @RefNo"
                                    Dim cmdSent As New SqlClient.SqlCommand(strsq, SqlConn)
                                    cmdSent.Parameters.AddWithValue("@RefNo", referenNo)
                                    cmdSent.ExecuteNonQuery()
                                    Conn.CloseConnection(SqlConn)
                                End If
                            End If


                        End If

                    End If
                End While
                FileClose(intfile)
            Else
            End If
        Catch ex As Exception
            ' c_lineAudilog was set before the failing line was processed, so the next pass starts
            ' after that line and does not retry it.
            MsgBox(ex.ToString)
            FileClose(intfile)
        End Try
    End Function

    Private Sub dw_auditlog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Passing the stored line count makes repeated loads continue where the last one stopped.
        Call read_Audilog(c_lineAudilog)
    End Sub

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        Dim frm As New mainscreen
        Try
            ' Child windows are closed first, so the new main screen is the only child left.
            MainMenu.CloseAllChildForm()
            frm.MdiParent = MainMenu
            frm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
