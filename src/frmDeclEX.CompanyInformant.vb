' Fills the company and informant fields of the declaration form from the database. Choosing a
' company code loads that customer's tax number, name, branch and personal ID, then uses the tax
' number to find the active configuration's sender ID. Clearing the code clears those fields.
' Informant names come from tblPersonal, and Enter, Tab or a committed selection looks up the
' matching PersonalID. The handlers reuse the shared SqlConn, strsql, sSQLrec and dt variables,
' opening and closing the connection within each lookup.
Partial Public Class frmDeclEX
    Inherits System.Windows.Forms.Form

#Region "Company"
    Private Sub txComTax_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txComTax.LostFocus
        If txComTax.Text <> "" Then
            Try
                If IsDBNull(txComTax.SelectedValue) = True Or txComTax.SelectedValue.ToString = Nothing Then
                Else
                    ' The typed text is used as the customer code. Single quotes are doubled so
                    ' the value stays inside the SQL literal, e.g. O'Neil becomes O''Neil.
                    Dim Str As String = ""
                    Str = " Select Company_tax_no from tblCustomer where CustomerCode = '" & Replace(txComTax.Text, "'", "''") & "'"
                    Set_Dropdown2(Str, "tblCustomer", txComTax, "Company_tax_no")
                End If
            Catch ex As Exception
            End Try
        Else
            ' An empty code clears all four company fields so they never show a previously chosen
            ' customer.
            txComTax.Text = ""
            txComName.Text = ""
            txComBranch.Text = ""
            txAttorneyIDCard.Text = ""
        End If
    End Sub
    Private Sub txComTax_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txComTax.SelectedValueChanged, txComTax.SelectionChangeCommitted
        Dim Str As String = ""
        Dim ds As New DataSet
        Dim dtCustomer As New DataTable
        If txComTax.Text <> "" Then
            ' OrElse stops at the first true test, so a Nothing SelectedValue never reaches
            ' ToString.
            If txComTax.SelectedValue Is Nothing OrElse IsDBNull(txComTax.SelectedValue) = True OrElse txComTax.SelectedValue.ToString = Nothing Then
            Else
                Str = " Select *  from tblCustomer Where CustomerCode = '" & Replace(txComTax.Text, "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(Str, "Type", SqlConn)
                dtCustomer = ds.Tables("Type")
                ' Each matching row overwrites the fields, so with duplicate codes the last row
                ' wins; with no match the fields keep their old values.
                For Each dr In dtCustomer.Rows
                    ' txComTax.Text now holds the tax number, and the tblConfig query below reads
                    ' it, so it filters on tax number rather than customer code.
                    txComTax.Text = dr("Company_tax_no").ToString
                    txComName.Text = dr("CustomerName").ToString
                    txComBranch.Text = dr("Company_branch").ToString
                    txAttorneyIDCard.Text = dr("PersonalID").ToString
                    Dim strVariable As String = "select * from tblConfig where active = 1 and TaxNo = '" & Replace(txComTax.Text, "'", "''") & "'"
                    Dim Str8 As String = ""
                    sSQLrec = Conn.SelectDataset(strVariable, "tblConfig", SqlConn)
                    dt = sSQLrec.Tables("tblConfig")
                    ' Only active config rows are read and the last one's XMLUserID wins; if none
                    ' match, the sender ID is left unchanged.
                    For Each dr8 As Object In dt.Rows
                        txSenderRegistrationID.Text = dr8("XMLUserID").ToString
                    Next
                Next
                ' Both queries share this connection, so it is closed only after the nested config
                ' lookup.
                Conn.CloseConnection(SqlConn)
            End If
        End If
    End Sub
#End Region
#Region "Inform"
    Private Sub txInformName_DropDown(ByVal sender As Object, ByVal e As EventArgs) Handles txInformName.DropDown
        Dim Str As String = " Select PersonalID,PersonalName from tblPersonal"
        Set_Dropdown(Str, "tblPersonal", txInformName, "PersonalName", "PersonalName")
    End Sub

    Private Sub txInformName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txInformName.KeyDown
        DDLshowlist(txInformName, e)
        ' Key codes 13 and 9 are Enter and Tab, so the ID is resolved as the user confirms or
        ' leaves the name.
        If e.KeyCode = 13 Or e.KeyCode = 9 Then
            SqlConn = Conn.OpenConnection("")
            strsql = " Select PersonalID,PersonalName from tblPersonal Where PersonalName = '" & Replace(txInformName.Text, "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(strsql, "tblPersonal", SqlConn)
            dt = sSQLrec.Tables("tblPersonal")

            ' If no person has this exact name, txInformId keeps its previous value; with
            ' duplicate names the last row's ID is used.
            For Each dr In dt.Rows
                txInformId.Text = dr("PersonalID").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub
    Private Sub txInformName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txInformName.KeyUp

        If Keys.Enter = e.KeyCode Then
            ' Enter is turned into a Tab so focus moves to the next control, and Handled stops
            ' further processing of the key.
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub

    Private Sub txInformName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txInformName.Leave
        ' Text made only of spaces is reset to empty.
        If Trim(txInformName.Text) = "" Then txInformName.Text = ""
    End Sub

    Private Sub txInformName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txInformName.LostFocus
        If Trim(txInformName.Text) = "" Then txInformName.Text = ""

    End Sub

    ''' <summary>
    ''' Repeats the KeyDown name lookup so the ID also follows selections made from the list.
    ''' </summary>
    Private Sub txInformName_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txInformName.SelectedValueChanged
        SqlConn = Conn.OpenConnection("")
        strsql = " Select PersonalID,PersonalName from tblPersonal Where PersonalName = '" & Replace(txInformName.Text, "'", "''") & "'"
        sSQLrec = Conn.SelectDataset(strsql, "tblPersonal", SqlConn)
        dt = sSQLrec.Tables("tblPersonal")

        For Each dr In dt.Rows
            txInformId.Text = dr("PersonalID").ToString
        Next
        Conn.CloseConnection(SqlConn)
    End Sub

    ''' <summary>
    ''' Same lookup for a selection the user commits from the list.
    ''' </summary>
    Private Sub txInformName_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles txInformName.SelectionChangeCommitted
        SqlConn = Conn.OpenConnection("")
        strsql = " Select PersonalID,PersonalName from tblPersonal Where PersonalName = '" & Replace(txInformName.Text, "'", "''") & "'"
        sSQLrec = Conn.SelectDataset(strsql, "tblPersonal", SqlConn)
        dt = sSQLrec.Tables("tblPersonal")
        For Each dr In dt.Rows
            txInformId.Text = dr("PersonalID").ToString
        Next
        Conn.CloseConnection(SqlConn)
    End Sub
#End Region
End Class
