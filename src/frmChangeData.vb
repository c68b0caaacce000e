' Lists the activity-log history for one reference number, read when the form loads. The load
' handler opens a connection, selects every tblActivityLog row whose REFNO equals sReferenceNo
' ordered by ID, closes the connection, then adds one list-view row per record.
Imports System.Data.SqlClient

Public Class frmChangeData
    Dim GenXML As Cls_XMLTemplate = New Cls_XMLTemplate
    Dim Conn As Cls_connection = New Cls_connection(StrConn)
    Dim sSQLrec As DataSet = New DataSet
    Dim sSQLGrid As DataSet = New DataSet
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim ds As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim AnyData As String()
    Dim StrSql As String = ""
    Dim wItem As ListViewItem
    Dim sqlconnEX As SqlConnection
    Dim sqlconnddl As SqlConnection

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    Private Sub frmChangeData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SqlConn = Conn.OpenConnection("")
        ' Doubling each single quote keeps a quote in the reference from ending the SQL string
        ' literal, so O'Brien becomes O''Brien.
        StrSql = "Select * From tblActivityLog where REFNO = '" & Replace(sReferenceNo, "'", "''") & "' order  by ID"
        sSQLrec = Conn.SelectDataset(StrSql, "tblActivityLog", SqlConn)
        dt = sSQLrec.Tables("tblActivityLog")
        ' A DataSet keeps its rows after the connection closes, so the loop below reads them
        ' without a live connection.
        Conn.CloseConnection(SqlConn)

        Dim descriptnew As String = ""
        Dim descriptold As String = ""
        Dim action As String = ""
        Dim date_time As String = ""
        Dim loginname As String = ""

        lsData.Items.Clear()
        For Each dr In dt.Rows
            descriptnew = dr("DESCRIPT").ToString()
            descriptold = dr("ITEM").ToString()
            loginname = dr("USERNAME").ToString()
            ' A null LSTUpdate is listed with an empty date-time, since CDate cannot convert it.
            date_time = If(IsDBNull(dr("LSTUpdate")), "", CDate(dr("LSTUpdate").ToString()).ToString("dd/MM/yyyy HH:mm:ss"))
            ' The first column stays blank; the rest hold the new description, old item, formatted
            ' time and user name.
            AnyData = {"", descriptnew, descriptold, date_time, loginname}
            wItem = New ListViewItem(AnyData)
            lsData.Items.Add(wItem)
        Next

    End Sub

End Class
