' Edits one company and broker settings record kept in tblOwnerFreeZone. On load, the form copies
' the table's values into its text boxes. On save, it escapes the text, checks the rate, and
' either updates the existing rows or inserts a new row, depending on whether the table already
' holds any. Each database step goes through the shared Conn helper and the SqlConn connection,
' which each handler closes when it is done.
Imports System.Data.SqlClient

Public Class Companyconfig
    Dim Conn As New Cls_connection(StrConn)
    Dim sSQLrec As New DataSet
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    ''' <summary>
    ''' SelectData is used here as a row count, so the dataset is only fetched when the table has
    ''' rows; an empty table leaves the boxes unchanged.
    ''' </summary>
    Private Sub Set_DataList()
        SqlConn = Conn.OpenConnection("")
        Dim rs As Integer
        Dim sSQL As String
        sSQL = " Select * from tblOwnerFreeZone"
        rs = Conn.SelectData(sSQL, "tblOwnerFreeZone", SqlConn)
        If rs > 0 Then
            sSQLrec = Conn.SelectDataset(sSQL, "tblOwnerFreeZone", SqlConn)
            dt = sSQLrec.Tables("tblOwnerFreeZone")
            ' Every row writes to the same boxes, so with several rows the form shows the last row
            ' returned.
            For Each dr In dt.Rows
                txt_taxno.Text = dr.Item("Com_Tax_No").ToString
                txt_branch.Text = dr.Item("Com_Branch").ToString
                txt_Intax.Text = dr.Item("Tax_Incentive_ID").ToString
                txt_comname.Text = dr.Item("Com_name").ToString
                txt_userid.Text = dr.Item("User_Id").ToString
                txt_brokerno.Text = dr.Item("Broker_Tax_No").ToString
                txt_brokerbranch.Text = dr.Item("Broker_Branch").ToString
                txRate.Text = dr.Item("RATE").ToString
            Next
        End If
        Conn.CloseConnection(SqlConn)
    End Sub
    Private Sub Companyconfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Set_DataList()
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click
        Dim sSQL As String
        Dim chkFlag As Boolean
        Dim rs As Integer
        Dim sTaxNo As String = ""
        Dim Stax_Branch As String = ""
        Dim sTax_Intax As String = ""
        Dim sBel_Name As String = ""
        Dim sXML_UserID As String = ""
        Dim sBro_Taxno As String = ""
        Dim sBroker_Branc As String = ""
        Dim sRate As String = ""
        Dim dRate As Decimal
        ' Each single quote is doubled so the text can sit inside the single-quoted SQL literals
        ' built below; for example, O'Neil becomes O''Neil.
        sTaxNo = Replace(txt_taxno.Text, "'", "''")
        Stax_Branch = Replace(txt_branch.Text, "'", "''")
        sTax_Intax = Replace(txt_Intax.Text, "'", "''")
        sBel_Name = Replace(txt_comname.Text, "'", "''")
        sXML_UserID = Replace(txt_userid.Text, "'", "''")
        sBro_Taxno = Replace(txt_brokerno.Text, "'", "''")
        sBroker_Branc = Replace(txt_brokerbranch.Text, "'", "''")
        sRate = txRate.Text
        ' An empty rate is stored as zero instead of being rejected.
        If sRate = "" Then sRate = "0"
        ' The invariant culture with NumberStyles.Number accepts "1,234.50" as 1234.50; a rate
        ' that cannot be parsed shows the failure message and exits before any database work.
        If Not Decimal.TryParse(sRate, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, dRate) Then
            MessageBox.Show("Update Data Company Failed", "Restricted Goods Permit")
            Exit Sub
        End If
        ' Formatting with the invariant culture gives a plain dot-decimal number, such as 1234.50,
        ' which goes into the SQL unquoted.
        sRate = dRate.ToString(System.Globalization.CultureInfo.InvariantCulture)
        sSQL = "select * from tblOwnerFreeZone "
        ' Whether any row already exists decides between UPDATE and INSERT.
        rs = Conn.SelectData(sSQL, "tblOwnerFreeZone", SqlConn)
        If rs > 0 Then
            ' With no WHERE clause, this statement sets every row in the table, and UpdateDate
            ' takes the server time from getdate().
            sSQL = "Update tblOwnerFreeZone set " &
                    "Com_Tax_No = '" & sTaxNo & "' ," &
                    "Com_Branch = '" & Stax_Branch & "' ," &
                    "Com_name = '" & sBel_Name & "' ," &
                    "Tax_Incentive_ID = '" & sTax_Intax & "' ," &
                    "User_Id = '" & sXML_UserID & "' ," &
                    "Broker_Tax_No = '" & sBro_Taxno & "'," &
                    "Broker_Branch = '" & sBroker_Branc & "'," &
                    "UpdateDate = getdate(), " &
                    "RATE = " & sRate
        Else
            sSQL = "Insert INTO tblOwnerFreeZone(Com_Tax_No,Com_Branch,Com_name,Tax_Incentive_ID,User_Id,Broker_Tax_No,Broker_Branch,UpdateDate,RATE)" &
                        "Values('" & sTaxNo & "','" & Stax_Branch & "','" & sBel_Name & "','" & sTax_Intax & "','" & sXML_UserID & "','" & sBro_Taxno & "','" & sBroker_Branc & "',getdate()," & sRate & ")"
        End If
        SqlConn = Conn.OpenConnection("")
        ' The Boolean returned by Conn picks the message shown, and the connection is closed
        ' afterwards in either case.
        chkFlag = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
        If chkFlag = True Then
            MessageBox.Show("Update Data Company Successful", "Restricted Goods Permit")
        Else
            MessageBox.Show("Update Data Company Failed", "Restricted Goods Permit")
        End If
        Conn.CloseConnection(SqlConn)
    End Sub
End Class
