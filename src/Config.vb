' A Windows form that edits rows of tblconfig, each a profile keyed by tax number, branch and
' attorney ID card that holds an XML user ID, carrier code, running number and several folder
' paths. On load it builds the list view columns, and Set_DataGrid fills the fields from the first
' row and lists every row. Clicking a list row reloads the fields by its hidden ID. Save and
' Delete find rows by TaxNo, Branch and AttorIDCard. Combo boxes fill from tblCustomer and
' tblPersonal when opened, and a chosen name is mapped back to an ID text box. Handlers put their
' connection in the shared modGParam.SqlConn and reuse the fields sSQLrec, dt and dr, so none of
' these keep a value from one event to the next.
Imports System.Data.SqlClient
Public Class Config

    ''' <summary>
    ''' Every query on this form goes through this helper, which is built from the global connection
    ''' string.
    ''' </summary>
    Dim Conn As Cls_connection = New Cls_connection(modGParam.StrConn)
    ''' <summary>
    ''' Scratch result set shared by most handlers, and replaced by each query that assigns it.
    ''' </summary>
    Dim sSQLrec As DataSet = New DataSet()
    Dim cSQLrec As DataSet = New DataSet()
    Dim sSQLda As SqlDataAdapter = New SqlDataAdapter()
    Dim changes As DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    ''' <summary>
    ''' Holds the seven cell texts for one list row, in the same order as the columns added in
    ''' HeadAllTab.
    ''' </summary>
    Dim AnyData() As String
    Dim wItem As ListViewItem

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal. For example,
    ''' it's becomes it''s. Every user value put into a quoted literal on this form goes through
    ''' here first.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Opens the drop-down once a printable key is typed and closes it on control keys below 32,
    ''' such as Back (8), Tab (9), Return (13) and Escape (27). ShiftKey is 16, so without the first
    ''' branch, pressing Shift for a capital would close the list.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)

        With cbo
            If e.KeyCode = Keys.ShiftKey Then ' Shift, held for a capital, leaves the list as it is
            ElseIf e.KeyCode < 32 Then
                .DroppedDown = False
            Else
                If Not .DroppedDown Then .DroppedDown = True
            End If
        End With

    End Function

    ''' <summary>
    ''' Runs str_sql with strWhere appended and returns the Show column of the first row, or an
    ''' empty string when no row comes back. The query must therefore return a column named or
    ''' aliased Show.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim str As String = ""
        Dim strsql As String = ""

        strsql = str_sql & strWhere
        modGParam.SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(strsql, table_name, modGParam.SqlConn)

        dt = sSQLrec.Tables(table_name)
        If dt.Rows.Count > 0 Then
            str = dt.Rows(0).Item("Show").ToString
        Else
        End If

        Conn.CloseConnection(modGParam.SqlConn)
        Return str
    End Function

    ''' <summary>
    ''' Binds the combo's items to the result table, with display_name as the text shown and
    ''' value_name as SelectedValue. Any exception is swallowed after the connection is closed, so a
    ''' failed query leaves the combo as it was and shows no message.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            modGParam.SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, modGParam.SqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                ' Wider than the box itself, so long customer or person names stay readable in the
                ' list.
                .DropDownWidth = 300
            End With
            Conn.CloseConnection(modGParam.SqlConn)

        Catch ex As Exception

            Conn.CloseConnection(modGParam.SqlConn)

        End Try
    End Function

    ''' <summary>
    ''' Writes the display_name column into the combo's text, one row at a time. The last row wins,
    ''' and with no rows the typed text stays. Exceptions are swallowed the same way as in
    ''' Set_Dropdown.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Dim dr As DataRow
        Dim dt As DataTable
        Try
            dt = New DataTable
            modGParam.SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, modGParam.SqlConn)
            dt = sSQLrec.Tables(table_name)
            For Each dr In dt.Rows
                cb_name.Text = dr(display_name).ToString
            Next
            With cb_name
                .ValueMember = display_name

            End With

            Conn.CloseConnection(modGParam.SqlConn)

        Catch ex As Exception

            Conn.CloseConnection(modGParam.SqlConn)

        End Try
    End Function

    ''' <summary>
    ''' Same as Set_Dropdown2, but it also copies value_name from each row into txt_name, so the
    ''' combo and the text box end up with the last row's values.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Dim dr As DataRow
        Dim dt As DataTable
        Try
            dt = New DataTable
            modGParam.SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, modGParam.SqlConn)
            dt = sSQLrec.Tables(table_name)
            For Each dr In dt.Rows
                cb_name.Text = dr(display_name).ToString
                txt_name.Text = dr(value_name).ToString
            Next


            Conn.CloseConnection(modGParam.SqlConn)

        Catch ex As Exception

            Conn.CloseConnection(modGParam.SqlConn)

        End Try
    End Function

    ''' <summary>
    ''' Adds seven columns. ID, Branch and AttorIDCard have width 0, so they are hidden but still
    ''' present as subitems. lst_Customer_Click reads the ID from subitem 0, so the column order
    ''' must match AnyData in Set_DataGrid.
    ''' </summary>
    Private Sub HeadAllTab()

        With lst_Customer
            .Columns.Add("ID", 0, HorizontalAlignment.Center)
            .Columns.Add("Company Tax No", 150, HorizontalAlignment.Center)
            .Columns.Add("Company Name", 200, HorizontalAlignment.Center)
            .Columns.Add("MailBox", 100, HorizontalAlignment.Center)
            .Columns.Add("Running", 150, HorizontalAlignment.Center)
            .Columns.Add("Branch", 0, HorizontalAlignment.Center)
            .Columns.Add("AttorIDCard", 0, HorizontalAlignment.Center)
            .View = View.Details
            .GridLines = True
        End With

    End Sub

    ''' <summary>
    ''' Clears the list and reads all of tblconfig. With no ORDER BY, the fields are filled from
    ''' whichever row the server returns first, and then one list item is added per row. With no
    ''' rows, only the list is cleared and the fields keep their text. One connection is opened here
    ''' and shared by the two tblPersonal name lookups before it is closed.
    ''' </summary>
    Private Function Set_DataGrid()
        lst_Customer.Items.Clear()

        modGParam.SqlConn = Conn.OpenConnection("")
        Dim strsql As String = " Select * from tblconfig "
        sSQLrec = Conn.SelectDataset(strsql, "tblconfig", modGParam.SqlConn)
        dt = sSQLrec.Tables("tblconfig")

        If dt.Rows.Count > 0 Then
            txt_userid.Text = dt.Rows(0).Item("XMLUserID").ToString
            txt_company.Text = dt.Rows(0).Item("Name").ToString
            cbTaxNo.Text = dt.Rows(0).Item("TaxNo").ToString
            txMailbox.Text = dt.Rows(0).Item("CarrierCode").ToString
            txBranch.Text = dt.Rows(0).Item("Branch").ToString
            txAttorneyIDCard.Text = dt.Rows(0).Item("AttorIDCard").ToString
            txRunning.Text = dt.Rows(0).Item("PreArrivalRunning").ToString
            txt_pathsend.Text = dt.Rows(0).Item("PathSendXMLFile").ToString
            txt_pathrecv.Text = dt.Rows(0).Item("PathReceiveXMLFile").ToString
            txt_audilog.Text = dt.Rows(0).Item("PathAuditLogFile").ToString
            txt_pathprogram.Text = dt.Rows(0).Item("ProgramForReceiveXMLFile").ToString
            txt_pathErrschema.Text = dt.Rows(0).Item("PathReceiveResponse").ToString
            txInformant.Text = dt.Rows(0).Item("InformIDCard").ToString

            ' Assigns the class-level dr, so that field ends up holding the last config row.
            For Each dr In dt.Rows
                ' New String(6) gives seven elements, indices 0 to 6, one for each list column.
                AnyData = New String(6) {dr.Item("ID").ToString, dr.Item("TaxNo").ToString, dr.Item("Name").ToString _
                                          , dr.Item("CarrierCode").ToString, dr.Item("PreArrivalRunning").ToString _
                                          , dr.Item("Branch").ToString, dr.Item("AttorIDCard").ToString}
                wItem = New ListViewItem(AnyData)
                lst_Customer.Items.Add(wItem)
            Next
            ' Resolves the attorney ID to a name. If tblPersonal has no match, txInformName keeps
            ' its previous text, and with several matches the last one wins.
            If txAttorneyIDCard.Text <> "" Then

                Dim sSQLrec2 As New DataSet
                Dim dt2 As New DataTable
                Dim strsql2 As String
                Dim dr As DataRow
                strsql2 = " Select PersonalID,PersonalName from tblPersonal Where PersonalID = '" & SqlText(Trim(txAttorneyIDCard.Text)) & "'"
                sSQLrec2 = Conn.SelectDataset(strsql2, "tblPersonal", modGParam.SqlConn)
                dt2 = sSQLrec2.Tables("tblPersonal")
                For Each dr In dt2.Rows

                    txInformName.Text = dr("PersonalName").ToString
                Next

            Else
                txInformName.Text = ""
            End If


            ' Resolves the informant ID into cbInformant in the same way, keeping the old text
            ' when no person matches.
            If txInformant.Text <> "" Then

                Dim sSQLrec2 As New DataSet
                Dim dt2 As New DataTable
                Dim strsql2 As String
                Dim dr As DataRow
                strsql2 = " Select PersonalID,PersonalName from tblPersonal Where PersonalID = '" & SqlText(Trim(txInformant.Text)) & "'"
                sSQLrec2 = Conn.SelectDataset(strsql2, "tblPersonal", modGParam.SqlConn)
                dt2 = sSQLrec2.Tables("tblPersonal")
                For Each dr In dt2.Rows

                    cbInformant.Text = dr("PersonalName").ToString
                Next

            Else
                cbInformant.Text = ""
            End If
        End If
        Conn.CloseConnection(modGParam.SqlConn)
    End Function

    ''' <summary>
    ''' Deletes by the same TaxNo, Branch and AttorIDCard key that Save uses, so every matching row
    ''' goes, not just the one clicked. A blank attorney matches both '' and NULL, so rows stored
    ''' either way are found. The connection is opened before the question is asked and is closed
    ''' whether or not the user confirms.
    ''' </summary>
    Private Sub btn_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_del.Click
        Dim strsql As String
        modGParam.SqlConn = Conn.OpenConnection("")
        If Trim(txAttorneyIDCard.Text) = "" Then
            strsql = " Delete from tblconfig where TaxNo = '" & SqlText(Trim(cbTaxNo.Text)) & "' and Branch = '" & SqlText(Trim(txBranch.Text)) & "' and (AttorIDCard = '' or AttorIDCard is null)"
        Else
            strsql = " Delete from tblconfig where TaxNo = '" & SqlText(Trim(cbTaxNo.Text)) & "' and Branch = '" & SqlText(Trim(txBranch.Text)) & "' and AttorIDCard = '" & SqlText(Trim(txAttorneyIDCard.Text)) & "'"
        End If
        ' The statement is already built, so the values shown here are the ones that will be used.
        If MessageBox.Show("Do you want To Delete Profile TaxNo = " & Trim(cbTaxNo.Text) & " ? [Yes/No]", "", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then

            Conn.Update_Insert_Delete_Data(strsql, modGParam.SqlConn)

            MsgBox("Delete Record Complete!!")

            Call Set_DataGrid()
        End If
        Conn.CloseConnection(modGParam.SqlConn)
    End Sub

    ''' <summary>
    ''' Looks for an existing profile with the same key, works out the running number, and then
    ''' updates the row if one matched or inserts one if not. Afterwards it reloads the form through
    ''' Set_DataGrid, which shows the first tblconfig row rather than necessarily the one just
    ''' saved.
    ''' </summary>
    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click
        Dim xmluserid As String = ""
        Dim company As String = ""
        Dim mailbox As String = ""
        Dim sendpath As String = ""
        Dim recvpath As String = ""
        Dim audiLog As String = ""
        Dim ProgramReceive As String = ""
        Dim PathError As String = ""
        Dim strSql As String
        Dim running As String = ""
        Dim gateway As String = ""
        Dim conf As Integer

        Dim sSQLrec2 As New DataSet
        Dim dt2 As New DataTable
        Dim strsql2 As String
        Dim strsel As String
        Dim number As Integer

        xmluserid = txt_userid.Text
        company = txt_company.Text
        mailbox = txMailbox.Text
        running = txRunning.Text
        sendpath = txt_pathsend.Text
        recvpath = txt_pathrecv.Text
        audiLog = txt_audilog.Text
        ProgramReceive = txt_pathprogram.Text
        PathError = txt_pathErrschema.Text

        modGParam.SqlConn = Conn.OpenConnection("")
        ' By position in the insert's column list below, this value fills the active column and
        ' 'NB' fills the gateway column. New rows therefore get active '1', which the
        ' running-number query counts.
        gateway = "1"
        If Trim(txAttorneyIDCard.Text) = "" Then
            strsel = "select * from tblconfig Where TaxNo = '" & SqlText(Trim(cbTaxNo.Text)) & "' and Branch = '" & SqlText(Trim(txBranch.Text)) & "' and (AttorIDCard = '' or AttorIDCard is null)"
        Else
            strsel = "select * from tblconfig Where TaxNo = '" & SqlText(Trim(cbTaxNo.Text)) & "' and Branch = '" & SqlText(Trim(txBranch.Text)) & "' and AttorIDCard = '" & SqlText(Trim(txAttorneyIDCard.Text)) & "'"
        End If
        ' The result is used as a row count: above zero updates, and zero inserts.
        conf = Conn.SelectData(strsel, "tblconfig", modGParam.SqlConn)

        ' MAX without GROUP BY returns exactly one row, NULL when no active row has this carrier
        ' code. The branches below keep the larger of the stored maximum and the typed value. For
        ' example, a maximum of 120 with 100 typed gives 120, while 150 typed gives 150.
        strsql2 = "select max(PreArrivalRunning) as runmax from tblconfig where CarrierCode = '" & SqlText(Trim(mailbox)) & "' and active = '1'"
        sSQLrec2 = New DataSet
        dt2 = New DataTable

        sSQLrec2 = Conn.SelectDataset(strsql2, "max", modGParam.SqlConn)
        dt2 = sSQLrec2.Tables("max")
        If dt2.Rows.Count > 0 Then
            running = dt2.Rows(0)("runmax").ToString
            If running = "" Then
                running = txRunning.Text
            ElseIf Val(running) < Val(txRunning.Text) Then
                running = txRunning.Text
            End If
        Else
            ' Reached only when the query returns no row. The running value then still holds the
            ' typed text, and it becomes "0" if that text is blank.
            If running = "" Then
                running = "0"
            End If
        End If
        ' Val reads leading digits only, so "12abc" becomes "12" and "" or "abc" becomes "0". That
        ' guarantees a bare number, because running goes into the SQL without quotes.
        running = CStr(Val(running))

        If conf > 0 Then

            ' The key columns TaxNo, Branch and AttorIDCard and the Name column are not changed by
            ' an update. Only the settings listed here are rewritten.
            strSql = "Update tblConfig set XMLUserID = '" & SqlText(xmluserid) & "' " _
           & ",CarrierCode = '" & SqlText(mailbox) & "'" _
           & ",PreArrivalRunning = " & running & "" _
           & ",PathSendXMLFile = '" & SqlText(sendpath) & "' " _
           & ",PathReceiveXMLFile = '" & SqlText(recvpath) & "' " _
           & ",PathAuditLogFile = '" & SqlText(audiLog) & "' " _
           & ",ProgramForReceiveXMLFile = '" & SqlText(ProgramReceive) & "' " _
           & ",PathReceiveResponse = '" & SqlText(PathError) & "'" _
           & ",InformIDCard = '" & SqlText(txInformant.Text) & "' "
            If Trim(txAttorneyIDCard.Text) = "" Then
                strSql = strSql & " Where TaxNo = '" & SqlText(Trim(cbTaxNo.Text)) & "' and Branch = '" & SqlText(Trim(txBranch.Text)) & "' and (AttorIDCard = '' or AttorIDCard is null)"
            Else
                strSql = strSql & " Where TaxNo = '" & SqlText(Trim(cbTaxNo.Text)) & "' and Branch = '" & SqlText(Trim(txBranch.Text)) & "' and AttorIDCard = '" & SqlText(Trim(txAttorneyIDCard.Text)) & "'"
            End If
        Else
            ' RequestRunnning always starts at 0 on insert. Branch, AttorIDCard and InformIDCard
            ' are stored untrimmed here, while the lookups compare trimmed values.
            strSql = "Insert INTO tblConfig(XMLUserID,TaxNo,CarrierCode,PathSendXMLFile,PathReceiveXMLFile,PathAuditLogFile,ProgramForReceiveXMLFile,PathReceiveResponse,PreArrivalRunning,RequestRunnning,gateway,active,Name,Branch,AttorIDCard,InformIDCard)"
            strSql = strSql & "Values('" & SqlText(xmluserid) & "'" _
              & ",'" & SqlText(Trim(cbTaxNo.Text)) & "'" _
              & ",'" & SqlText(mailbox) & "'" _
              & ",'" & SqlText(sendpath) & "'" _
              & ",'" & SqlText(recvpath) & "'" _
              & ",'" & SqlText(audiLog) & "'" _
              & ",'" & SqlText(ProgramReceive) & "'" _
              & ",'" & SqlText(PathError) & "'" _
              & "," & running & "," _
              & "0,'NB','" & gateway & "','" & SqlText(company) & "','" & SqlText(txBranch.Text) & "','" & SqlText(txAttorneyIDCard.Text) & "','" & SqlText(txInformant.Text) & "')"
        End If
        Dim ins As Boolean
        Try
            ' Only SqlException is caught here. Any other exception leaves the handler without
            ' closing the connection.
            ins = Conn.Update_Insert_Delete_Data(strSql, modGParam.SqlConn)
        Catch ex As SqlClient.SqlException
            ' A failed save keeps the typed profile on screen.
            Conn.CloseConnection(modGParam.SqlConn)
            MessageBox.Show(ex.Message, "RestrictedGoodsPermit")
            Exit Sub
        End Try
        Conn.CloseConnection(modGParam.SqlConn)
        If ins = True Then
            MessageBox.Show("Update Success", "RestrictedGoodsPermit")
        Else
            MessageBox.Show("Update Unsuccess", "RestrictedGoodsPermit")
        End If
        ' Reloading replaces every field with the first tblconfig row.
        Call Set_DataGrid()

    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The columns must exist before Set_DataGrid adds items, because each item carries seven
    ''' subitems.
    ''' </summary>
    Private Sub Config_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call HeadAllTab()
        Call Set_DataGrid()
    End Sub

    ''' <summary>
    ''' The send and receive paths are stored as the chosen folder plus a \*.xml wildcard. The audit
    ''' and program paths get a trailing backslash, and the response path gets \*.txt.
    ''' </summary>
    Private Sub btSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSend.Click
        If FBDFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_pathsend.Text = FBDFile.SelectedPath & "\*.xml"
        End If

    End Sub

    Private Sub btRecv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRecv.Click
        If FBDFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_pathrecv.Text = FBDFile.SelectedPath & "\*.xml"
        End If
    End Sub

    Private Sub btAudit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAudit.Click
        If FBDFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_audilog.Text = FBDFile.SelectedPath & "\"
        End If
    End Sub

    Private Sub btProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btProgram.Click
        If FBDFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_pathprogram.Text = FBDFile.SelectedPath & "\"
        End If
    End Sub

    ''' <summary>
    ''' The chosen folder gets a \*.txt pattern, unlike the XML folders above.
    ''' </summary>
    Private Sub btSchema_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSchema.Click
        If FBDFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_pathErrschema.Text = FBDFile.SelectedPath & "\*.txt"
        End If
    End Sub

    ''' <summary>
    ''' Requeried every time the list opens. CustomerCode is shown, aliased to Show, and
    ''' Company_tax_no is the selected value.
    ''' </summary>
    Private Sub cbTaxNo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTaxNo.DropDown
        Dim sql As String = ""
        sql = " Select CustomerCode as Show,Company_tax_no  from tblCustomer "
        Call Set_Dropdown(sql, "tblCustomer", cbTaxNo, "Show", "Company_tax_no")
    End Sub

    Private Sub cbTaxNo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cbTaxNo.KeyDown
        Call DDLshowlist(cbTaxNo, e)
    End Sub

    ''' <summary>
    ''' On leaving the box, a typed customer code is turned into its tax number, and the text stays
    ''' as typed if no customer matches. A blank box also clears the company name and branch.
    ''' </summary>
    Private Sub cbTaxNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTaxNo.LostFocus
        If cbTaxNo.Text <> "" Then
            Dim sql As String = ""
            sql = " Select Company_tax_no from tblCustomer where CustomerCode = '" & SqlText(cbTaxNo.Text) & "'"
            Call Set_Dropdown2(sql, "tblCustomer", cbTaxNo, "Company_tax_no")
        Else
            cbTaxNo.Text = ""
            txt_company.Text = ""
            txBranch.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Handles both SelectedValueChanged and SelectionChangeCommitted, so one pick can run the
    ''' lookup twice. At that point the text is the chosen CustomerCode, which is then replaced by
    ''' the tax number, and the company name and branch are filled in from the same customer row.
    ''' </summary>
    Private Sub cbTaxNo_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles cbTaxNo.SelectedValueChanged, cbTaxNo.SelectionChangeCommitted
        Dim sql As String = ""
        Dim sSQLrec2 As New DataSet
        Dim dt2 As New DataTable

        If cbTaxNo.Text <> "" Then
            ' Leaves when there is no real selected value, for example when the text was typed
            ' rather than picked, or while the list is being bound.
            If cbTaxNo.SelectedValue Is Nothing OrElse IsDBNull(cbTaxNo.SelectedValue) = True OrElse cbTaxNo.SelectedValue.ToString = Nothing Then
                Exit Sub
            End If

            sql = " Select *  from tblCustomer Where CustomerCode = '" & SqlText(cbTaxNo.Text) & "'"
            modGParam.SqlConn = Conn.OpenConnection("")
            sSQLrec2 = Conn.SelectDataset(sql, "Type", modGParam.SqlConn)
            dt2 = sSQLrec2.Tables("Type")
            For Each dr In dt2.Rows
                cbTaxNo.Text = dr("Company_tax_no").ToString
                txt_company.Text = dr("CustomerNameEng").ToString
                txBranch.Text = dr("Company_branch").ToString
            Next

            Conn.CloseConnection(modGParam.SqlConn)

        Else

        End If
    End Sub

    ''' <summary>
    ''' Reads the hidden ID from subitem 0 of the first selected item and reloads that row. The
    ''' informant fields are not loaded here, so they keep whatever they showed before.
    ''' </summary>
    Private Sub lst_Customer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Customer.Click
        modGParam.SqlConn = Conn.OpenConnection("")
        Dim strsql As String = " Select * from tblconfig where ID = '" & SqlText(Trim(lst_Customer.SelectedItems(0).SubItems(0).Text)) & "'"
        sSQLrec = Conn.SelectDataset(strsql, "tblconfig", modGParam.SqlConn)
        dt = sSQLrec.Tables("tblconfig")
        Conn.CloseConnection(modGParam.SqlConn)

        If dt.Rows.Count > 0 Then

            txID.Text = dt.Rows(0).Item("ID").ToString
            txt_userid.Text = dt.Rows(0).Item("XMLUserID").ToString
            txt_company.Text = dt.Rows(0).Item("Name").ToString
            cbTaxNo.Text = dt.Rows(0).Item("TaxNo").ToString
            txBranch.Text = dt.Rows(0).Item("Branch").ToString
            txAttorneyIDCard.Text = dt.Rows(0).Item("AttorIDCard").ToString
            txMailbox.Text = dt.Rows(0).Item("CarrierCode").ToString
            txRunning.Text = dt.Rows(0).Item("PreArrivalRunning").ToString
            txt_pathsend.Text = dt.Rows(0).Item("PathSendXMLFile").ToString
            txt_pathrecv.Text = dt.Rows(0).Item("PathReceiveXMLFile").ToString
            txt_audilog.Text = dt.Rows(0).Item("PathAuditLogFile").ToString
            txt_pathprogram.Text = dt.Rows(0).Item("ProgramForReceiveXMLFile").ToString
            txt_pathErrschema.Text = dt.Rows(0).Item("PathReceiveResponse").ToString

            ' As in Set_DataGrid, an unmatched attorney ID leaves the old name in txInformName.
            If txAttorneyIDCard.Text <> "" Then

                Dim dt2 As New DataTable
                Dim dr As DataRow
                modGParam.SqlConn = Conn.OpenConnection("")
                strsql = " Select PersonalID,PersonalName from tblPersonal Where PersonalID = '" & SqlText(Trim(txAttorneyIDCard.Text)) & "'"
                sSQLrec = Conn.SelectDataset(strsql, "tblPersonal", modGParam.SqlConn)
                dt2 = sSQLrec.Tables("tblPersonal")
                For Each dr In dt2.Rows

                    txInformName.Text = dr("PersonalName").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)
            Else
                txInformName.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the fields for a new profile. txInformant and cbInformant are not cleared, so a
    ''' following save carries over the previous informant ID.
    ''' </summary>
    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        txID.Text = ""
        txt_userid.Text = ""
        txt_company.Text = ""
        cbTaxNo.Text = ""
        txBranch.Text = ""
        txMailbox.Text = ""
        txRunning.Text = ""
        txt_pathsend.Text = ""
        txt_pathrecv.Text = ""
        txt_audilog.Text = ""
        txt_pathprogram.Text = ""
        txt_pathErrschema.Text = ""
        txAttorneyIDCard.Text = ""
        txInformName.Text = ""
    End Sub

    ''' <summary>
    ''' Both the display and value members are PersonalName, so SelectedValue is the name, and the
    ''' ID is looked up separately.
    ''' </summary>
    Private Sub txInformName_DropDown(sender As Object, e As EventArgs) Handles txInformName.DropDown
        Dim strsql As String = " Select PersonalID,PersonalName from tblPersonal"
        Call Set_Dropdown(strsql, "tblPersonal", txInformName, "PersonalName", "PersonalName")
    End Sub

    ''' <summary>
    ''' Return or Tab turns the typed name into a PersonalID in txAttorneyIDCard. When several
    ''' people share the name the last row wins, and when none match the ID stays as it was.
    ''' </summary>
    Private Sub txInformName_KeyDown(sender As Object, e As KeyEventArgs) Handles txInformName.KeyDown
        Call DDLshowlist(txInformName, e)
        If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Tab Then
            modGParam.SqlConn = Conn.OpenConnection("")
            modGParam.strsql = " Select PersonalID,PersonalName from tblPersonal Where PersonalName = '" & SqlText(txInformName.Text) & "'"
            sSQLrec = Conn.SelectDataset(modGParam.strsql, "tblPersonal", modGParam.SqlConn)
            dt = sSQLrec.Tables("tblPersonal")
            For Each dr In dt.Rows
                txAttorneyIDCard.Text = dr("PersonalID").ToString

            Next
            Conn.CloseConnection(modGParam.SqlConn)

        End If
    End Sub

    ''' <summary>
    ''' No behaviour yet.
    ''' </summary>
    Private Sub txInformName_KeyUp(sender As Object, e As KeyEventArgs) Handles txInformName.KeyUp

    End Sub

    ''' <summary>
    ''' Turns text made only of spaces into an empty string, so the blank checks elsewhere see it as
    ''' empty.
    ''' </summary>
    Private Sub txInformName_Leave(sender As Object, e As EventArgs) Handles txInformName.Leave
        If Trim(txInformName.Text) = "" Then
            txInformName.Text = ""
        End If
    End Sub

    Private Sub txInformName_LostFocus(sender As Object, e As EventArgs) Handles txInformName.LostFocus
        If Trim(txInformName.Text) = "" Then
            txInformName.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The same lookup as on Return or Tab, run whenever the bound selection changes, including
    ''' while the list is being rebound.
    ''' </summary>
    Private Sub txInformName_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles txInformName.SelectedValueChanged
        modGParam.SqlConn = Conn.OpenConnection("")
        modGParam.strsql = " Select PersonalID,PersonalName from tblPersonal Where PersonalName = '" & SqlText(txInformName.Text) & "'"
        sSQLrec = Conn.SelectDataset(modGParam.strsql, "tblPersonal", modGParam.SqlConn)
        dt = sSQLrec.Tables("tblPersonal")
        For Each dr In dt.Rows
            txAttorneyIDCard.Text = dr("PersonalID").ToString
        Next
        Conn.CloseConnection(modGParam.SqlConn)
    End Sub

    ''' <summary>
    ''' Also runs when the user commits a pick, so one selection can trigger the lookup twice. The
    ''' result is the same each time.
    ''' </summary>
    Private Sub txInformName_SelectionChangeCommitted(sender As Object, e As System.EventArgs) Handles txInformName.SelectionChangeCommitted
        modGParam.SqlConn = Conn.OpenConnection("")
        modGParam.strsql = " Select PersonalID,PersonalName from tblPersonal Where PersonalName = '" & SqlText(txInformName.Text) & "'"
        sSQLrec = Conn.SelectDataset(modGParam.strsql, "tblPersonal", modGParam.SqlConn)
        dt = sSQLrec.Tables("tblPersonal")
        For Each dr In dt.Rows
            txAttorneyIDCard.Text = dr("PersonalID").ToString
        Next
        Conn.CloseConnection(modGParam.SqlConn)
    End Sub

    ''' <summary>
    ''' Mirrors the attorney picker, but the ID goes into txInformant, which Save writes to
    ''' InformIDCard.
    ''' </summary>
    Private Sub cbInformant_DropDown(sender As Object, e As EventArgs) Handles cbInformant.DropDown
        Dim strsql As String = " Select PersonalID,PersonalName from tblPersonal"
        Call Set_Dropdown(strsql, "tblPersonal", cbInformant, "PersonalName", "PersonalName")
    End Sub

    ''' <summary>
    ''' Return or Tab maps the typed name to a PersonalID in txInformant. The last match wins, and
    ''' with no match the ID is left unchanged.
    ''' </summary>
    Private Sub cbInformant_KeyDown(sender As Object, e As KeyEventArgs) Handles cbInformant.KeyDown
        Call DDLshowlist(cbInformant, e)
        If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Tab Then
            modGParam.SqlConn = Conn.OpenConnection("")
            modGParam.strsql = " Select PersonalID,PersonalName from tblPersonal Where PersonalName = '" & SqlText(cbInformant.Text) & "'"
            sSQLrec = Conn.SelectDataset(modGParam.strsql, "tblPersonal", modGParam.SqlConn)
            dt = sSQLrec.Tables("tblPersonal")
            For Each dr In dt.Rows
                txInformant.Text = dr("PersonalID").ToString

            Next
            Conn.CloseConnection(modGParam.SqlConn)

        End If
    End Sub

    Private Sub cbInformant_KeyUp(sender As Object, e As KeyEventArgs) Handles cbInformant.KeyUp

    End Sub

    ''' <summary>
    ''' Turns text made only of spaces into an empty string.
    ''' </summary>
    Private Sub cbInformant_Leave(sender As Object, e As EventArgs) Handles cbInformant.Leave
        If Trim(cbInformant.Text) = "" Then
            cbInformant.Text = ""
        End If
    End Sub

    Private Sub cbInformant_LostFocus(sender As Object, e As EventArgs) Handles cbInformant.LostFocus
        If Trim(cbInformant.Text) = "" Then
            cbInformant.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Fills txInformant from the name whenever the bound selection changes.
    ''' </summary>
    Private Sub cbInformant_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles cbInformant.SelectedValueChanged
        modGParam.SqlConn = Conn.OpenConnection("")
        modGParam.strsql = " Select PersonalID,PersonalName from tblPersonal Where PersonalName = '" & SqlText(cbInformant.Text) & "'"
        sSQLrec = Conn.SelectDataset(modGParam.strsql, "tblPersonal", modGParam.SqlConn)
        dt = sSQLrec.Tables("tblPersonal")
        For Each dr In dt.Rows
            txInformant.Text = dr("PersonalID").ToString
        Next
        Conn.CloseConnection(modGParam.SqlConn)
    End Sub

    ''' <summary>
    ''' Repeats the lookup when a pick is committed, with the same result.
    ''' </summary>
    Private Sub cbInformant_SelectionChangeCommitted(sender As Object, e As System.EventArgs) Handles cbInformant.SelectionChangeCommitted
        modGParam.SqlConn = Conn.OpenConnection("")
        modGParam.strsql = " Select PersonalID,PersonalName from tblPersonal Where PersonalName = '" & SqlText(cbInformant.Text) & "'"
        sSQLrec = Conn.SelectDataset(modGParam.strsql, "tblPersonal", modGParam.SqlConn)
        dt = sSQLrec.Tables("tblPersonal")
        For Each dr In dt.Rows
            txInformant.Text = dr("PersonalID").ToString
        Next
        Conn.CloseConnection(modGParam.SqlConn)
    End Sub
End Class
